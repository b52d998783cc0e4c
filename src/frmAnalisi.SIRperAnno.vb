' Computes, for each check row of tblTest16, a yearly ratio of observed to expected cases across
' 18 bands, and writes one graded result line per check to the output file. Population sums per
' year, band and sex are read once from tblPopolazione into NumSES1, NumSES2 and Den before the
' check loop. Each check then counts its cases in tblDati, pools per-band rates over all years,
' and applies them to each year's population to get that year's expected count. NTest, NTestSup,
' PuntiPoss and Punti are shared with other tests, so their entry values are saved and only the
' differences are reported for this test.
Partial Public Class frmAnalisi

    Inherits System.Windows.Forms.Form

    Public Function Test16bis() As Boolean
        ' ANALISI DI TENDENZA DEL TASSO STD INDIRETTO

        Dim FlagEsitoPos, FlagEsitoNeg As Boolean
        Dim numTest As Integer
        Dim Num(,), Den(,) As Integer

        Dim rs As OleDb.OleDbDataReader
        Dim SQL As String
        Dim i As Integer, k As Integer, NumSES1(,) As Integer, NumSES2(,) As Integer

        Dim S(5) As String

        ' Rows 1 to 5 hold the years of the trend range and columns 1 to 18 the bands, so the
        ' range can span at most five years; a longer span raises an index error that goes to
        ' errTest16bis.
        ReDim Num(5, 18)
        ReDim Den(5, 18)
        ReDim NumSES1(5, 18)
        ReDim NumSES2(5, 18)
      
        Dim AnnoRif As Integer
        Dim Fase As Integer
        Dim NTestSupAtt As Integer, StringaRes As String

        Dim NOsserv(,), NOsservMIO() As Integer
        Dim NOsservTOT As Integer
        Dim RRTot() As Single, RR As Single
        Dim SuperatiBench As Integer
        Dim PuntiPossOld As Integer
        Dim NTestOld As Integer
        Dim NTestSupOld As Integer

        ReDim NOsserv(5, 18)
        ReDim RRTot(18)
        ReDim NOsservMIO(18)
        On Error GoTo errTest16bis

        ' File number 8 is opened for append and closed both at the normal end and in the error
        ' handler.
        FileOpen(8, NomeFileOut, OpenMode.Append)
        PrintLine(8, "")
        PrintLine(8, "ANALISI DEL TASSO STD INDIRETTO PER ANNO:")


        numTest = 16

        ' Inizializzazione valori

        NTestSupAtt = 0
        SuperatiBench = 0
        ' Every total shown or printed for this test is the current counter minus these saved
        ' values.
        NTestOld = NTest
        NTestSupOld = NTestSup
        PuntiPossOld = PuntiPoss

        For AnnoRif = CInt(txtTrend1.Text) To CInt(txtTrend2.Text)
            For Fase = 1 To 18 ' Numero di FASCE = 18

                SQL = "SELECT sum(NUM) FROM tblPopolazione WHERE ANN='" & AnnoRif & "' " & _
                    "  AND  FAS=" & Fase & " AND SES='1' "

                Dim cmd As New OleDb.OleDbCommand(SQL, db)
                Dim xrec As Object
                xrec = cmd.ExecuteScalar()

                ' SUM over no rows returns DBNull, stored as zero; the year index is AnnoRif minus
                ' the first year plus one, so the third year of the range lands in row 3.
                If IsDBNull(xrec) Then
                    NumSES1(AnnoRif - CInt(txtTrend1.Text) + 1, Fase) = 0
                Else
                    NumSES1(AnnoRif - CInt(txtTrend1.Text) + 1, Fase) = CInt(xrec)
                End If


                SQL = "SELECT sum(NUM) FROM tblPopolazione WHERE ANN='" & AnnoRif & "' " & _
                    "  AND  FAS=" & Fase & " AND SES='2' "

                cmd = New OleDb.OleDbCommand(SQL, db)
                xrec = cmd.ExecuteScalar()

                If IsDBNull(xrec) Then
                    NumSES2(AnnoRif - CInt(txtTrend1.Text) + 1, Fase) = 0
                Else
                    NumSES2(AnnoRif - CInt(txtTrend1.Text) + 1, Fase) = CInt(xrec)
                End If
                ' Den holds both sexes together and is used when a check's denominator names
                ' neither sex.
                Den(AnnoRif - CInt(txtTrend1.Text) + 1, Fase) = NumSES1(AnnoRif - CInt(txtTrend1.Text) + 1, Fase) + NumSES2(AnnoRif - CInt(txtTrend1.Text) + 1, Fase)
            Next
        Next


        SQL = "SELECT NCheck,Descrizione,SQLNUM,SQLDEN,Punti FROM tblTest" & Format(numTest, "00") & _
            SistemaExtra & _
            " ORDER BY NCheck"

        ' The check list is read on dbCon, while population and case data come from db.
        Dim cmd1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQL, dbCon)
        rs = cmd1.ExecuteReader()

        SQL = "SELECT count(*) FROM tblTest" & Format(numTest, "00")

        Dim cmd2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQL, dbCon)
        pBar.Maximum = cmd2.ExecuteScalar
        pBar.Visible = True

        lbltsCommento.Text = chkObj(numTest).Text
        ' numTest 16 picks tblTest16 and the checkbox and text boxes of this test.


        Do While rs.Read

            NTest = NTest + 1
            PuntiPoss += rs.GetValue(4)
            pBar.Value = rs.GetValue(0)
            StringaRes = "" ' Stringa da stampare in output

            ' Num, RRTot and NOsservMIO are summed within one check, so they are zeroed for each
            ' new check row.
            For i = 1 To 18
                Num(1, i) = 0
                Num(2, i) = 0
                Num(3, i) = 0
                Num(4, i) = 0
                Num(5, i) = 0
                RRTot(i) = 0
                NOsservMIO(i) = 0
            Next
            For AnnoRif = CInt(txtTrend1.Text) To CInt(txtTrend2.Text)
                For Fase = 1 To 18 ' Numero di FASCE = 18
                    ' The check's SQLNUM text becomes an extra condition, so each count covers
                    ' only the cases it selects.
                    SQL = "SELECT count(IDC) FROM tblDati" & "" & _
                        " WHERE ANN='" & AnnoRif & "' " & _
                        "  AND (" & rs.GetValue(2) & ") AND FAS=" & Fase ' e aggiungo eventuali condizioni x dato corrente


                    Dim cmd As New OleDb.OleDbCommand(SQL, db)

                    NOsserv(AnnoRif - CInt(txtTrend1.Text) + 1, Fase) = cmd.ExecuteScalar

                    ' The SQLDEN text, compared without case, picks sex 1, sex 2, or the total of
                    ' both for any other text.
                    If UCase(rs.GetValue(3)) = UCase("ses='1'") Then
                        Num(AnnoRif - CInt(txtTrend1.Text) + 1, Fase) = NumSES1(AnnoRif - CInt(txtTrend1.Text) + 1, Fase)
                    ElseIf UCase(rs.GetValue(3)) = UCase("ses='2'") Then
                        Num(AnnoRif - CInt(txtTrend1.Text) + 1, Fase) = NumSES2(AnnoRif - CInt(txtTrend1.Text) + 1, Fase)
                    Else
                        Num(AnnoRif - CInt(txtTrend1.Text) + 1, Fase) = Den(AnnoRif - CInt(txtTrend1.Text) + 1, Fase)
                    End If

                    ' Before the division below, RRTot holds the check's cases per band summed
                    ' over all years, and NOsservMIO holds the matching population.
                    RRTot(Fase) = NOsserv(AnnoRif - CInt(txtTrend1.Text) + 1, Fase) + RRTot(Fase)
                    NOsservMIO(Fase) = NOsservMIO(Fase) + Num(AnnoRif - CInt(txtTrend1.Text) + 1, Fase)


                Next
            Next
            For Fase = 1 To 18
                ' This divides the pooled cases of a band by the pooled population of that band,
                ' giving a reference rate per band. A band with no population in any year is skipped:
                ' its expected count stays zero.
                If NOsservMIO(Fase) <> 0 Then RRTot(Fase) = RRTot(Fase) / NOsservMIO(Fase)
            Next


            ' Scrittura relazione

            Dim EsitoPos As Boolean, EsitoNeg As Boolean
            EsitoPos = True
            EsitoNeg = True

            ' Observed k sums the year's bands, and expected RR weights the year's band
            ' populations by the pooled rates: 40 people at 0.05 plus 60 at 0.1 give RR = 8, and k
            ' = 12 shows 1.5.
            For AnnoRif = 1 To CInt(txtTrend2.Text) - CInt(txtTrend1.Text) + 1
                k = 0
                RR = 0
                For Fase = 1 To 18
                    k = k + NOsserv(AnnoRif, Fase) ' St numeratore della popolazione ridotta
                    RR = RR + Num(AnnoRif, Fase) * RRTot(Fase)
                Next

                ' With no expected cases the year is marked n.d and leaves the outcome unchanged.
                If RR = 0 Then

                    S(AnnoRif) = "n.d"

                Else
                    ' The ratio is checked with 1.96, then with 2.58: passing the first leaves it
                    ' unmarked, passing only the second adds * and loses the full pass, and
                    ' failing both adds *** and fails the check.
                    If ControllaSIR(k, RR, 1.96) Then
                        S(AnnoRif) = Math.Round(k / RR, 1)

                    Else
                        If ControllaSIR(k, RR, 2.58) Then
                            S(AnnoRif) = Math.Round(k / RR, 1) & "*"
                            EsitoPos = False


                        Else
                            EsitoPos = False
                            EsitoNeg = False
                            S(AnnoRif) = Math.Round(k / RR, 1) & "***"
                        End If
                    End If
                End If
            Next

            StringaRes = ""
            For AnnoRif = 1 To CInt(txtTrend2.Text) - CInt(txtTrend1.Text) + 1
                If AnnoRif = 1 Then
                    StringaRes = S(AnnoRif)
                Else
                    StringaRes = StringaRes & ", " & S(AnnoRif)
                End If


            Next

            If FlagEsitoPos Then
                EsitoPos = True
            ElseIf FlagEsitoNeg Then
                EsitoNeg = True
            End If

            ' A full pass earns all of the check's points; a pass on 2.58 alone earns half,
            ' truncated, so 5 points give 2 and 1 point gives 0.
            If EsitoPos Then
                Punti += rs.GetValue(4)
                NTestSup = NTestSup + 1
                NTestSupAtt = NTestSupAtt + 1
                SuperatiBench = SuperatiBench + rs.GetValue(4)
                PrintLine(8, "   " & Format(rs.GetValue(0), "000") & ") " & rs.GetValue(1) & " (" & StringaRes & ")")

                If actChiaviL Then ScriviChiaviL(CLng(rs.GetValue(0)), Format(numTest, "00"), "C", CInt(rs.GetValue(4)), CInt(rs.GetValue(4)))

            ElseIf EsitoNeg Then
                Punti += Fix(rs.GetValue(4) / 2)
                NTestSup = NTestSup + 1
                NTestSupAtt = NTestSupAtt + 1
                SuperatiBench = SuperatiBench + Fix(rs.GetValue(4) / 2)
                PrintLine(8, " ! " & Format(rs.GetValue(0), "000") & ") " & rs.GetValue(1) & " (" & StringaRes & ")")

                If actChiaviL Then ScriviChiaviL(CLng(rs.GetValue(0)), Format(numTest, "00"), "C", +Fix(rs.GetValue(4) / 2), CInt(rs.GetValue(4)))
            Else

                ' The prefix marks the grade: three blanks for a full pass, " ! " for a half pass,
                ' and "!!!" for a failure.
                PrintLine(8, "!!!" & Format(rs.GetValue(0), "000") & ") " & rs.GetValue(1) & " (" & StringaRes & ")")

                If actChiaviL Then ScriviChiaviL(CLng(rs.GetValue(0)), Format(numTest, "00"), "C", 0, CInt(rs.GetValue(4)))

            End If

            Application.DoEvents()
        Loop

        'Scrittura dei risultati aggregati dei test

        txtObj(0, numTest).Text = NTestSup - NTestSupOld
        ' Failures are the checks added by this test minus those it passed, both taken as
        ' differences from the saved counters.
        txtObj(1, numTest).Text = NTest - NTestSup - (NTestOld - NTestSupOld)

        txtObj(0, numTest).BackColor = Drawing.Color.Honeydew
        txtObj(1, numTest).BackColor = Drawing.Color.LavenderBlush

        PrintLine(8, "")
        PrintLine(8, "Test superati: " & NTestSupAtt & "/" & NTest - NTestOld & " (benchmark: " & SuperatiBench & "/" & PuntiPoss - PuntiPossOld & ")")
        TestNome(numTest) = "Test " & numTest & ". Analisi dei S.I.R. per anno"
        ' TestGap is the number of points this test could have earned but did not.
        TestGap(numTest) = PuntiPoss - PuntiPossOld - SuperatiBench



        pBar.Value = pBar.Maximum
        lbltsCommento.Text = ""
        Application.DoEvents()

        ' checkAtt and checkAttT collect earned and possible points across tests.
        checkAtt = checkAtt + SuperatiBench

        checkAttT = checkAttT + PuntiPoss - PuntiPossOld


        FileClose(8)

        rs.Close()

        Test16bis = True
        Exit Function
errTest16bis:
        ' When ErrGest returns True the failing statement is retried; otherwise the file and
        ' reader are closed and False is returned.
        If ErrGest("errTest16bis") Then Resume
        FileClose(8)
        If Not rs Is Nothing Then rs.Close()
        Test16bis = False

    End Function

End Class
