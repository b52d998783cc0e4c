' Computes, for each check row in tblTest14, a standardised incidence rate per 100000 and its
' standard error over three FAS bands, then scores the rate against the reference arrays TassiStd
' and ErroriStd. Population totals per band for SES '1' and '2' are summed once before the loop.
' Each row then counts cases with its SQLNUM filter, picks the exposed population from its SQLDEN
' filter, and weights the bands by PopStd. Results are appended to output file 8, and the shared
' counters NTest, NTestSup, PuntiPoss, Punti, checkErr, checkAcc and checkAccT are updated. dbCon,
' db, NomeFileOut, PopStd and the reference arrays must be ready before the call.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form

#Region "Test su tassi della totalità"
    Function Test14() As Boolean
        'ANALISI INCIDENZA TUMORI INFANTILI (su Europa)
        Dim y, z, NumP, Test, i, TestDiv As Integer
        Dim PuntiParziali As Integer
        Dim Cmd As OleDbCommand
        Dim cDR As OleDbDataReader
        Dim MinMaxOk, TestNullo As Boolean
        Dim TassoStd, TestErr As Single
        Dim Err95a, Err95b, Err99a, Err99b As Single
        Dim TestCor(3), TestPar(3), TestPar2() As Integer
        Dim caso() As Integer
        ReDim TestPar2(3), caso(3)
        Dim TestVal(3) As Single
        Dim TestVar() As Single
        ReDim TestVar(3)

        On Error GoTo errTest14

        'Apro file di output
        FileOpen(8, NomeFileOut, OpenMode.Append)
        PrintLine(8, "")
        PrintLine(8, "ANALISI TASSO (EUROPA) DEI TUMORI INFANTILI PER SEDE:")

        Test = 14
        TestDiv = 0
        PuntiParziali = 0
        ' Snapshot of the shared counters, so this test's own share can be taken as differences
        ' after the loop.
        y = NTest
        z = NTestSup
        NumP = PuntiPoss

        'Scelgo il sistema e creo una query apposita
        SistemaTassi(VB.Format(Test, "00"), True)

        'Cambio la maschera
        Cmd = New OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,MinVal,MaxVal,Punti FROM tblTest" & VB.Format(Test, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)
        cDR = Cmd.ExecuteReader


        ' Maximum counts the rows of the base table, while Value is set from each row's NCheck, so
        ' NCheck values are expected to stay within that count.
        Cmd = New OleDbCommand("SELECT count(*) FROM tblTest" & VB.Format(Test, "00"), dbCon)
        pBar.Maximum = Cmd.ExecuteScalar
        pBar.Visible = True
        lbltsCommento.Text = chkObj(Test).Text

        ' Band sums are computed once here and reused by every row whose SQLDEN is one of the
        ' three common SES filters.
        For i = 1 To 3

            'Calcolo della popolazione Standard
            Cmd = New OleDbCommand("SELECT sum(NUM) FROM tblPopolazione WHERE ANN>=?  AND ANN<=? AND SES='1' AND FAS=" & i, db)
            Cmd.Parameters.AddWithValue("?", txtAnno1.Text)
            Cmd.Parameters.AddWithValue("?", txtAnno2.Text)
            TestPar(i) = Cmd.ExecuteScalar

            Cmd = New OleDbCommand("SELECT sum(NUM) FROM tblPopolazione WHERE ANN>=?  AND ANN<=? AND SES='2' AND FAS=" & i, db)
            Cmd.Parameters.AddWithValue("?", txtAnno1.Text)
            Cmd.Parameters.AddWithValue("?", txtAnno2.Text)
            TestPar2(i) = Cmd.ExecuteScalar

        Next i

        Do While cDR.Read 'Ciclo test del gruppo selezionato

            NTest += 1
            PuntiPoss += cDR.GetValue(6)

            pBar.Value = cDR.GetValue(0)

            ' PopStd(0) accumulates the total of the three band weights for this row, so it must
            ' restart at zero.
            PopStd(0) = 0
            For i = 1 To 3

                'Numero casi
                'Costruisco la stringa con la frase SQL di ricerca
                Cmd = New OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? " & " AND ANN<=? AND (" & cDR.GetValue(2) & ") AND FAS=" & i, db)
                Cmd.Parameters.AddWithValue("?", txtAnno1.Text)
                Cmd.Parameters.AddWithValue("?", txtAnno2.Text)
                caso(i) = Cmd.ExecuteScalar

                'Numero di reali esposti
                If UCase(cDR.GetValue(3)) = UCase("ses='1'") Then
                    TestCor(i) = TestPar(i)
                ElseIf UCase(cDR.GetValue(3)) = UCase("ses='2'") Then
                    TestCor(i) = TestPar2(i)
                ElseIf UCase(cDR.GetValue(3)) = UCase("ses>='1' and ses<='2'") Then
                    TestCor(i) = TestPar(i) + TestPar2(i)
                Else
                    'Costruisco la stringa con la frase SQL di ricerca
                    Cmd = New OleDbCommand("SELECT sum(NUM) FROM tblPopolazione WHERE ANN>=? " & " AND ANN<=? AND FAS=" & i & " " & " AND " & cDR.GetValue(3), db)
                    Cmd.Parameters.AddWithValue("?", txtAnno1.Text)
                    Cmd.Parameters.AddWithValue("?", txtAnno2.Text)
                    TestCor(i) = Cmd.ExecuteScalar
                End If

                ' A band with no exposed population contributes zero to both rate and variance
                ' instead of dividing by zero.
                If TestCor(i) = 0 Then
                    TestVal(i) = 0
                    TestVar(i) = 0
                Else
                    ' Example: 4 cases over 200000 exposed with weight 1000 give 0.02 expected
                    ' cases in the standard population; TestVar keeps the crude rate per 100000,
                    ' here 2.
                    TestVal(i) = (caso(i) / TestCor(i)) * PopStd(i)
                    TestVar(i) = (caso(i) / TestCor(i)) * 100000
                End If

                PopStd(0) = PopStd(0) + PopStd(i)

            Next i

            'Calcolo del tasso standardizzato
            TassoStd = 0
            TestErr = 0
            For i = 1 To 3
                TassoStd = TestVal(i) + TassoStd
                ' Each band's variance term is w² times cases over exposed², scaled by 10^10. The
                ' square root over PopStd(0)² then gives the standard error per 100000, matching
                ' TassoStd. A band without exposed population adds nothing.
                If TestCor(i) <> 0 Then TestVar(i) = (TestVar(i) * (PopStd(i) ^ 2)) / TestCor(i) * 100000
                TestErr = TestErr + TestVar(i)
            Next i
            ' Weighted sum over total weight, per 100000: band values summing to 0.05 with
            ' PopStd(0) of 3000 give about 1.67.
            TassoStd = TassoStd / PopStd(0) * 100000
            TestErr = Math.Sqrt(TestErr / (PopStd(0) ^ 2))

            MinMaxOk = True

            'Controllo Anomalie (Valore di "MinVal" e "MaxVal" nelle tabelle)

            'Non devo essere minore del valore di MinVal
            If Not VB.IsDBNull(cDR.GetValue(4)) Then
                If cDR.GetValue(4) > TassoStd Then
                    MinMaxOk = False 'Non ha superato i limiti
                    checkErr += 1
                End If
            End If
            'Non devo superare il valore di MaxVal
            If Not VB.IsDBNull(cDR.GetValue(5)) Then
                If cDR.GetValue(5) < TassoStd Then
                    MinMaxOk = False 'Non ha superato i limiti
                    checkErr += 1
                End If
            End If

            'Zero casi
            TestNullo = False
            ' A zero rate is replaced by 0.1 with error 0.2 so the intervals keep a width;
            ' TestNullo makes the report print 0 instead.
            If TassoStd = 0 Then
                TestNullo = True
                TassoStd = 0.1
                TestErr = 0.2
            End If

            'Calcolo degli errori relativi al 95% e 99%
            Err95a = TassoStd - (TestErr * 1.96)
            Err95b = TassoStd + (TestErr * 1.96)
            Err99a = TassoStd - (TestErr * 2.58)
            Err99b = TassoStd + (TestErr * 2.58)

            'ANALISI TASSO:

            'Test SUPERATO
            If (((TassiStd(cDR.GetValue(0)) - (1.96 * ErroriStd(cDR.GetValue(0)))) <= Err95b) And ((TassiStd(cDR.GetValue(0)) + (1.96 * ErroriStd(cDR.GetValue(0)))) >= Err95a)) Then
                Punti += cDR.GetValue(6)
                NTestSup += 1
                TestDiv += 1
                PuntiParziali += cDR.GetValue(6)

                ' A full pass undoes one checkErr increment from the bounds check.
                If MinMaxOk = False Then
                    checkErr -= 1
                End If

                ' Rates are printed times 10 and rounded to two places, own value first, then the
                ' reference.
                PrintLine(8, "   " + VB.Format(cDR.GetValue(0), "000") & ") " & cDR.GetValue(1) & " (" & VB.IIf(TestNullo = True, "0", Math.Round(TassoStd * 10, 2)) & " - " & Math.Round(TassiStd(cDR.GetValue(0)) * 10, 2) & ")")
                If actChiaviL = True Then ScriviChiaviL(cDR.GetValue(0), VB.Format(Test, "00"), "A", cDR.GetValue(6), cDR.GetValue(6))

                'Test SUPERATO (ma su soglia ridotta)
            ElseIf (((TassiStd(cDR.GetValue(0)) - (2.58 * ErroriStd(cDR.GetValue(0)))) <= Err99b) And ((TassiStd(cDR.GetValue(0)) + (2.58 * ErroriStd(cDR.GetValue(0)))) >= Err99a)) Then
                Punti += Fix(cDR.GetValue(6) / 2) - VB.IIf(MinMaxOk = True, 0, cDR.GetValue(6))
                NTestSup += 1
                TestDiv += 1
                PuntiParziali += Fix(cDR.GetValue(6) / 2) - VB.IIf(MinMaxOk = True, 0, cDR.GetValue(6))
                PrintLine(8, " ! " + VB.Format(cDR.GetValue(0), "000") & ") " & cDR.GetValue(1) & " (" & VB.IIf(TestNullo = True, "0", Math.Round(TassoStd * 10, 2)) & " - " & Math.Round(TassiStd(cDR.GetValue(0)) * 10, 2) & ")")
                If actChiaviL = True Then ScriviChiaviL(cDR.GetValue(0), VB.Format(Test, "00"), "A", Fix(cDR.GetValue(6) / 2) - VB.IIf(MinMaxOk = True, 0, cDR.GetValue(6)), cDR.GetValue(6))

                'Ulteriore test *** NON SUPERATO COMPLETAMENTE ***
            Else
                ' A failure costs points only when a bound was also broken; otherwise it scores
                ' zero.
                Punti -= VB.IIf(MinMaxOk = True, 0, cDR.GetValue(6))
                PuntiParziali -= VB.IIf(MinMaxOk = True, 0, cDR.GetValue(6))
                PrintLine(8, "!!!" + VB.Format(cDR.GetValue(0), "000") & ") " & cDR.GetValue(1) & " (" & VB.IIf(TestNullo = True, "0", Math.Round(TassoStd * 10, 2)) & " - " & Math.Round(TassiStd(cDR.GetValue(0)) * 10, 2) & ")")
                If actChiaviL = True Then ScriviChiaviL(cDR.GetValue(0), VB.Format(Test, "00"), "A", -VB.IIf(MinMaxOk = True, 0, cDR.GetValue(6)), cDR.GetValue(6))

            End If

            ' Keeps the form responsive and the progress bar repainted during the loop.
            Application.DoEvents()
        Loop

        'Numero di test richiesti
        txtObj(0, Test).Text = NTestSup - z
        txtObj(1, Test).Text = (NTest - NTestSup) - (y - z)
        txtObj(0, Test).BackColor = System.Drawing.Color.Honeydew
        txtObj(1, Test).BackColor = System.Drawing.Color.LavenderBlush

        'Punteggio conseguito
        PrintLine(8, "")
        PrintLine(8, "Test superati: " + CStr(TestDiv) & "/" & CStr(NTest - y) & " (benchmark: " & CStr(PuntiParziali) & "/" & CStr(PuntiPoss - NumP) & ")")
        TestNome(Test) = "Test " & CStr(Test) & ". Incidenza dei tumori infantili"
        ' TestGap is the points this test missed out of those it could have earned.
        TestGap(Test) = (PuntiPoss - NumP) - PuntiParziali

        pBar.Value = pBar.Maximum
        lbltsCommento.Text = ""
        Application.DoEvents()

        checkAcc += PuntiParziali
        checkAccT += PuntiPoss - NumP


        'Chiudo il file di output
        FileClose(8)
        cDR.Close()

        Test14 = True
        Exit Function
errTest14:
        ' ErrGest decides: True re-runs the failing statement; otherwise file 8 and the reader are
        ' closed and False is returned.
        If ErrGest("errTest14") = True Then Resume
        FileClose(8)
        If Not cDR Is Nothing Then cDR.Close()
        Test14 = False
    End Function


#End Region

End Class
