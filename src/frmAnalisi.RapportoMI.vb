' Runs check 7 of the analysis, which compares a sample M/I percentage against a reference
' percentage for each row of tblTest07 and scores the results. Each row supplies SQL conditions:
' its numerator condition sums NUM in tblMorti and its denominator condition counts tblDati
' records, both over the year range on the form. The percentage is checked against the row's
' MinVal/MaxVal and compared by FisherTest with Numeratori/Denominatori indexed by NCheck. Results
' are appended to report file 8 and added into the shared counters NTest, NTestSup, PuntiPoss,
' Punti, checkErr, checkAtt and checkAttT.
Imports System.Data.OleDb

Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' LessOrEqual and GreatOrEqual make the comparison one-sided: when set, a sample below (or
    ''' above) the reference earns full points at p &gt;= 0.01 instead of p &gt;= 0.05, and half
    ''' points at any p.
    ''' </summary>
    Public Function Test07(Optional ByRef LessOrEqual As Boolean = False, Optional ByRef GreatOrEqual As Boolean = False) As Boolean
        On Error GoTo errTest07
        FileOpen(8, NomeFileOut, OpenMode.Append)
        PrintLine(8, "")
        PrintLine(8, "ANALISI DEL VALORE DEL RAPPORTO M/I:")

        Dim chkNum As Integer
        Dim Cmd As OleDbCommand
        Dim pVal As Single
        Dim cNum, cDen, PuntiT As Integer
        Dim obj As Object
        Dim drMD As OleDbDataReader
        Dim esecuzione As Boolean
        Dim Nt, NtS, Pt, PtS As Integer
        Dim PercCampione As Single

        ' The shared totals are copied here so that this check's own passes, failures and points
        ' can later be taken as differences.
        chkNum = 7
        Pt = 0
        PtS = 0
        Nt = NTest
        NtS = NTestSup
        PuntiT = PuntiPoss

        SistemaNumDen(Format(chkNum, "00"), True, False)

        Cmd = New OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,MinVal,MaxVal,Punti FROM tblTest" & Format(chkNum, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)
        drMD = Cmd.ExecuteReader
        Cmd = New OleDbCommand("SELECT count(*) FROM tblTest" & Format(chkNum, "00"), dbCon)
        ' Value is later set to NCheck, so NCheck must not exceed the row count or the assignment
        ' raises an error.
        pBar.Maximum = Cmd.ExecuteScalar
        pBar.Visible = True
        lbltsCommento.Text = chkObj(chkNum).Text

        Do While drMD.Read
            NTest = NTest + 1
            PuntiPoss = PuntiPoss + drMD.GetValue(6)

            pBar.Value = drMD.GetValue(0)

            'CHECK 07 VALORE DEL RAPPORTO M/I
            Cmd = New OleDbCommand("SELECT SUM(NUM) FROM tblMorti WHERE ANN>=?" & " AND ANN<=? AND (" & drMD.GetValue(2) & ")", db)
            ' The two ? placeholders are positional, so the parameters must be added in this
            ' order: first year, then last year.
            Cmd.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            Cmd.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            obj = Cmd.ExecuteScalar
            ' SUM returns DBNull when no rows match, which is treated as zero.
            If IsDBNull(obj) = False Then
                cNum = obj
            Else
                cNum = 0
            End If
            esecuzione = True

            Cmd = New OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=?" & " AND ANN<=? AND (" & drMD.GetValue(3) & ")", db)
            Cmd.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            Cmd.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            cDen = Cmd.ExecuteScalar
            esecuzione = True
            ' With cNum = 12 and cDen = 400 the result is 3.0%. When cDen is zero, -1 marks the
            ' value as unavailable ("n.d." in the report) and the bounds are not checked.
            If cDen <> 0 Then
                PercCampione = Math.Round((cNum / cDen * 100), 1)
                If Not drMD.IsDBNull(4) Then
                    ' Each bound that is broken adds one to checkErr.
                    If CSng(drMD.GetValue(4)) > PercCampione Then esecuzione = False : checkErr += 1
                End If
                If Not drMD.IsDBNull(5) Then
                    If CSng(drMD.GetValue(5)) < PercCampione Then esecuzione = False : checkErr += 1
                End If
            Else
                PercCampione = -1
            End If


            pVal = FisherTest(Numeratori(drMD.GetValue(0)), Denominatori(drMD.GetValue(0)), cNum, cDen, True, True)
            ' Full pass, worth the whole weight. In this branch the checkErr increments from
            ' out-of-bounds values are taken back.
            If (pVal >= 0.05) Or (pVal >= 0.01 And PercCampione < Numeratori(drMD.GetValue(0)) / Denominatori(drMD.GetValue(0)) * 100 And LessOrEqual) Or (pVal >= 0.01 And PercCampione > Numeratori(drMD.GetValue(0)) / Denominatori(drMD.GetValue(0)) * 100 And GreatOrEqual) Then
                Punti = Punti + drMD.GetValue(6)
                NTestSup = NTestSup + 1

                Pt = Pt + 1
                PtS = PtS + drMD.GetValue(6)
                If esecuzione = False Then checkErr -= 1

                PrintLine(8, "   " & Format(drMD.GetValue(0), "000") & ") " & drMD.GetValue(1) & " (" & IIf(PercCampione <> -1, PercCampione & "%", "n.d.") & " - " & Math.Round(Numeratori(drMD.GetValue(0)) / Denominatori(drMD.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(pVal, 3))
                If Generale.actChiaviL = True Then
                    ScriviChiaviL(drMD.GetValue(0), Format(chkNum, "00"), "C", CInt(drMD.GetValue(6)), CInt(drMD.GetValue(6)))
                End If
            ElseIf (pVal >= 0.01) Or (PercCampione < Numeratori(drMD.GetValue(0)) / Denominatori(drMD.GetValue(0)) * 100 And LessOrEqual) Or (PercCampione > Numeratori(drMD.GetValue(0)) / Denominatori(drMD.GetValue(0)) * 100 And GreatOrEqual) Then
                ' Partial pass: the weight is halved and truncated, and twice the weight is
                ' subtracted if the value is out of bounds. For a weight of 5 this gives 2 points,
                ' or 2 - 10 = -8 when out of bounds.
                Punti = Punti + Fix(drMD.GetValue(6) / 2) - IIf(esecuzione, 0, 2 * drMD.GetValue(6))
                NTestSup = NTestSup + 1
                Pt = Pt + 1
                PtS = PtS + Fix(drMD.GetValue(6) / 2) - IIf(esecuzione, 0, 2 * drMD.GetValue(6))

                PrintLine(8, " ! " & Format(drMD.GetValue(0), "000") & ") " & drMD.GetValue(1) & " (" & IIf(PercCampione <> -1, PercCampione & "%", "n.d.") & " - " & Math.Round(Numeratori(drMD.GetValue(0)) / Denominatori(drMD.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(pVal, 3) & IIf(esecuzione, "", " *** VALORE FUORI LIMITI ***"))
                If Generale.actChiaviL = True Then
                    ScriviChiaviL(drMD.GetValue(0), Format(chkNum, "00"), "C", CInt(+Fix(drMD.GetValue(6) / 2) - IIf(esecuzione, 0, 2 * drMD.GetValue(6))), CInt(drMD.GetValue(6)))
                End If
            Else
                ' Failure: NTestSup is not incremented, and three times the weight is subtracted
                ' only if the value is out of bounds.
                Punti = Punti - IIf(esecuzione, 0, 3 * drMD.GetValue(6))
                PtS = PtS - IIf(esecuzione, 0, 3 * drMD.GetValue(6))

                PrintLine(8, "!!!" & Format(drMD.GetValue(0), "000") & ") " & drMD.GetValue(1) & " (" & IIf(PercCampione <> -1, PercCampione & "%", "n.d.") & " - " & Math.Round(Numeratori(drMD.GetValue(0)) / Denominatori(drMD.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(pVal, 3) & IIf(esecuzione, "", " *** VALORE FUORI LIMITI ***"))
                If Generale.actChiaviL = True Then
                    ScriviChiaviL(drMD.GetValue(0), Format(chkNum, "00"), "C", -(IIf(esecuzione, 0, 3 * drMD.GetValue(6))), CInt(drMD.GetValue(6)))
                End If
            End If
            ' Lets the form repaint the progress bar between rows.
            Application.DoEvents()

        Loop

        ' Passed and failed counts for this check only, computed from the snapshots.
        txtObj(0, chkNum).Text = NTestSup - NtS
        txtObj(1, chkNum).Text = NTest - NTestSup - (Nt - NtS)
        txtObj(0, chkNum).BackColor = Color.Honeydew
        txtObj(1, chkNum).BackColor = Color.LavenderBlush

        PrintLine(8, "")
        PrintLine(8, "Test superati: " & Pt & "/" & NTest - Nt & " (benchmark: " & PtS & "/" & PuntiPoss - PuntiT & ")")

        TestNome(chkNum) = "Test " & chkNum & ". " & "Valore del rapporto M/I"
        ' Points this check could have earned but did not.
        TestGap(chkNum) = PuntiPoss - PuntiT - PtS

        'PROGRESS BAR
        pBar.Value = pBar.Maximum
        lbltsCommento.Text = ""
        Application.DoEvents()
        checkAtt = checkAtt + PtS
        checkAttT = checkAttT + PuntiPoss - PuntiT

        FileClose(8)
        drMD.Close()
        Test07 = True
        Exit Function
errTest07:
        ' ErrGest decides whether to retry the failing statement. Otherwise the file and the
        ' reader are closed and False is returned.
        If ErrGest("errTest07") Then Resume
        FileClose(8)
        If Not drMD Is Nothing Then drMD.Close()
        Test07 = False
    End Function

End Class
