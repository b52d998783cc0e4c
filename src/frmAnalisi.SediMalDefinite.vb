' Scores the ill-defined and generic site checks: each row of tblTest02 supplies SQL conditions
' for a numerator and a denominator, which are counted over tblDati within the chosen year range.
' The resulting percentage is checked against the row's optional MinVal and MaxVal, then compared
' by FisherTest with the reference counts in Numeratori and Denominatori for the same check
' number. Each test earns full, half or no points, minus its full value when out of limits, and is
' written to output file 8. Shared counters are snapshotted first, so this group's totals and gaps
' come out as differences.
Imports System.Data.OleDb
Imports System.Math

Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Running score over all test groups; this function adds to it and never resets it.
    ''' </summary>
    Dim Punti%
    Dim NTest% ' variabile che conta il numero di tutti i test

    ''' <summary>
    ''' LessOrEqual lets a percentage below the reference pass whatever the p-value; GreatOrEqual
    ''' does the same for one above. Returns True when finished, False after an error that ErrGest
    ''' does not retry.
    ''' </summary>
    Function Test02(Optional ByRef LessOrEqual As Boolean = False, Optional ByRef GreatOrEqual As Boolean = False) As Boolean

        ' ANALISI DI DISTRIBUZIONE SEDI MAL DEFINITE E GENERICHE

        On Error GoTo errTest02

        FileOpen(8, NomeFileOut, OpenMode.Append)

        '   Formattazione del file di output
        PrintLine(8, "")
        PrintLine(8, "ANALISI DELLE SEDI MAL DEFINITE E GENERICHE:")


        Dim comNum1 As OleDbCommand
        Dim di1 As OleDbDataReader
        Dim CompPers!
        Dim editChiave As Boolean
        Dim nNum%, nDen%

        Dim nCheck% = 2
        Dim NPunti% = 0, NPuntiT% = 0
        ' Values before this group, so later differences count only this group's tests, passes and
        ' possible points.
        Dim TotTest1% = NTest, TotTest2% = NTestSup, TotPunti1% = PuntiPoss

        SistemaNumDen(Format(nCheck, "00"), False, True)
        comNum1 = New OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,MinVal,MaxVal,Punti FROM tblTest" & Format(nCheck, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)
        di1 = comNum1.ExecuteReader

        comNum1 = New OleDb.OleDbCommand("SELECT count(*) FROM tblTest" & Format(nCheck, "00"), dbCon)
        ' The maximum is the row count, but the value is set from NCheck in the loop, so the bar
        ' follows check numbers.
        pBar.Maximum = comNum1.ExecuteScalar
        pBar.Visible = True
        lbltsCommento.Text = chkObj(nCheck).Text

        Do While di1.Read
            NTest += 1
            PuntiPoss += di1.GetValue(6)
            If di1.GetValue(0) = 64 Then
                NTest = NTest
            End If
            pBar.Value = di1.GetValue(0)

            ' The SQLNUM fragment is spliced into the WHERE clause. The year bounds are positional
            ' ? parameters, so OleDb binds them in the order added: Anno1, then Anno2.
            comNum1 = New OleDb.OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? AND ANN<=? AND (" & di1.GetValue(2) & ")", db)
            comNum1.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            comNum1.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            nNum = comNum1.ExecuteScalar
            editChiave = True
            comNum1 = New OleDb.OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? AND ANN<=? AND (" & di1.GetValue(3) & ")", db)
            comNum1.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            comNum1.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            nDen = comNum1.ExecuteScalar
            editChiave = True
            ' Example: 12 of 480 rows gives Round(2.5, 1) = 2.5%, and a MinVal of 3 marks it out
            ' of limits. With no denominator rows, CompPers is -1 and prints as n.d.
            If nDen <> 0 Then
                CompPers = Round(nNum / nDen * 100, 1)

                If Not di1.IsDBNull(4) Then
                    If CSng(di1.GetValue(4)) > CompPers Then
                        editChiave = False
                        checkErr += 1
                    End If
                End If
                If Not di1.IsDBNull(5) Then
                    If CSng(di1.GetValue(5)) < CompPers Then
                        editChiave = False
                        checkErr += 1
                    End If
                End If
            Else
                CompPers = -1
            End If

            ' Compares the reference hits and non-hits for this check number with the local ones.
            Dim PV! = FisherTest(Numeratori(di1.GetValue(0)), Denominatori(di1.GetValue(0)) - Numeratori(di1.GetValue(0)), _
                                 nNum, nDen - nNum, _
                                 False, True)
            If PV >= 0.05 Or (PV >= 0 And CompPers < Numeratori(di1.GetValue(0)) / Denominatori(di1.GetValue(0)) * 100 And LessOrEqual) _
                Or (PV >= 0 And CompPers > Numeratori(di1.GetValue(0)) / Denominatori(di1.GetValue(0)) * 100 And GreatOrEqual) Then
                ' Example with 4 points: the full tier adds 4, or 0 when out of limits. The half
                ' tier adds Fix(4/2) = 2, or 2 - 4 = -2. The failing tier adds 0, or -4.
                Punti = Punti + di1.GetValue(6) - IIf(editChiave, 0, di1.GetValue(6))
                NTestSup += 1
                NPunti += 1
                NPuntiT += di1.GetValue(6)
                ' Only in the full tier is one out-of-limits count taken back off checkErr.
                If Not editChiave Then checkErr -= 1
                PrintLine(8, "   " & Format(di1.GetValue(0), "000") & ") " & di1.GetValue(1) & " (" & IIf(CompPers <> (-1), CompPers & "%", "n.d.") & " - " & Round(Numeratori(di1.GetValue(0)) / Denominatori(di1.GetValue(0)) * 100, 1) & _
                                "%)" & " p-value: " & Round(PV, 3) & _
                                IIf(editChiave, "", " *** VALORE FUORI LIMITI ***"))
                ' Passes the points earned and the points possible for this test.
                If actChiaviL Then ScriviChiaviL(di1.GetValue(0), Format(nCheck, "00"), "A", di1.GetValue(6) - IIf(editChiave, 0, di1.GetValue(6)), di1.GetValue(6))
            ElseIf PV >= 0.01 Or (CompPers < Round(Numeratori(di1.GetValue(0)) / Denominatori(di1.GetValue(0)) * 100, 1) And LessOrEqual) _
                Or (CompPers > Round(Numeratori(di1.GetValue(0)) / Denominatori(di1.GetValue(0)) * 100, 1) And GreatOrEqual) Then
                ' For odd values Fix truncates, so 3 points give 1.
                Punti = Punti + Fix(di1.GetValue(6) / 2) - IIf(editChiave, 0, di1.GetValue(6))
                NTestSup += 1
                NPunti += 1
                NPuntiT = NPuntiT + Fix(di1.GetValue(6) / 2) - IIf(editChiave, 0, di1.GetValue(6))
                PrintLine(8, " ! " & Format(di1.GetValue(0), "000") & ") " & di1.GetValue(1) & " (" & IIf(CompPers <> (-1), CompPers & "%", "n.d.") & " - " & Round(Numeratori(di1.GetValue(0)) / Denominatori(di1.GetValue(0)) * 100, 1) & _
                                "%)" & " p-value: " & Round(PV, 3) & IIf(editChiave, "", " *** VALORE FUORI LIMITI ***"))
                If actChiaviL Then ScriviChiaviL(di1.GetValue(0), Format(nCheck, "00"), "A", Fix(di1.GetValue(6) / 2) - IIf(editChiave, 0, di1.GetValue(6)), di1.GetValue(6))
            Else
                Punti -= IIf(editChiave, 0, di1.GetValue(6))
                NPuntiT -= IIf(editChiave, 0, di1.GetValue(6))
                PrintLine(8, "!!!" & Format(di1.GetValue(0), "000") & ") " & di1.GetValue(1) & " (" & IIf(CompPers <> (-1), CompPers & "%", "n.d.") & " - " & Round(Numeratori(di1.GetValue(0)) / Denominatori(di1.GetValue(0)) * 100, 1) & _
                                "%)" & " p-value: " & Round(PV, 3) & IIf(editChiave, "", " *** VALORE FUORI LIMITI ***"))
                If actChiaviL Then ScriviChiaviL(di1.GetValue(0), Format(nCheck, "00"), "A", -IIf(editChiave, 0, di1.GetValue(6)), di1.GetValue(6))
            End If

            ' Lets the form repaint the progress bar and label during the loop.
            System.Windows.Forms.Application.DoEvents()
        Loop

        ' Passed tests are this group's growth of NTestSup; failed tests are this group's tests
        ' minus those passed.
        txtObj(0, nCheck).Text = NTestSup - TotTest2
        txtObj(1, nCheck).Text = NTest - NTestSup - (TotTest1 - TotTest2)
        txtObj(0, nCheck).BackColor = Drawing.Color.Honeydew
        txtObj(1, nCheck).BackColor = Drawing.Color.LavenderBlush

        PrintLine(8, "")
        PrintLine(8, "Test superati: " & NPunti & "/" & NTest - TotTest1 & " (benchmark: " & NPuntiT & "/" & PuntiPoss - TotPunti1 & ")")

        pBar.Value = pBar.Maximum
        lbltsCommento.Text = ""
        System.Windows.Forms.Application.DoEvents()

        TestNome(nCheck) = "Test " & nCheck & ". Sedi mal definite"
        ' Points this group could have earned but did not.
        TestGap(nCheck) = PuntiPoss - TotPunti1 - NPuntiT
        checkAcc += NPuntiT
        checkAccT = checkAccT + PuntiPoss - TotPunti1

        FileClose(8)

        di1.Close()

        Test02 = True
        Exit Function
errTest02:
        ' When ErrGest returns True, Resume retries the failing statement; otherwise the file and
        ' reader are closed and False is returned.
        If ErrGest("errTest02") Then Resume
        FileClose(8)
        If Not di1 Is Nothing Then di1.Close()
        Test02 = False
    End Function

End Class
