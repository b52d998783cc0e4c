' Scores the directly standardized incidence-rate tests for group j = 10, one row at a time from
' tblTest10 plus SistemaExtra. For each test row it counts cases in each age band FAS 1–18 over
' the txtAnno1–txtAnno2 year range, weights each band's crude rate by PopStd, and derives a rate
' per 100000 with its standard error. It compares that rate with the reference TassiStd/ErroriStd
' for the same NCheck by checking whether the 95% intervals overlap, then the 99% intervals. The
' result updates the shared counters Punti, NTest, NTestSup, PuntiPoss and checkErr, adds a line
' to the output file on channel 8, and ends with a summary written to txtObj, TestGap, checkAtt
' and checkAttT.
Imports System.Data.OleDb
Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once every test row has been scored. It returns False when ErrGest declines to
    ''' retry an error, after closing the output file and the reader.
    ''' </summary>
    Function Test10() As Boolean
        ' Tasso Std di incidenza
        ' Su tumini con diagnosi in soggetti residenti nella SO
        Dim i, j, Z, ZEx, ZExPoss As Integer
        ' Bands use indexes 1 to 18, matching the FAS values, and index 0 is left unused.
        Dim Casi(), PopolazioneASO(), PopolazioneSOAS(), PopolazioneQ(18) As Integer
        Dim CasiAttesi() As Single
        Dim cmd As OleDbCommand
        Dim rss As OleDbDataReader
        Dim TassoStd, TassoStdPerc(18) As Single
        Dim EntroLimiti As Boolean
        Dim OKSup As Integer
        Dim IC99Inf, IC99Sup As Single
        Dim IC95Sup, IC95Inf, ErroreStd As Single
        Dim forzato As Boolean
        Dim PuntiB As Integer

        ReDim Casi(18)
        ReDim PopolazioneSOAS(18)
        ReDim PopolazioneASO(18)
        ReDim CasiAttesi(18)
        On Error GoTo GestErrore
        FileOpen(8, NomeFileOut, OpenMode.Append)
        PrintLine(8, "")
        PrintLine(8, "ANALISI TASSO STD EUROPA PER SEDE:")
        j = 10 'MOD SISTEMA TEST SOLVOLIN
        OKSup = 0
        PuntiB = 0
        ' These snapshot the shared counters before this run, so the summary at the end can report
        ' only this group's tests and points.
        Z = NTest
        ZEx = NTestSup
        ZExPoss = PuntiPoss
        SistemaTassi(Format(j, "00"), True)
        ' leggo l'elenco dei test: NCheck, descrizione, SQLNum, SQLDen, MinVal, MaxVal, Punti
        cmd = New OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,MinVal,MaxVal,Punti" _
                               & " FROM tblTest" & Format(j, "00") & SistemaExtra _
                               & " ORDER BY NCheck", dbCon)
        rss = cmd.ExecuteReader()
        cmd = New OleDbCommand("SELECT count(*) FROM tblTest" & Format(j, "00"), dbCon)
        ' The row count sets the progress range. Each test later sets Value to its NCheck, so an
        ' NCheck above this count raises an out-of-range error that goes to GestErrore.
        pBar.Maximum = cmd.ExecuteScalar()
        pBar.Visible = True
        lbltsCommento.Text = chkObj(j).Text
        ' The SES '1' and SES '2' population of each band is summed once here, so the common
        ' denominators in the loop below need no further query.
        For i = 1 To 18
            cmd = New OleDbCommand("SELECT sum(NUM) FROM tblPopolazione WHERE ANN>=?" _
                                        & "  AND ANN<=? AND SES='1' AND FAS=" & i, db)
            cmd.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            cmd.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            PopolazioneQ(i) = cmd.ExecuteScalar()
            cmd = New OleDbCommand("SELECT sum(NUM) FROM tblPopolazione WHERE ANN>=?" _
                                        & "  AND ANN<=? AND SES='2' AND FAS=" & i, db)
            cmd.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            cmd.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            PopolazioneASO(i) = cmd.ExecuteScalar()
        Next i
        ' ciclo per calcolo tassi specifici per ciascun test
        Do While rss.Read
            NTest = NTest + 1
            ' Column 6 holds the test's maximum points, which are added to the possible total
            ' whatever the outcome.
            PuntiPoss = PuntiPoss + rss.GetValue(6)
            pBar.Value() = rss.GetValue(0)
            PopStd(0) = 0
            For i = 1 To 18
                ' The test's SQLNUM text is spliced into the WHERE clause as a condition on
                ' tblDati.
                cmd = New OleDbCommand("SELECT count(IDC) FROM tblDati " _
                                     & "WHERE ANN>=? " _
                                     & " AND ANN<=? AND (" & rss.GetValue(2) _
                                     & ") AND FAS=" & i, db)
                cmd.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
                cmd.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
                Casi(i) = cmd.ExecuteScalar
                ' The three known SQLDEN strings reuse the sums loaded above. The match ignores
                ' case but needs the exact spacing. Any other text is queried, with SQLDEN added
                ' as an extra condition.
                Select Case UCase(rss.GetValue(3))
                    Case UCase("ses='1'")
                        PopolazioneSOAS(i) = PopolazioneQ(i)
                    Case UCase("ses='2'")
                        PopolazioneSOAS(i) = PopolazioneASO(i)
                    Case UCase("ses>='1' and ses<='2'")
                        PopolazioneSOAS(i) = PopolazioneQ(i) + PopolazioneASO(i)
                    Case Else
                        cmd = New OleDbCommand("SELECT sum(NUM) FROM tblPopolazione " _
                                     & "WHERE ANN>=? " _
                                     & " AND ANN<=?" _
                                     & " AND FAS=" & i & " " _
                                     & " AND " & rss.GetValue(3), db) 'popolazione con stato di sintesi
                        cmd.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
                        cmd.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
                        PopolazioneSOAS(i) = cmd.ExecuteScalar()
                End Select

                ' Any nonzero population counts as true. A band with no population adds nothing to
                ' the rate, but its weight still goes into PopStd(0).
                If PopolazioneSOAS(i) Then
                    ' Expected cases are the crude rate times the standard weight. TassoStdPerc
                    ' holds the crude rate per 100000 until the variance step reuses it.
                    CasiAttesi(i) = Casi(i) / PopolazioneSOAS(i) * PopStd(i)
                    TassoStdPerc(i) = Casi(i) / PopolazioneSOAS(i) * 100000
                Else
                    CasiAttesi(i) = 0
                    TassoStdPerc(i) = 0
                End If
                PopStd(0) = PopStd(0) + PopStd(i)
            Next i

            TassoStd = 0
            ErroreStd = 0
            'calcolo tasso std
            For i = 1 To 18
                TassoStd = CasiAttesi(i) + TassoStd
                ' Variance term, cases·w²/pop², scaled by 10^10, so the square root below is the
                ' standard error per 100000. A band without population adds nothing.
                If PopolazioneSOAS(i) Then TassoStdPerc(i) = TassoStdPerc(i) * PopStd(i) ^ 2 / PopolazioneSOAS(i) * 100000
                ErroreStd = ErroreStd + TassoStdPerc(i)
            Next i
            ' Example with weights 8000 and 2000: cases 10 in 10000 and 30 in 20000 give 8 + 3 =
            ' 11 expected, so the rate is 11/10000·100000 = 110. The variance terms are 6.4e10 +
            ' 3e9, so the error is sqrt(6.7e10/1e8) ≈ 25.9.
            TassoStd = TassoStd / PopStd(0) * 100000
            ErroreStd = Math.Sqrt(ErroreStd / PopStd(0) ^ 2)

            ' CONFRONTO VALORI ATTESI
            EntroLimiti = True
            ' MinVal (column 4) and MaxVal (column 5) may be null. Each bound that is crossed adds
            ' one to checkErr.
            If Not IsDBNull(rss.GetValue(4)) Then
                If rss.GetValue(4) > TassoStd Then
                    EntroLimiti = False
                    checkErr = checkErr + 1
                End If
            End If
            If Not IsDBNull(rss.GetValue(5)) Then
                If rss.GetValue(5) < TassoStd Then
                    EntroLimiti = False
                    checkErr = checkErr + 1
                End If
            End If

            forzato = False
            ' A zero rate becomes 0.1 with error 0.2 so the intervals have some width. The report
            ' lines then print 0 instead of 0.1.
            If TassoStd = 0 Then
                forzato = True
                TassoStd = 0.1
                ErroreStd = 0.2
            End If

            ' ENTRO NEGLI ALTRI ESTREMI DELL'IC?
            IC95Inf = TassoStd - ErroreStd * 1.96
            IC95Sup = TassoStd + ErroreStd * 1.96
            IC99Inf = TassoStd - ErroreStd * 2.58
            IC99Sup = TassoStd + ErroreStd * 2.58
            ' Confronto standard
            If TassiStd(CInt(rss.GetValue(0))) - 1.96 * ErroriStd(CInt(rss.GetValue(0))) <= IC95Sup _
                And TassiStd(CInt(rss.GetValue(0))) + 1.96 * ErroriStd(CInt(rss.GetValue(0))) >= IC95Inf Then
                ' Superato
                Punti = Punti + rss.GetValue(6)
                NTestSup = NTestSup + 1
                OKSup = OKSup + 1
                PuntiB = PuntiB + rss.GetValue(6)
                ' A pass cancels one checkErr increment from the bound checks above.
                If Not EntroLimiti Then
                    checkErr = checkErr - 1
                End If
                ' The line prefix marks the outcome: three spaces for passed, " ! " for
                ' sufficient, "!!!" for error.
                PrintLine(8, "   " & Format(rss.GetValue(0), "000") & ") " & rss.GetValue(1) & " (" & IIf(forzato, "0", Math.Round(TassoStd, 2)) & " - " & Math.Round(TassiStd(CInt(rss.GetValue(0))), 2) & ")")
                If actChiaviL Then
                    ' ScriviChiaviL receives the awarded points followed by the maximum points.
                    ScriviChiaviL(rss.GetValue(0), Format(j, "00"), "C", rss.GetValue(6), rss.GetValue(6))
                End If
            ElseIf TassiStd(CInt(rss.GetValue(0))) - 2.58 * ErroriStd(CInt(rss.GetValue(0))) <= IC99Sup _
                And TassiStd(CInt(rss.GetValue(0))) + 2.58 * ErroriStd(CInt(rss.GetValue(0))) >= IC99Inf Then
                ' Sufficiente
                Punti = Punti + Fix(rss.GetValue(6) / 2) - IIf(EntroLimiti, 0, rss.GetValue(6))
                NTestSup = NTestSup + 1
                OKSup = OKSup + 1
                PuntiB = PuntiB + Fix(rss.GetValue(6) / 2) - IIf(EntroLimiti, 0, rss.GetValue(6))
                PrintLine(8, " ! " & Format(rss.GetValue(0), "000") & ") " & rss.GetValue(1) & " (" & IIf(forzato, "0", Math.Round(TassoStd, 2)) & " - " & Math.Round(TassiStd(CInt(rss.GetValue(0))), 2) & ")")
                If actChiaviL Then
                    ScriviChiaviL(rss.GetValue(0), Format(j, "00"), "C", Fix(rss.GetValue(6) / 2) - IIf(EntroLimiti, 0, rss.GetValue(6)), rss.GetValue(6))
                End If
            Else
                ' Errore
                Punti = Punti - IIf(EntroLimiti, 0, rss.GetValue(6))
                PuntiB = PuntiB - IIf(EntroLimiti, 0, rss.GetValue(6))
                PrintLine(8, "!!!" & Format(rss.GetValue(0), "000") & ") " & rss.GetValue(1) & " (" & IIf(forzato, "0", Math.Round(TassoStd, 2)) & " - " & Math.Round(TassiStd(CInt(rss.GetValue(0))), 2) & ")")
                If actChiaviL Then
                    ScriviChiaviL(rss.GetValue(0), Format(j, "00"), "C", -IIf(EntroLimiti, 0, rss.GetValue(6)), rss.GetValue(6))
                End If
            End If
            ' Keeps the form and progress bar repainting during the long query loop.
            System.Windows.Forms.Application.DoEvents()
        Loop
        ' Passed in this run is NTestSup − ZEx. Failed is the tests run, NTest − Z, minus those
        ' passed.
        txtObj(0, j).Text = NTestSup - ZEx
        txtObj(1, j).Text = NTest - NTestSup - (Z - ZEx)
        txtObj(0, j).BackColor = Color.Honeydew
        txtObj(1, j).BackColor = Color.LavenderBlush
        PrintLine(8, "")
        PrintLine(8, "Test superati: " & OKSup & "/" & NTest - Z & " (benchmark: " & PuntiB & "/" & PuntiPoss - ZExPoss & ")")
        TestNome(j) = "Test " & j & ". Tasso di incidenza standardizzato"
        ' Points still missing out of this group's possible points.
        TestGap(j) = PuntiPoss - ZExPoss - PuntiB
        pBar.Value = pBar.Maximum
        lbltsCommento.Text = ""
        Application.DoEvents()

        checkAtt = checkAtt + PuntiB
        checkAttT = checkAttT + PuntiPoss - ZExPoss
        FileClose(8)
        rss.Close()

        Test10 = True
        Exit Function
GestErrore:
        ' When ErrGest returns True, Resume runs the failing statement again. Otherwise the file
        ' and reader are closed and the function returns False.
        If ErrGest("errTest10") Then Resume
        FileClose(8)
        If Not rss Is Nothing Then rss.Close()
        Test10 = False
    End Function
End Class
