' Runs two groups of checks that compare case data with population or reference figures, reading
' each check's SQL fragments and point value from a test table. Test12 computes crude incidence
' rates in five age bands and compares their confidence intervals with the TassiEta and
' ErroriStdEta values for the same band and check. Test13 checks that a numerator/denominator
' proportion stays stable across the years of the trend range by comparing the intervals of
' consecutive years. Both append to the report on file channel 8 and add to the shared counters
' NTest, NTestSup, PuntiPoss and Punti. Both also store this group's lost points in TestGap.
Imports System.Data.OleDb

Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form

    Function Test12() As Boolean

        On Error GoTo errTest12

        Dim i As Integer
        Dim dbCmd As OleDbCommand
        Dim readSQLIns As OleDbDataReader
        ' Only indices 1 to 5 are used, one per age band (FAS).
        Dim NumUnSesso(18) As Integer
        Dim DenUnSesso(18) As Integer
        Dim cas(18) As Integer
        Dim NumEta As Integer
        Dim se As String
        Dim TassoCasi(18) As Single
        Dim RateLimiteE(18) As Single

        ' Append mode lets each test add its own section to the same report; the channel is closed
        ' both at the end and in the error handler.
        FileOpen(8, NomeFileOut, Mode:=OpenMode.Append)
        PrintLine(8, "")
        PrintLine(8, "ANALISI DISTRIBUZIONE DEI TASSI ETA'-SPECIFICI PER SEDE:")

        Dim RateIID1Up As Single
        Dim RateIID1Low As Single
        Dim RateIID2Up As Single
        Dim RateIID2Low As Single
        Dim grp As Integer
        Dim Ctrl As Integer
        Dim Superati As Integer
        Dim SuperatiBench As Integer
        Dim NTestOld As Integer
        Dim NTestSupOld As Integer
        Dim PuntiPossOld As Integer

        'incidenze generiche

        grp = 12
        Superati = 0
        SuperatiBench = 0

        SistemaTassiEta(Format(grp, "00"), True)

        ' The shared counters are snapshotted so this group's totals can be taken as differences
        ' later. For example, NTest at 40 before and 52 after means 12 checks ran here.
        NTestOld = NTest
        NTestSupOld = NTestSup
        PuntiPossOld = PuntiPoss

        'test 12
        dbCmd = New OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,Punti FROM tblTest" & Format(grp, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)

        ' This reader stays open for the whole loop while the per-band queries run on the other
        ' connection, db.
        readSQLIns = dbCmd.ExecuteReader
        dbCmd = New OleDbCommand("SELECT count(*) FROM tblTest" & Format(grp, "00"), dbCon)
        pBar.Maximum = dbCmd.ExecuteScalar
        pBar.Visible = True
        lbltsCommento.Text = chkObj(grp).Text

        ' Population totals per band are fetched once, for SES='1' and SES='2' over the years in
        ' txtAnno1 to txtAnno2. The bands are FAS up to 3, 4–9, 10–12, 13–15 and 16 and above.
        For i = 1 To 5
            se = ""
            Select Case i
                Case 1
                    se = " AND FAS<=3"
                Case 2
                    se = " AND FAS>=4 AND FAS<=9"
                Case 3
                    se = " AND FAS>=10 AND FAS<=12"
                Case 4
                    se = " AND FAS>=13 AND FAS<=15"
                Case 5
                    se = " AND FAS>=16"
            End Select
            dbCmd = New OleDbCommand("SELECT sum(NUM) FROM tblPopolazione WHERE ANN>=? " & " AND ANN<=? AND SES='1' " & se, db)
            dbCmd.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            dbCmd.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            NumUnSesso(i) = dbCmd.ExecuteScalar
            dbCmd = New OleDbCommand("SELECT sum(NUM) FROM tblPopolazione WHERE ANN>=? " & " AND ANN<=? AND SES='2' " & se, db)
            dbCmd.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            dbCmd.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            DenUnSesso(i) = dbCmd.ExecuteScalar
        Next

        Do While readSQLIns.Read

            ' Each row counts as one check, and its points (column 4) add to the possible total
            ' whether it passes or not.
            NTest = NTest + 1
            PuntiPoss = PuntiPoss + readSQLIns.GetValue(4)
            pBar.Value = readSQLIns.GetValue(0)
            se = ""

            For i = 1 To 5
                Select Case i

                    Case 1
                        se = " AND FAS<=3"
                    Case 2
                        se = " AND FAS>=4 AND FAS<=9"
                    Case 3
                        se = " AND FAS>=10 AND FAS<=12"
                    Case 4
                        se = " AND FAS>=13 AND FAS<=15"
                    Case 5
                        se = " AND FAS>=16"
                End Select

                ' Column 2 is raw SQL text placed inside the WHERE clause, so this counts the
                ' cases matching the check within the band.
                dbCmd = New OleDbCommand("SELECT count(IDC) FROM tblDati" & _
                                                                 " WHERE ANN>=? " & _
                                                                 " AND ANN<=? AND (" & _
                                                                 readSQLIns.GetValue(2) & ") " & se, db)
                dbCmd.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
                dbCmd.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
                cas(i) = dbCmd.ExecuteScalar

                ' A denominator condition that matches one of the three sex filters (ignoring
                ' case) reuses the cached totals. Any other condition runs its own population sum
                ' for the band.
                Select Case UCase(readSQLIns.GetValue(3))
                    Case UCase("ses='1'")
                        NumEta = NumUnSesso(i)
                    Case UCase("ses='2'")
                        NumEta = DenUnSesso(i)
                    Case UCase("ses>='1' and ses<='2'")
                        NumEta = NumUnSesso(i) + DenUnSesso(i)
                    Case Else
                        dbCmd = New OleDbCommand("SELECT sum(NUM) FROM tblPopolazione" & _
                                                       " WHERE ANN>=? " & _
                                                       " AND ANN<=? " & _
                                                       se & " " & _
                                                       " AND " & readSQLIns.GetValue(3), db)
                        dbCmd.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
                        dbCmd.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
                        NumEta = dbCmd.ExecuteScalar


                End Select

                'tasso grezzo
                If NumEta <> 0 Then
                    ' The rate is per 100,000, with a Poisson-style error. Example: 25 cases in
                    ' 50,000 people gives a rate of 50 and an error of sqrt(25)/50,000*100,000 =
                    ' 10.
                    TassoCasi(i) = (cas(i) / NumEta) * 100000
                    RateLimiteE(i) = (Math.Sqrt(cas(i)) / (NumEta)) * 100000
                Else
                    TassoCasi(i) = 0
                    RateLimiteE(i) = 0
                End If

                ' A zero rate, from no cases or no population, becomes 0.1 with error 0.2, so the
                ' band still has a non-empty interval (about −0.29 to 0.49 at 95%).
                If TassoCasi(i) = 0 Then
                    TassoCasi(i) = 0.1
                    RateLimiteE(i) = 0.2
                End If

            Next

            Ctrl = 0
            se = ""

            For i = 1 To 5


                ' 1.96 and 2.58 give the 95% and 99% bands. With rate 50 and error 10, these are
                ' 30.4–69.6 and 24.2–75.8.
                RateIID2Up = TassoCasi(i) + (RateLimiteE(i) * 1.96)
                RateIID1Up = TassoCasi(i) + (RateLimiteE(i) * 2.58)
                RateIID2Low = TassoCasi(i) - (RateLimiteE(i) * 1.96)
                RateIID1Low = TassoCasi(i) - (RateLimiteE(i) * 2.58)

                ' The reference interval for this band and NCheck is widened by the same z value.
                ' Failing to overlap at 95% adds 1 to Ctrl, and also failing at 99% adds another 1
                ' and records the direction. Each band therefore adds 0, 1 or 2, and se ends up
                ' with five symbols.
                If (TassiEta(i, readSQLIns.GetValue(0)) - (1.96 * ErroriStdEta(i, readSQLIns.GetValue(0))) <= RateIID2Up And TassiEta(i, readSQLIns.GetValue(0)) + (1.96 * ErroriStdEta(i, readSQLIns.GetValue(0))) >= RateIID2Low) = False Then
                    Ctrl += 1
                    If (TassiEta(i, readSQLIns.GetValue(0)) - (2.58 * ErroriStdEta(i, readSQLIns.GetValue(0))) <= RateIID1Up And TassiEta(i, readSQLIns.GetValue(0)) + (2.58 * ErroriStdEta(i, readSQLIns.GetValue(0))) >= RateIID1Low) = False Then
                        Ctrl += 1
                        If TassoCasi(i) < TassiEta(i, readSQLIns.GetValue(0)) Then
                            se += "-"
                        Else
                            se += "+"
                        End If
                    Else
                        se += "="
                    End If
                Else
                    se += "="
                End If

            Next

            ' Ctrl 0 earns full points. Ctrl 1 to 3 earns half, truncated, so 5 points gives 2.
            ' Ctrl 4 or more earns nothing and is flagged "!!!". One band outside 99% plus one
            ' outside only 95% gives Ctrl 3.
            If Ctrl < 1 Then

                'Nel rispetto di tutte le fasce
                Punti = Punti + readSQLIns.GetValue(4)
                NTestSup += 1
                Superati = Superati + 1
                SuperatiBench += readSQLIns.GetValue(4)
                PrintLine(8, "   " & Format(readSQLIns.GetValue(0), "000") & ") " & readSQLIns.GetValue(1) & " (" & se & ")")

            ElseIf Ctrl < 4 Then

                Punti = Punti + Fix(readSQLIns.GetValue(4) / 2)
                NTestSup += 1
                Superati = Superati + 1
                SuperatiBench += Fix(readSQLIns.GetValue(4) / 2)
                PrintLine(8, " " & "!" & " " & Format(readSQLIns.GetValue(0), "000") & ") " & readSQLIns.GetValue(1) & " (" & se & ")")

            Else

                PrintLine(8, "!!!" & Format(readSQLIns.GetValue(0), "000") & ") " & readSQLIns.GetValue(1) & " (" & se & ")")

            End If

            Application.DoEvents()

        Loop

        ' The passed and failed counts shown are for this group only, taken as differences from
        ' the snapshot.
        txtObj(0, grp).Text = NTestSup - NTestSupOld
        txtObj(1, grp).Text = NTest - NTestSup - (NTestOld - NTestSupOld)

        txtObj(0, grp).BackColor = Color.Honeydew
        txtObj(1, grp).BackColor = Color.LavenderBlush

        PrintLine(8, "")
        PrintLine(8, "Test superati: " & Superati & "/" & NTest - NTestOld & " (benchmark: " & SuperatiBench & "/" & PuntiPoss - PuntiPossOld & ")")

        'salvo gap
        TestNome(grp) = "Test " & grp & ". Tasso di incidenza età-specifico"
        ' The gap is the points possible in this group minus the points earned, with half-credit
        ' checks counted at their truncated value.
        TestGap(grp) = PuntiPoss - PuntiPossOld - SuperatiBench

        pBar.Value = pBar.Maximum
        lbltsCommento.Text = ""
        Application.DoEvents()

        FileClose(8)

        readSQLIns.Close()

        Test12 = True
        Exit Function

