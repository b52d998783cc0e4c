' Runs test 5, which checks how morphologies are distributed by site. Each check row of the test
' table supplies a numerator and a denominator SQL condition. Both are counted over tblDati within
' the year range, and the resulting percentage is tested against optional limits and against the
' reference arrays through FisherTest. The outcome awards full, half or no points. These go into
' form-wide counters and a report opened on file channel 8. SistemaNumDen is called before the
' loop that reads Numeratori and Denominatori.
Imports System.Data.OleDb
Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form
    Function Test05(Optional ByRef LessOrEqual As Boolean = False, Optional ByRef GreatOrEqual As Boolean = False) As Boolean
        On Error GoTo ErrTest05
        Dim Cnt As OleDbCommand, dbRead As OleDbDataReader, Proportion As Single
        Dim Res As Boolean, numTest As Integer, NT0, NTS0 As Integer, NIT As Integer
        FileOpen(8, NomeFileOut, OpenMode.Append)
        PrintLine(8, "")
        PrintLine(8, "ANALISI DISTRIBUZIONE DELLE MORFOLOGIE PER SEDE:")
        numTest = 5
        Dim Superati, NumPz, DenPz, Somma As Integer
        Superati = 0 : Somma = 0
        ' The form-wide counters are snapshotted so that this test's own totals can be taken later
        ' as differences from their values at entry.
        NT0 = NTest : NTS0 = NTestSup : NIT = PuntiPoss
        Call SistemaNumDen(Format(numTest, "00"), False, True)
        ' SistemaExtra is appended straight after the table name. NCheck is used both as the
        ' progress bar value and as the index into Numeratori and Denominatori.
        Cnt = New OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,MinVal,MaxVal,Punti FROM tblTest" & Format(numTest, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)
        dbRead = Cnt.ExecuteReader
        'barra avanzamento
        Cnt = New OleDbCommand("SELECT count(*) FROM tblTest" & Format(numTest, "00"), dbCon)
        pBar.Maximum = Cnt.ExecuteScalar
        pBar.Visible = True : lbltsCommento.Text = chkObj(numTest).Text
        Do While dbRead.Read
            NTest += 1 : PuntiPoss += dbRead.GetValue(6) : pBar.Value = dbRead.GetValue(0)
            Res = False
            ' The numerator condition from the check row is spliced into the WHERE clause. The
            ' year bounds are positional OleDb "?" parameters, so the order of the AddWithValue
            ' calls matters, not their names.
            Cnt = New OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? " & " AND ANN<=? AND (" & dbRead.GetValue(2) & ")", db)
            Cnt.Parameters.AddWithValue("@Anno1", txtAnno1.Text) : Cnt.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            NumPz = Cnt.ExecuteScalar
            Res = True
            Cnt = New OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? " & " AND ANN<=? AND (" & dbRead.GetValue(3) & ")", db)
            Cnt.Parameters.AddWithValue("@Anno1", txtAnno1.Text) : Cnt.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            DenPz = Cnt.ExecuteScalar
            Res = True
            ' A nonzero count is True. A zero denominator gives Proportion -1, which is printed as
            ' "n.d.", and the limit checks are skipped, so Res stays True.
            If DenPz Then
                Proportion = Math.Round((NumPz / DenPz) * 100, 1)
                If Not (dbRead.IsDBNull(4)) Then
                    ' For example, with MinVal 10 and a proportion of 8.5 the check is out of
                    ' limits, Res becomes False and checkErr is increased.
                    If CSng(dbRead.GetValue(4)) > Proportion Then
                        Res = False : checkErr += 1
                    End If
                End If
                If Not (dbRead.IsDBNull(5)) Then
                    If CSng(dbRead.GetValue(5)) < Proportion Then
                        Res = False : checkErr += 1
                    End If
                End If
            Else
                Proportion = -1
            End If
            'se non significativo incremento indice
            Dim pValue As Single
            ' The reference successes and failures for this NCheck are compared with the local
            ' successes and failures.
            pValue = FisherTest(Numeratori(dbRead.GetValue(0)), Denominatori(dbRead.GetValue(0)) - Numeratori(dbRead.GetValue(0)), NumPz, DenPz - NumPz, True, True)
            ' Full points are given when p is at least 0.05. They are also given when p is from
            ' 0.01 up to 0.05 and the proportion lies on the side the caller allowed. For example,
            ' p 0.03 with 12% against a reference of 20% and LessOrEqual set gives full points.
            If (pValue >= 0.05) Or ((pValue >= 0.01) And (Proportion < (Numeratori(dbRead.GetValue(0)) / Denominatori(dbRead.GetValue(0))) * 100) And LessOrEqual) _
            Or ((pValue >= 0.01) And (Proportion > (Numeratori(dbRead.GetValue(0)) / Denominatori(dbRead.GetValue(0))) * 100) And GreatOrEqual) Then
                Punti += dbRead.GetValue(6) : NTestSup += 1 : Superati += 1 : Somma += dbRead.GetValue(6)
                ' A check that earns full points cancels the error counted for being out of
                ' limits.
                If Not Res Then checkErr -= 1
                PrintLine(8, "   " & Format(dbRead.GetValue(0), "000") & ") " & dbRead.GetValue(1) & " (" & IIf(Proportion <> -1, Proportion & "%", "n.d.") & " - " & Math.Round((Numeratori(dbRead.GetValue(0)) / Denominatori(dbRead.GetValue(0))) * 100, 1) & "%)" & " p-value: " & Math.Round(pValue, 3))
                If actChiaviL Then Call ScriviChiaviL(dbRead.GetValue(0), Format(numTest, "00"), "A", dbRead.GetValue(6), dbRead.GetValue(6))
            ElseIf (pValue >= 0.01) Or ((Proportion < (Numeratori(dbRead.GetValue(0)) / Denominatori(dbRead.GetValue(0))) * 100) And LessOrEqual) _
            Or ((Proportion > (Numeratori(dbRead.GetValue(0)) / Denominatori(dbRead.GetValue(0))) * 100) And GreatOrEqual) Then
                ' Half points are truncated, so a check worth 5 adds 2; if it is also out of
                ' limits, Punti and Somma change by 2 - 5 = -3.
                Punti = Punti + Fix(dbRead.GetValue(6) / 2) - IIf(Res, 0, dbRead.GetValue(6)) : NTestSup += 1 : Superati += 1 : Somma += Fix(dbRead.GetValue(6) / 2) - IIf(Res, 0, dbRead.GetValue(6))
                PrintLine(8, " ! " & Format(dbRead.GetValue(0), "000") & ") " & dbRead.GetValue(1) & " (" & IIf(Proportion <> -1, Proportion & "%", "n.d.") & " - " & Math.Round((Numeratori(dbRead.GetValue(0)) / Denominatori(dbRead.GetValue(0))) * 100, 1) & "%)" & " p-value: " & Math.Round(pValue, 3) & IIf(Res, "", " *** VALORE FUORI LIMITI ***"))
                If actChiaviL Then Call ScriviChiaviL(dbRead.GetValue(0), Format(numTest, "00"), "A", Fix(dbRead.GetValue(6) / 2) - IIf(Res, 0, dbRead.GetValue(6)), dbRead.GetValue(6))
            Else
                ' No points are earned here. An out-of-limits value costs the full weight of the
                ' check.
                Punti -= IIf(Res, 0, dbRead.GetValue(6)) : Somma -= IIf(Res, 0, dbRead.GetValue(6))
                PrintLine(8, "!!!" & Format(dbRead.GetValue(0), "000") & ") " & dbRead.GetValue(1) & " (" & IIf(Proportion <> -1, Proportion & "%", "n.d.") & " - " & Math.Round((Numeratori(dbRead.GetValue(0)) / Denominatori(dbRead.GetValue(0))) * 100, 1) & "%)" & " p-value: " & Math.Round(pValue, 3) & IIf(Res, "", " *** VALORE FUORI LIMITI ***"))
                If actChiaviL Then Call ScriviChiaviL(dbRead.GetValue(0), Format(numTest, "00"), "A", -IIf(Res, 0, dbRead.GetValue(6)), dbRead.GetValue(6))
            End If
            Application.DoEvents()
        Loop
        ' Passed and failed counts for this test only, computed from the snapshot taken at entry.
        txtObj(0, numTest).Text = NTestSup - NTS0 : txtObj(1, numTest).Text = NTest - NTestSup - (NT0 - NTS0)
        txtObj(0, numTest).BackColor = Color.Honeydew : txtObj(1, numTest).BackColor = Color.LavenderBlush
        PrintLine(8, "")
        PrintLine(8, "Test superati: " & Superati & "/" & NTest - NT0 & " (benchmark: " & Somma & "/" & PuntiPoss - NIT & ")")
        TestNome(numTest) = "Test " & numTest & ". Distribuzione delle morfologie"
        ' The gap is the points this test could have given minus the points it gave.
        TestGap(numTest) = PuntiPoss - NIT - Somma
        'barra avanzamento
        pBar.Value = pBar.Maximum : lbltsCommento.Text = "" : Application.DoEvents()
        checkAcc += Somma : checkAccT += PuntiPoss - NIT
        FileClose(8) : dbRead.Close()
        Test05 = True : Exit Function
ErrTest05:
        ' If ErrGest returns True, the failing statement is retried. Otherwise the report and the
        ' reader are closed and False is returned.
        If ErrGest("ErrTest05") Then Resume
        FileClose(8)
        If Not dbRead Is Nothing Then dbRead.Close()
        Test05 = False
    End Function
End Class
