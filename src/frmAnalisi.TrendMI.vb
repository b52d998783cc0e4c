' Runs check 8 for frmAnalisi, a trend test on a ratio. Each row of the tblTest08 table (plus the
' SistemaExtra suffix) supplies a numerator fragment and a denominator fragment. For every year
' between txtTrend1 and txtTrend2, the ratio becomes a percentage, and a least-squares slope is
' fitted to those percentages. Confidence intervals around that slope decide whether the row earns
' full, half or no points. Per-row lines are appended to output file 8, and shared counters
' (NTest, NTestSup, Punti, PuntiPoss) are advanced. Their values at entry are kept so that this
' check's own totals can be shown afterwards.
Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once every row has been scored, and False when ErrGest declines to retry after
    ''' an error.
    ''' </summary>
    Public Function Test08() As Boolean
        Dim i, i2 As Integer
        Dim RRTCom As OleDb.OleDbCommand
        Dim RRT08Rd As OleDb.OleDbDataReader
        Dim CheckDesc As String
        Dim AnnoNOr As Object
        Dim t, t2 As Boolean
        Dim t_5, t_1, t2_5, t2_1 As Single
        Dim ANNum As Integer
        Dim ANNum1 As Integer
        Dim Trend As Boolean
        Dim PesM, PesI As Integer
        Dim NTestEsistenti, NTest_Sup, Punti_Poss As Integer
        Dim SommaX2, SommaX, NAnni As Single
        Dim XY As Single
        Dim Scart2 As Single
        Dim Rel, RelErr As Single
        Dim SommaY, SommaXY As Single
        Dim MediaX, MediaY As Single
        ' Indices 1 to 5 are used, so the trend range can span at most five years.
        Dim Y(5), Num(5) As Single
        Dim XPrev(5) As Integer
        Dim XY_(5), DfScart(5) As Single

        On Error GoTo errTest08

        FileOpen(8, NomeFileOut, OpenMode.Append) 'apertura file di output


        PrintLine(8, "")
        PrintLine(8, "ANALISI DI TREND NEL RAPPORTO M/I:")

        i = 8   'n° Check
        PesM = 0
        PesI = 0

        ' These snapshots let the end of the method report only what this check added, as in NTest
        ' - NTestEsistenti.
        NTestEsistenti = NTest
        NTest_Sup = NTestSup

        Punti_Poss = PuntiPoss

        RRTCom = New OleDb.OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,Punti FROM tblTest" & Format(i, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)
        RRT08Rd = RRTCom.ExecuteReader

        ' pBar.Value is set to each row's NCheck, so the row count serves as the bar's maximum.
        RRTCom = New OleDb.OleDbCommand("SELECT count(*) FROM tblTest" & Format(i, "00"), dbCon)
        pBar.Maximum = RRTCom.ExecuteScalar
        pBar.Visible = True
        lbltsCommento.Text = chkObj(i).Text

        Do While RRT08Rd.Read
            NTest = NTest + 1
            PuntiPoss = PuntiPoss + RRT08Rd.GetValue(4)

            SommaY = 0
            SommaXY = 0
            SommaX = 0
            SommaX2 = 0
            CheckDesc = ""
            pBar.Value = RRT08Rd.GetValue(0)
            Trend = True

            ' The year count is inclusive: from 2010 to 2014 gives 5.
            NAnni = CInt(txtTrend2.Text) - CInt(txtTrend1.Text) + 1

            For i2 = CInt(txtTrend1.Text) To CInt(txtTrend2.Text)
                ' The SQLNUM column is spliced in as a WHERE condition. SUM over no matching rows
                ' returns DBNull, which is taken as 0.
                RRTCom = New OleDb.OleDbCommand("SELECT SUM(NUM) FROM tblMorti WHERE ANN='" & i2 & "' AND (" & RRT08Rd.GetValue(2) & ")", db)
                AnnoNOr = RRTCom.ExecuteScalar
                If Not IsDBNull(AnnoNOr) Then
                    ANNum1 = AnnoNOr
                Else
                    ANNum1 = 0
                End If

                RRTCom = New OleDb.OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN='" & i2 & "' AND (" & RRT08Rd.GetValue(3) & ")", db)
                ANNum = RRTCom.ExecuteScalar

                ' If any single year has a zero denominator, the whole row gets no trend, and the
                ' Else branch further down scores it.
                If ANNum = 0 Then
                    CheckDesc = CheckDesc & " n.d. "
                    Trend = False
                Else
                    ' Y is the percentage rounded to one decimal, and X is the year's position
                    ' from 1 to NAnni: 12 over 400 gives 3.0.
                    Y(i2 - CInt(txtTrend1.Text) + 1) = Math.Round(ANNum1 / ANNum * 100, 1)

                    XPrev(i2 - CInt(txtTrend1.Text) + 1) = i2 - CInt(txtTrend1.Text) + 1
                    Num(i2 - CInt(txtTrend1.Text) + 1) = XPrev(i2 - CInt(txtTrend1.Text) + 1) * Y(i2 - CInt(txtTrend1.Text) + 1)


                    SommaX = SommaX + XPrev(i2 - CInt(txtTrend1.Text) + 1)
                    SommaX2 = SommaX2 + XPrev(i2 - CInt(txtTrend1.Text) + 1) ^ 2
                    SommaY = SommaY + Y(i2 - CInt(txtTrend1.Text) + 1)
                    SommaXY = SommaXY + Num(i2 - CInt(txtTrend1.Text) + 1)

                    CheckDesc = CheckDesc & " " & CStr(Math.Round(ANNum1 / ANNum * 100, 1)) & "% "
                End If
            Next


            If Trend Then
                'Calcoli
                MediaX = SommaX / NAnni
                MediaY = SommaY / NAnni

                t = True
                t2 = True
                XY = 0

                Scart2 = 0

                For i2 = 1 To (CInt(txtTrend2.Text) - CInt(txtTrend1.Text) + 1)

                    XY_(i2) = (XPrev(i2) - MediaX) ^ 2
                    XY = XY + XY_(i2)

                    DfScart(i2) = (Y(i2) - MediaY) ^ 2
                    Scart2 = Scart2 + DfScart(i2)
                Next


                ' Least-squares slope. For X = 1, 2, 3 and Y = 2, 4, 6, this gives (28 - 6*12/3) /
                ' (14 - 36/3) = 4 / 2 = 2.
                Rel = (SommaXY - SommaX * SommaY / NAnni) / (SommaX2 - (SommaX ^ 2) / NAnni)


                ' Standard error of the slope is sqrt(residual SS / (n - 2) / Sxx). A perfect fit
                ' makes this zero: in the example above, 8 - 4*2 = 0, so RelErr falls back to
                ' 0.05.
                If ((Scart2 - (Rel ^ 2) * XY) * (1 / (NAnni - 2)) / XY) > 0 Then
                    RelErr = Math.Sqrt(((Scart2 - (Rel ^ 2) * XY) * (1 / (NAnni - 2)) / XY))
                Else
                    RelErr = 0.05
                End If


                ' 1.96 and 2.58 are the normal quantiles for 95% and 99% intervals.
                t_1 = Rel - 1.96 * RelErr
                t2_1 = Rel + 1.96 * RelErr

                t_5 = Rel - 2.58 * RelErr
                t2_5 = Rel + 2.58 * RelErr

                ' And binds tighter than Or. A product of signs equal to 1 means both bounds lie
                ' on the same side of zero. Full credit is lost when the 99% interval excludes
                ' zero with a falling slope, or the 95% interval excludes zero with a rising one.
                If Math.Sign(t_5) * Math.Sign(t2_5) = 1 And Rel < 0 Or Math.Sign(t_1) * Math.Sign(t2_1) = 1 And Rel > 0 Then
                    t = False
                End If

                ' A rising slope that is significant even at 99% also clears t2, so the row earns
                ' nothing.
                If Math.Sign(t_5) * Math.Sign(t2_5) = 1 And Rel > 0 Then
                    t2 = False
                    t = False
                End If

                'Controllo
                If t Then
                    Punti = Punti + RRT08Rd.GetValue(4)
                    NTestSup = NTestSup + 1

                    PesM = PesM + 1
                    PesI = PesI + RRT08Rd.GetValue(4)

                    PrintLine(8, "   " & Format(RRT08Rd.GetValue(0), "000") & ") " & RRT08Rd.GetValue(1) & " (" & CheckDesc & ")")
                    If actChiaviL Then
                        ' Passes the points awarded first and the row's possible points second.
                        ScriviChiaviL(RRT08Rd.GetValue(0), Format(i, "00"), "C", RRT08Rd.GetValue(4), RRT08Rd.GetValue(4))
                    End If
                ElseIf t2 Then
                    Punti = Punti + Fix(RRT08Rd.GetValue(4) / 2)
                    NTestSup = NTestSup + 1


                    PesM = PesM + 1
                    PesI = PesI + Fix(RRT08Rd.GetValue(4) / 2)

                    PrintLine(8, " ! " & Format(RRT08Rd.GetValue(0), "000") & ") " & RRT08Rd.GetValue(1) & " (" & CheckDesc & ")")
                    If actChiaviL Then
                        ScriviChiaviL(RRT08Rd.GetValue(0), Format(i, "00"), "C", +Fix(RRT08Rd.GetValue(4) / 2), RRT08Rd.GetValue(4))
                    End If
                Else
                    PrintLine(8, "!!!" & Format(RRT08Rd.GetValue(0), "000") & ") " & RRT08Rd.GetValue(1) & " (" & CheckDesc & ")")
                    If actChiaviL Then
                        ScriviChiaviL(RRT08Rd.GetValue(0), Format(i, "00"), "C", 0, RRT08Rd.GetValue(4))
                    End If
                End If

            Else
                ' Rows with a year lacking data count as passed with full points, and
                ' ScriviChiaviL is not called for them.
                Punti = Punti + RRT08Rd.GetValue(4)
                NTestSup = NTestSup + 1


                PesM = PesM + 1
                PesI = PesI + RRT08Rd.GetValue(4)

                PrintLine(8, "   " & Format(RRT08Rd.GetValue(0), "000") & ") " & RRT08Rd.GetValue(1) & " (" & CheckDesc & ")")


            End If
            ' Keeps the form repainting while the queries run.
            Application.DoEvents()
        Loop
        ' Passed count is the growth of NTestSup. Failed count is the tests added minus the passes
        ' added.
        txtObj(0, i).Text = NTestSup - NTest_Sup
        txtObj(1, i).Text = NTest - NTestSup - (NTestEsistenti - NTest_Sup)
        txtObj(0, i).BackColor = Color.Honeydew
        txtObj(1, i).BackColor = Color.LavenderBlush

        PrintLine(8, "")
        PrintLine(8, "Test superati: " & PesM & "/" & NTest - NTestEsistenti & " (benchmark: " & PesI & "/" & PuntiPoss - Punti_Poss & ")")
        'Calcolo del gap informativo:
        TestNome(i) = "Test " & i & ". Trend del rapporto M/I"
        ' Gap is the possible points this check added minus the points it awarded.
        TestGap(i) = (PuntiPoss - Punti_Poss) - PesI

        pBar.Value = pBar.Maximum
        lbltsCommento.Text = ""
        Application.DoEvents()
        checkAtt += PesI

        checkAttT += PuntiPoss - Punti_Poss
        FileClose(8)
        RRT08Rd.Close()
        Test08 = True
        Exit Function
errTest08:
        ' ErrGest chooses whether Resume retries the failing statement. Otherwise the file and
        ' reader are closed.
        If ErrGest("errTest08") Then
            Resume
        End If
        FileClose(8)
        ' The reader is Nothing if the error happened before ExecuteReader.
        If Not RRT08Rd Is Nothing Then RRT08Rd.Close()
        Test08 = False
    End Function

End Class