errTest12:

        ' When ErrGest returns True, Resume re-runs the failing statement. Otherwise the file and
        ' any open reader are closed and the function returns False.
        If ErrGest("errTest12") Then
            Resume
        Else
            FileClose(8)
            If Not readSQLIns Is Nothing Then readSQLIns.Close()
            Test12 = False
        End If

    End Function

    Function Test13() As Boolean

        On Error GoTo errTest13

        Dim i As Integer
        Dim Pos As Integer
        Dim PosPrec As Integer
        Dim dbCmd As OleDbCommand
        Dim readSQLIns As OleDbDataReader
        ' Row 1 holds the DiffPropLow value, row 2 the percentage and row 3 the DiffPropHigh
        ' value. Columns 1 to 5 are years counted from txtTrend1, so the trend range fits at most
        ' five years.
        Dim Stab(3, 5) As Single

        FileOpen(8, NomeFileOut, Mode:=OpenMode.Append)
        PrintLine(8, "")
        PrintLine(8, "ANALISI DELLA STABILITA' DELLE VERIFICHE MICROSCOPICHE:")

        Dim Pr8 As Boolean
        Dim DenCasiVM As Integer
        Dim NumCasiVM As Integer
        Dim FasccRp As Boolean
        Dim RatioFasce As String
        Dim grp As Integer
        Dim Superati As Integer
        Dim SuperatiBench As Integer
        Dim NTestOld As Integer
        Dim NTestSupOld As Integer
        Dim PuntiPossOld As Integer
        Dim LimInfPrec As Single
        Dim LimInfNow As Single
        Dim LimSupNow As Single
        Dim LimSupPrec As Single


        grp = 13
        Superati = 0
        SuperatiBench = 0

        SistemaNumDen(Format(grp, "00"), False, False)

        ' The counters are snapshotted as in Test12 so this group's share can be reported.
        NTestOld = NTest
        NTestSupOld = NTestSup
        PuntiPossOld = PuntiPoss

        'test
        dbCmd = New OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,Punti FROM tblTest" & Format(grp, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)

        readSQLIns = dbCmd.ExecuteReader
        dbCmd = New OleDbCommand("SELECT count(*) FROM tblTest" & Format(grp, "00"), dbCon)
        pBar.Maximum = dbCmd.ExecuteScalar
        pBar.Visible = True
        lbltsCommento.Text = chkObj(grp).Text

        Do While readSQLIns.Read

            NTest = NTest + 1
            PuntiPoss = PuntiPoss + readSQLIns.GetValue(4)
            pBar.Value = readSQLIns.GetValue(0)

            ' The text boxes convert to Integer for the loop. The year goes into the query as a
            ' quoted literal, and the column is the year minus txtTrend1 plus 1, so 2018–2022 maps
            ' to columns 1–5.
            For i = txtTrend1.Text To txtTrend2.Text

                dbCmd = New OleDbCommand("SELECT count(IDC) FROM tblDati" & _
                                                              " WHERE ANN='" & i & "' " & _
                                                              " AND (" & readSQLIns.GetValue(2) & ")", db)

                NumCasiVM = dbCmd.ExecuteScalar
                dbCmd = New OleDbCommand("SELECT count(IDC) FROM tblDati" & _
                                                              " WHERE ANN='" & i & "' " & _
                                                              " AND (" & readSQLIns.GetValue(3) & ")", db)

                DenCasiVM = dbCmd.ExecuteScalar

                'tasso grezzo
                Stab(1, i - CInt(txtTrend1.Text) + 1) = DiffPropLow(DenCasiVM, NumCasiVM, 0.025)

                ' A zero denominator stores −1, which prints as "-" in the report. For example, 45
                ' out of 60 stores 75.0.
                If DenCasiVM = 0 Then
                    Stab(2, i - CInt(txtTrend1.Text) + 1) = -1
                Else
                    Stab(2, i - CInt(txtTrend1.Text) + 1) = Math.Round((NumCasiVM / DenCasiVM) * 100, 1)
                End If

                Stab(3, i - CInt(txtTrend1.Text) + 1) = DiffPropHigh(DenCasiVM, NumCasiVM, 0.025)


            Next

            RatioFasce = ""
            FasccRp = True

            ' The loop walks from the last year back to the second, comparing each with the year
            ' before. Each text is prepended, so the report lists years oldest first, for example
            ' "70.2%, 75%*, 73.1%".
            For Pos = (CInt(txtTrend2.Text) - CInt(txtTrend1.Text) + 1) To 2 Step -1

                Pr8 = True
                PosPrec = Pos - 1

                LimInfNow = Stab(1, Pos)
                LimInfPrec = Stab(1, PosPrec)

                LimSupNow = Stab(3, Pos)
                LimSupPrec = Stab(3, PosPrec)

                ' Both conditions test the same overlap, so a pair of years that does not overlap
                ' clears both Pr8 and FasccRp. An asterisk marks exactly the years whose interval
                ' misses the previous year's.
                If (LimInfNow <= LimSupPrec And LimInfPrec <= LimSupNow) = False Then
                    If (LimSupNow >= LimInfPrec And LimSupPrec >= LimInfNow) = False Then
                        Pr8 = False
                    End If
                    FasccRp = False
                End If

                If Pr8 = False Then
                    RatioFasce = ", " & IIf(Stab(2, Pos) = -1, "-", Stab(2, Pos)) & "%*" & RatioFasce
                Else
                    RatioFasce = ", " & IIf(Stab(2, Pos) = -1, "-", Stab(2, Pos)) & "%" & RatioFasce
                End If
            Next

            RatioFasce = IIf(Stab(2, 1) = -1, "-", Stab(2, 1)) & "%" & RatioFasce

            ' There is no partial credit: a single non-overlapping pair of years fails the check.
            ' ScriviChiaviL receives the points earned (all or 0) and the points possible.
            If FasccRp Then

                Punti = Punti + readSQLIns.GetValue(4)
                NTestSup += 1
                Superati = Superati + 1
                SuperatiBench += readSQLIns.GetValue(4)
                PrintLine(8, "   " & Format(readSQLIns.GetValue(0), "000") & ") " & readSQLIns.GetValue(1) & " (" & RatioFasce & ")")
                If actChiaviL Then ScriviChiaviL(readSQLIns.GetValue(0), Format(grp, "00"), "C", readSQLIns.GetValue(4), readSQLIns.GetValue(4))
            Else
                PrintLine(8, " " & "!" & " " & Format(readSQLIns.GetValue(0), "000") & ") " & readSQLIns.GetValue(1) & " (" & RatioFasce & ")")
                If actChiaviL Then ScriviChiaviL(readSQLIns.GetValue(0), Format(grp, "00"), "C", 0, readSQLIns.GetValue(4))
            End If

            Application.DoEvents()

        Loop

        txtObj(0, grp).Text = NTestSup - NTestSupOld
        txtObj(1, grp).Text = NTest - NTestSup - (NTestOld - NTestSupOld)
        txtObj(0, grp).BackColor = Color.Honeydew
        txtObj(1, grp).BackColor = Color.LavenderBlush

        PrintLine(8, "")
        PrintLine(8, "Test superati: " & Superati & "/" & NTest - NTestOld & " (benchmark: " & SuperatiBench & "/" & PuntiPoss - PuntiPossOld & ")")
        'salvo gap
        TestNome(grp) = "Test " & grp & ". Stabilità delle verifiche microscopiche"
        TestGap(grp) = PuntiPoss - PuntiPossOld - SuperatiBench

        pBar.Value = pBar.Maximum
        lbltsCommento.Text = ""
        Application.DoEvents()

        ' Only this group adds to checkAtt and checkAttT, as earned and possible points.
        checkAtt = checkAtt + SuperatiBench
        checkAttT = checkAttT + PuntiPoss - PuntiPossOld

        FileClose(8)

        readSQLIns.Close()

        Test13 = True
        Exit Function

errTest13:

        ' Error handling matches Test12: either retry the failing statement, or close the file and
        ' reader and return False.
        If ErrGest("errTest13") Then
            Resume
        Else
            FileClose(8)
            If Not readSQLIns Is Nothing Then readSQLIns.Close()
            Test13 = False
        End If

    End Function

End Class
