' Scores test 06 ("Morfologie generiche") for the year range typed on the form. Each check row in
' tblTest06 supplies a numerator and a denominator SQL condition. Their counts over tblDati give a
' local percentage, which is checked against the row's MinVal/MaxVal and compared by FisherTest
' with the reference counts in Numeratori and Denominatori. Each check earns full, half or no
' points, loses its full points when out of limits, and writes one line to the report opened as
' file 8. NTest, NTestSup, PuntiPoss and Punti are running totals shared beyond this test, so
' their starting values are saved and subtracted at the end.
Imports System.Data.OleDb

Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once every check row is processed, or False after an error that ErrGest does
    ''' not retry. LessOrEqual or GreatOrEqual let a significant difference still pass when the
    ''' local rate lies below, respectively above, the reference rate.
    ''' </summary>
    Public Function Test06(Optional ByRef LessOrEqual As Boolean = False, Optional ByRef GreatOrEqual As Boolean = False) As Boolean
        On Error GoTo ErrTr
        FileOpen(8, NomeFileOut, OpenMode.Append)
        PrintLine(8, "")
        PrintLine(8, "ANALISI DELLE MORFOLOGIE GENERICHE PER SEDE:")
        Dim CmdT06 As OleDbCommand
        Dim rsT06 As OleDbDataReader
        Dim Num6 As Integer
        Dim Den6 As Integer
        Dim Good As Boolean
        Dim CheckOut As Single
        Dim pValue As Single
        Dim N1 As Integer
        Dim N2 As Integer
        Dim Nsup As Integer
        Dim PuntiExt As Integer
        Dim TestSis As Integer
        Dim AccZ As Integer
        TestSis = 6
        Nsup = 0
        PuntiExt = 0
        ' Saved so that this test's own counts and points can be taken as differences after the
        ' loop.
        N1 = NTest
        N2 = NTestSup
        AccZ = PuntiPoss
        ' Called with the two-digit code "06" before the loop, which then reads Numeratori and
        ' Denominatori by NCheck.
        SistemaNumDen(Format(TestSis, "00"), False, True)
        CmdT06 = New OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,MinVal,MaxVal,Punti FROM tblTest" & Format(TestSis, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)
        rsT06 = CmdT06.ExecuteReader
        CmdT06 = New OleDbCommand("SELECT count(*) FROM tblTest" & Format(TestSis, "00"), dbCon)
        pBar.Maximum = CmdT06.ExecuteScalar
        pBar.Visible = True
        Me.lbltsCommento.Text = Me.chkObj(TestSis).Text
        While rsT06.Read
            NTest = NTest + 1
            PuntiPoss = PuntiPoss + rsT06.GetValue(6)
            ' The bar shows the check number, so NCheck values are expected to stay within the row
            ' count set as Maximum.
            pBar.Value = rsT06.GetValue(0)

            ' Counts tblDati records in the year range that also satisfy the row's SQLNUM
            ' condition, which is inserted into the query text.
            CmdT06 = New OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? " & " AND ANN<=? AND (" & rsT06.GetValue(2) & ")", db)
            CmdT06.Parameters.AddWithValue("@Anno1", Me.txtAnno1.Text)
            CmdT06.Parameters.AddWithValue("@Anno2", Me.txtAnno2.Text)
            Num6 = CmdT06.ExecuteScalar
            Good = True
            CmdT06 = New OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? " & " AND ANN<=? AND (" & rsT06.GetValue(3) & ")", db)
            CmdT06.Parameters.AddWithValue("@Anno1", Me.txtAnno1.Text)
            CmdT06.Parameters.AddWithValue("@Anno2", Me.txtAnno2.Text)
            Den6 = CmdT06.ExecuteScalar
            Good = True
            ' Example: Num6 = 3 and Den6 = 8 give CheckOut 37.5; with MinVal 40 the row is out of
            ' limits and checkErr rises by one. A zero denominator gives -1, printed as "n.d.".
            If Den6 <> 0 Then
                CheckOut = Math.Round(Num6 / Den6 * 100, 1)
                If Not IsDBNull(rsT06.GetValue(4)) Then
                    If rsT06.GetValue(4) > CheckOut Then
                        Good = False : checkErr = checkErr + 1
                    End If
                End If
                If Not IsDBNull(rsT06.GetValue(5)) Then
                    If rsT06.GetValue(5) < CheckOut Then
                        Good = False : checkErr = checkErr + 1
                    End If
                End If
            Else
                CheckOut = -1
            End If
            ' Compares the reference successes and failures for this NCheck with the local Num6
            ' and Den6 - Num6.
            pValue = FisherTest(Numeratori(rsT06.GetValue(0)), Denominatori(rsT06.GetValue(0)) - Numeratori(rsT06.GetValue(0)), Num6, Den6 - Num6, False, True)
            ' Full pass needs a p-value of at least 0.05, or a non-negative p-value with the local
            ' rate on the side allowed by the flags. A pass takes back one out-of-limits count
            ' from checkErr.
            If pValue >= 0.05 Or (pValue >= 0 And CheckOut < (Numeratori(rsT06.GetValue(0)) / Denominatori(rsT06.GetValue(0))) * 100 And LessOrEqual = True) Or (pValue >= 0 And CheckOut > (Numeratori(rsT06.GetValue(0)) / Denominatori(rsT06.GetValue(0))) * 100 And GreatOrEqual = True) Then 'test superato
                Punti = Punti + rsT06.GetValue(6)
                NTestSup = NTestSup + 1 : Nsup = Nsup + 1
                PuntiExt = PuntiExt + rsT06.GetValue(6)
                If Not Good Then checkErr = checkErr - 1
                PrintLine(8, "   " & Format(rsT06.GetValue(0), "000") & ") " & rsT06.GetValue(1) & " (" & IIf(Not CheckOut = -1, CheckOut & "%", "n.d.") & " - " & Math.Round(Numeratori(rsT06.GetValue(0)) / Denominatori(rsT06.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(pValue, 3))
                If actChiaviL = True Then ScriviChiaviL(rsT06.GetValue(0), Format(TestSis, "00"), "A", rsT06.GetValue(6), rsT06.GetValue(6))
            ElseIf pValue >= 0.01 Or (CheckOut < (Numeratori(rsT06.GetValue(0)) / Denominatori(rsT06.GetValue(0))) * 100 And LessOrEqual = True) Or (CheckOut > (Numeratori(rsT06.GetValue(0)) / Denominatori(rsT06.GetValue(0))) * 100 And GreatOrEqual = True) Then
                ' Half points, truncated by Fix, minus the full points if out of limits: Punti 5
                ' gives 2 when Good and 2 - 5 = -3 when not.
                Punti = Punti + Fix(rsT06.GetValue(6) / 2) - IIf(Good, 0, rsT06.GetValue(6))
                NTestSup = NTestSup + 1 : Nsup = Nsup + 1
                PuntiExt = PuntiExt + Fix(rsT06.GetValue(6) / 2) - IIf(Good, 0, rsT06.GetValue(6))
                PrintLine(8, " ! " & Format(rsT06.GetValue(0), "000") & ") " & rsT06.GetValue(1) & " (" & IIf(Not CheckOut = -1, CheckOut & "%", "n.d.") & " - " & Math.Round(Numeratori(rsT06.GetValue(0)) / Denominatori(rsT06.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(pValue, 3) & IIf(Good, "", " *** VALORE FUORI LIMITI ***"))
                If actChiaviL = True Then ScriviChiaviL(rsT06.GetValue(0), Format(TestSis, "00"), "A", Fix(rsT06.GetValue(6) / 2) - IIf(Good, 0, rsT06.GetValue(6)), rsT06.GetValue(6))
            Else
                ' No points; an out-of-limits row loses its full points.
                Punti = Punti - IIf(Good, 0, rsT06.GetValue(6))
                PuntiExt = PuntiExt - IIf(Good, 0, rsT06.GetValue(6))
                PrintLine(8, "!!!" & Format(rsT06.GetValue(0), "000") & ") " & rsT06.GetValue(1) & " (" & IIf(Not CheckOut = -1, CheckOut & "%", "n.d.") & " - " & Math.Round(Numeratori(rsT06.GetValue(0)) / Denominatori(rsT06.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(pValue, 3) & IIf(Good, "", " *** VALORE FUORI LIMITI ***"))
                If actChiaviL = True Then ScriviChiaviL(rsT06.GetValue(0), Format(TestSis, "00"), "A", -IIf(Good, 0, rsT06.GetValue(6)), rsT06.GetValue(6))
            End If
            Application.DoEvents()
        End While
        ' Example: N1 = 10, N2 = 7, then NTest = 15 and NTestSup = 11 after the loop give 4 passed
        ' and 15 - 11 - 3 = 1 failed.
        txtObj(0, TestSis).Text = NTestSup - N2
        txtObj(1, TestSis).Text = NTest - NTestSup - (N1 - N2)
        txtObj(0, TestSis).BackColor = Color.Honeydew : txtObj(1, TestSis).BackColor = Color.LavenderBlush
        PrintLine(8, "")
        PrintLine(8, "Test superati: " & Nsup & "/" & NTest - N1 & " (benchmark: " & PuntiExt & "/" & PuntiPoss - AccZ & ")")

        TestNome(TestSis) = "Test " & TestSis & ". Morfologie generiche"
        ' Points this test offered but did not earn.
        TestGap(TestSis) = PuntiPoss - AccZ - PuntiExt
        pBar.Value = pBar.Maximum
        Me.lbltsCommento.Text = ""
        Application.DoEvents()
        checkAcc = checkAcc + PuntiExt
        checkAccT = checkAccT + PuntiPoss - AccZ
        FileClose(8)
        rsT06.Close()
        Test06 = True
        Exit Function
ErrTr:
        ' If ErrGest returns True, the failing statement is retried; otherwise the file and reader
        ' are closed and False is returned.
        If ErrGest("errTest06") Then Resume
        FileClose(8)
        If Not rsT06 Is Nothing Then rsT06.Close()
        Test06 = False
    End Function
End Class
