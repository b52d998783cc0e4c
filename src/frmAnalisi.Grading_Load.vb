' Scores one family of data-quality checks on the records in a chosen year window, and prepares
' the analysis form. The load handler must run first: it zeroes the shared score counters, loads
' the Pesi weight table and the register list from cfgRegistri, and binds each test's checkbox and
' yes/no text boxes into chkObj and txtObj. Test18 then reads each check from tblTest18 and counts
' matching tblDati rows. It grades the count against optional percentage limits and against the
' expected counts in Numeratori and Denominatori using FisherTest. It adds points to the shared
' totals Punti, PuntiPoss, NTest, NTestSup, checkErr, checkAcc and checkAccT, and appends results
' to report channel 8. LimInf and LimSup give lower and upper bounds for a rate of cases over a
' total.
Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True once every check, the on-screen counts and the report summary are done, or
    ''' False when the error handler gives up. LessOrEqual lets an observed percentage below the
    ''' expected one pass, and GreatOrEqual one above it, under each tier's p-value conditions.
    ''' </summary>
    Public Function Test18(Optional ByRef LessOrEqual As Boolean = False, Optional ByRef GreatOrEqual As Boolean = False) As Boolean

        Dim SQL As OleDb.OleDbCommand
        Dim EntroLimiti As Boolean
        Dim mPerc As Single, mPvalueAtteso As Single
        Dim tsp As Integer
        Dim tspPos As Integer
        Dim mNTest As Integer
        Dim mNTestSup As Integer
        Dim mPuntiPoss As Integer
        Dim PNum As Integer
        Dim PDen As Integer
        Dim rsChk As OleDb.OleDbDataReader

        On Error GoTo errTest18

        ' The report is opened in Append mode, so earlier sections stay; channel 8 is closed on
        ' both the success and the error path.
        FileOpen(8, NomeFileOut, OpenMode.Append)

        PrintLine(8, "")
        PrintLine(8, "ANALISI DEL GRADING NON NOTO:")

        Dim iTest As Integer = 18

        tsp = 0
        tspPos = 0
        ' These snapshots let this test's own share be found by subtraction; for example, NTest
        ' going from 40 to 52 means 12 checks here.
        mNTest = NTest
        mNTestSup = NTestSup
        mPuntiPoss = PuntiPoss

        SistemaNumDen(Format(iTest, "00"), False, True)

        ' Each row is one check: SQLNUM and SQLDEN hold WHERE fragments, MinVal and MaxVal
        ' optional percentage limits, and Punti its weight. SistemaExtra is appended to the table
        ' name.
        SQL = New OleDb.OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,MinVal,MaxVal,Punti FROM tblTest" & Format(iTest, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)
        rsChk = SQL.ExecuteReader()

        SQL = New OleDb.OleDbCommand("SELECT count(*) FROM tblTest" & Format(iTest, "00"), dbCon)
        ' The bar's maximum is the row count, but inside the loop it is set to each NCheck, so
        ' NCheck must stay within 0 and that count.
        pBar.Maximum = CInt(SQL.ExecuteScalar())
        pBar.Visible = True


        lbltsCommento.Text = chkObj(iTest).Text

        Do While rsChk.Read()
            NTest = NTest + 1
            PuntiPoss = PuntiPoss + rsChk.GetValue(6)
            pBar.Value = CInt(rsChk.GetValue(0))
            ' The fragment is spliced into the SQL text, while the year bounds go in as positional
            ' ? parameters: lower bound first, then upper.
            SQL = New OleDb.OleDbCommand("SELECT count(IDC) FROM tblDati" & " WHERE ANN>=? " & " AND ANN<=? AND (" & rsChk.GetValue(2) & ")", db)
            SQL.Parameters.AddWithValue("@AnnoDa", txtAnno1.Text)
            SQL.Parameters.AddWithValue("@AnnoA", txtAnno2.Text)
            PNum = CInt(SQL.ExecuteScalar())
            ' EntroLimiti is reset to True for every check before the limits are tested.
            EntroLimiti = True

            SQL = New OleDb.OleDbCommand("SELECT count(IDC) FROM tblDati" & " WHERE ANN>=? " & " AND ANN<=? AND (" & rsChk.GetValue(3) & ")", db)
            SQL.Parameters.AddWithValue("@AnnoDa", txtAnno1.Text)
            SQL.Parameters.AddWithValue("@AnnoA", txtAnno2.Text)
            PDen = CInt(SQL.ExecuteScalar())

            ' A zero denominator gives -1, which prints as "n.d." and skips the limit tests.
            ' Example: 7 of 40 gives 17.5; with MinVal 20 the check is out of limits and checkErr
            ' rises by one.
            If PDen <> 0 Then
                mPerc = CSng(Math.Round((PNum / PDen) * 100, 1))
                If Not rsChk.IsDBNull(4) Then
                    If CSng(rsChk.GetValue(4)) > mPerc Then
                        EntroLimiti = False
                        checkErr = checkErr + 1
                    End If
                End If
                If Not rsChk.IsDBNull(5) Then
                    If CSng(rsChk.GetValue(5)) < mPerc Then
                        EntroLimiti = False
                        checkErr = checkErr + 1
                    End If
                End If
            Else
                'Denominatore = 0
                mPerc = -1
            End If

            ' FisherTest compares the expected successes and failures for this NCheck with the
            ' observed PNum and PDen - PNum.
            mPvalueAtteso = FisherTest(Numeratori(rsChk.GetValue(0)), Denominatori(rsChk.GetValue(0)) - Numeratori(rsChk.GetValue(0)), PNum, PDen - PNum, False, True)

            ' Tier one gives the full weight. It needs a result of at least 0.05, or a
            ' non-negative result with the observed percentage on the side the flags allow against
            ' the unrounded expected percentage. Out of limits wipes the weight: weight 4 earns 4
            ' inside and 0 outside.
            If (mPvalueAtteso >= 0.05) _
            Or (mPvalueAtteso >= 0 And mPerc < (Numeratori(rsChk.GetValue(0)) / Denominatori(rsChk.GetValue(0))) * 100 And LessOrEqual = True) _
            Or (mPvalueAtteso >= 0 And mPerc > (Numeratori(rsChk.GetValue(0)) / Denominatori(rsChk.GetValue(0))) * 100 And GreatOrEqual = True) Then
                Punti = Punti + rsChk.GetValue(6) - IIf(EntroLimiti, 0, rsChk.GetValue(6))
                NTestSup = NTestSup + 1
                tsp = tsp + 1
                tspPos = tspPos + rsChk.GetValue(6) - IIf(EntroLimiti, 0, rsChk.GetValue(6))
                ' A pass at this tier gives back one checkErr count added above.
                If EntroLimiti = False Then
                    checkErr = checkErr - 1
                End If
                ' The prefix "   " marks tier one, " ! " tier two and "!!!" tier three.
                PrintLine(8, "   " & Format(rsChk.GetValue(0), "000") & ") " & rsChk.GetValue(1) & " (" & IIf(mPerc <> -1, mPerc & "%", "n.d.") & " - " & Math.Round((Numeratori(rsChk.GetValue(0)) / Denominatori(rsChk.GetValue(0))) * 100, 1) & "%)" & " p-value: " & Math.Round(mPvalueAtteso, 3) & IIf(EntroLimiti, "", " *** VALORE FUORI LIMITI ***"))
                ' ScriviChiaviL receives the check number, test code "18", "A", the points awarded
                ' and the full weight.
                If actChiaviL Then
                    Call ScriviChiaviL(CLng(rsChk.GetValue(0)), Format(iTest, "00"), "A", rsChk.GetValue(6) - IIf(EntroLimiti, 0, rsChk.GetValue(6)), rsChk.GetValue(6))
                End If
            ElseIf (mPvalueAtteso >= 0.01) _
            Or (mPerc < Math.Round((Numeratori(rsChk.GetValue(0)) / Denominatori(rsChk.GetValue(0))) * 100, 1) And LessOrEqual = True) _
            Or (mPerc > Math.Round((Numeratori(rsChk.GetValue(0)) / Denominatori(rsChk.GetValue(0))) * 100, 1) And GreatOrEqual = True) Then
                ' Tier two uses the rounded expected percentage and needs no non-negative result.
                ' It gives half the weight, truncated, minus the full weight when out of limits:
                ' weight 5 gives 2 inside and 2-5=-3 outside.
                Punti = Punti + Fix(rsChk.GetValue(6) / 2) - IIf(EntroLimiti, 0, rsChk.GetValue(6))
                NTestSup = NTestSup + 1
                tsp = tsp + 1
                tspPos = tspPos + Fix(rsChk.GetValue(6) / 2) - IIf(EntroLimiti, 0, rsChk.GetValue(6))
                PrintLine(8, " ! " & Format(rsChk.GetValue(0), "000") & ") " & rsChk.GetValue(1) & " (" & IIf(mPerc <> -1, mPerc & "%", "n.d.") & " - " & Math.Round((Numeratori(rsChk.GetValue(0)) / Denominatori(rsChk.GetValue(0))) * 100, 1) & "%)" & " p-value: " & Math.Round(mPvalueAtteso, 3) & IIf(EntroLimiti, "", " *** VALORE FUORI LIMITI ***"))
                If actChiaviL Then
                    Call ScriviChiaviL(CLng(rsChk.GetValue(0)), Format(iTest, "00"), "A", Fix(rsChk.GetValue(6) / 2) - IIf(EntroLimiti, 0, rsChk.GetValue(6)), rsChk.GetValue(6))
                End If
            Else
                ' Not counted as passed: 0 inside the limits, minus the full weight outside, and
                ' checkErr keeps its increment.
                Punti = Punti - IIf(EntroLimiti, 0, rsChk.GetValue(6))
                tspPos = tspPos - IIf(EntroLimiti, 0, rsChk.GetValue(6))
                PrintLine(8, "!!!" & Format(rsChk.GetValue(0), "000") & ") " & rsChk.GetValue(1) & " (" & IIf(mPerc <> -1, mPerc & "%", "n.d.") & " - " & Math.Round((Numeratori(rsChk.GetValue(0)) / Denominatori(rsChk.GetValue(0))) * 100, 1) & "%)" & " p-value: " & Math.Round(mPvalueAtteso, 3) & IIf(EntroLimiti, "", " *** VALORE FUORI LIMITI ***"))
                If actChiaviL Then
                    Call ScriviChiaviL(CLng(rsChk.GetValue(0)), Format(iTest, "00"), "A", -IIf(EntroLimiti, 0, rsChk.GetValue(6)), rsChk.GetValue(6))
                End If
            End If

            ' Lets the form repaint the bar and label between checks.
            Application.DoEvents()
        Loop

        ' Counts for this test alone: failures are the new checks minus the new passes.
        txtObj(0, iTest).Text = CStr(NTestSup - mNTestSup)
        txtObj(1, iTest).Text = CStr(NTest - NTestSup - (mNTest - mNTestSup))
        txtObj(0, iTest).BackColor = Color.Honeydew
        txtObj(1, iTest).BackColor = Color.LavenderBlush

        PrintLine(8, "")
        ' tsp counts tier-one and tier-two passes; tspPos is net points and can be negative.
        PrintLine(8, "Test superati: " & tsp & "/" & NTest - mNTest & " (benchmark: " & tspPos & "/" & PuntiPoss - mPuntiPoss & ")")


        TestNome(iTest) = "Test " & CStr(iTest) & ". Percentuale grading non noto"
        ' Points missed: 20 possible and 13 earned give 7.
        TestGap(iTest) = (PuntiPoss - mPuntiPoss) - tspPos

        pBar.Value = pBar.Maximum
        lbltsCommento.Text = ""

        Application.DoEvents()


        ' These accumulate net and possible points across tests.
        checkAcc += tspPos
        checkAccT += (PuntiPoss - mPuntiPoss)

        'Chiudo file report
        FileClose(8)

        rsChk.Close()

        Test18 = True

        Exit Function

errTest18:
        If ErrGest("errTest18") Then
            ' Resume re-runs the failing statement, so this repeats as long as ErrGest returns
            ' True.
            Resume
        End If
        FileClose(8)
        If Not rsChk Is Nothing Then rsChk.Close()
        Test18 = False
    End Function

    Private Sub frmAnalisi_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim dbCmd As OleDb.OleDbCommand
        Dim dbReader As OleDb.OleDbDataReader
        Dim iTest As Long
        Dim i As Long

        On Error GoTo errfrmAnalisi_Load

        FrameRis.Visible = False

        ' Two years before the current year, or three if the month is before October: month 9 of
        ' year Y gives Y-3, month 10 gives Y-2.
        actFoll = CStr((Year(Today) - 2) - IIf(Month(Today) < 10, 1, 0))

        Punti = 0
        PuntiPoss = 0
        NTest = 0
        NTestSup = 0
        checkAcc = 0
        checkAtt = 0
        checkAccT = 0
        checkAttT = 0
        checkErr = 0
        checkErrG = 0
        checkErrDco = 0
        ' Runs before actPeso, AnnoMin, AnnoMax and actRT are read below.
        LeggiSettaggiINI()
        cmbZona.Text = "Italia"
        ' Values 1 to 3 name the zones held in Pesi rows 1 to 3; any other value keeps Italia.
        Select Case actPeso
            Case 1
                cmbZona.Text = "Nord"
            Case 2
                cmbZona.Text = "Centro"
            Case 3
                cmbZona.Text = "Sud"
            Case Else
        End Select
        ' finestre 10 anni
        txtAnno1.Text = AnnoMin
        txtAnno2.Text = AnnoMax

        'Intervallo anni picco
        txtTrend1.Text = AnnoMin
        txtTrend2.Text = AnnoMax

        btsVisualizzaReport.Enabled = False

        ' Rows 1 to 10 are zeroed for indexes 1 to 100, so an IDRT absent from cfgRegistri reads 0
        ' there.
        For i = 1 To 100
            For iTest = 1 To 10
                Pesi(iTest, i) = 0
            Next
        Next

        ' Each row fills column IDRT of Pesi: row 0 Italia, 1 Nord, 2 Centro, 3 Sud, 4 Auto, 5
        ' Ves, 6 Enc, 7 Mie, 8 Cut.
        dbCmd = New OleDb.OleDbCommand("SELECT IDRT,Italia,Nord,Centro,Sud,Auto,Ves,Enc,Mie,Cut FROM cfgRegistri", dbCon)
        dbReader = dbCmd.ExecuteReader()

        Do While dbReader.Read()
            Pesi(0, CLng(dbReader.GetValue(0))) = dbReader.GetValue(1)
            Pesi(1, CInt(dbReader.GetValue(0))) = dbReader.GetValue(2)
            Pesi(2, CInt(dbReader.GetValue(0))) = dbReader.GetValue(3)
            Pesi(3, CInt(dbReader.GetValue(0))) = dbReader.GetValue(4)
            Pesi(4, CInt(dbReader.GetValue(0))) = dbReader.GetValue(5)
            Pesi(5, CInt(dbReader.GetValue(0))) = dbReader.GetValue(6)
            Pesi(6, CInt(dbReader.GetValue(0))) = dbReader.GetValue(7)
            Pesi(7, CInt(dbReader.GetValue(0))) = dbReader.GetValue(8)
            Pesi(8, CInt(dbReader.GetValue(0))) = dbReader.GetValue(9)
        Loop

        dbReader.Close()

        cmbRT.Items.Clear()
        ' "(nessuno)" is always the first entry; the register names follow in upper case.
        cmbRT.Items.Add("(nessuno)")

        dbCmd = New OleDb.OleDbCommand("SELECT Descr FROM cfgRegistri WHERE Descr is not null ORDER BY Descr", dbCon)
        dbReader = dbCmd.ExecuteReader()

        If dbReader.HasRows Then
            Do While dbReader.Read()
                cmbRT.Items.Add(UCase$(dbReader.GetString(0)))
            Loop
        End If

        dbReader.Close()

        cmbRT.Text = "(nessuno)"
        ' A saved actRT shows its Descr as stored, not upper-cased like the list entries.
        If actRT <> "" Then
            dbCmd = New OleDb.OleDbCommand("SELECT Descr FROM cfgRegistri WHERE IDRT=? ", dbCon)
            dbCmd.Parameters.AddWithValue("@IDRT", actRT)
            dbReader = dbCmd.ExecuteReader()
            If dbReader.Read Then
                cmbRT.Text = CStr(dbReader.GetValue(0))
            End If
        End If
        dbReader.Close()


        ' Test routines reach each test's controls by number through these arrays: txtObj(0, n)
        ' shows passes and txtObj(1, n) failures.
        For iTest = 1 To 19
            Select Case iTest
                Case 1
                    chkObj(iTest) = _chkTest_1
                    txtObj(0, iTest) = _txtSi_1
                    txtObj(1, iTest) = _txtNO_1
                Case 2
                    chkObj(iTest) = _chkTest_2
                    txtObj(0, iTest) = _txtSi_2
                    txtObj(1, iTest) = _txtNO_2
                Case 3
                    chkObj(iTest) = _chkTest_3
                    txtObj(0, iTest) = _txtSi_3
                    txtObj(1, iTest) = _txtNO_3
                Case 4
                    chkObj(iTest) = _chkTest_4
                    txtObj(0, iTest) = _txtSi_4
                    txtObj(1, iTest) = _txtNO_4
                Case 5
                    chkObj(iTest) = _chkTest_5
                    txtObj(0, iTest) = _txtSi_5
                    txtObj(1, iTest) = _txtNO_5
                Case 6
                    chkObj(iTest) = _chkTest_6
                    txtObj(0, iTest) = _txtSi_6
                    txtObj(1, iTest) = _txtNO_6
                Case 7
                    chkObj(iTest) = _chkTest_7
                    txtObj(0, iTest) = _txtSi_7
                    txtObj(1, iTest) = _txtNO_7
                Case 8
                    chkObj(iTest) = _chkTest_8
                    txtObj(0, iTest) = _txtSi_8
                    txtObj(1, iTest) = _txtNO_8
                Case 9
                    chkObj(iTest) = _chkTest_9
                    txtObj(0, iTest) = _txtSi_9
                    txtObj(1, iTest) = _txtNO_9
                Case 10
                    chkObj(iTest) = _chkTest_10
                    txtObj(0, iTest) = _txtSi_10
                    txtObj(1, iTest) = _txtNO_10
                Case 11
                    chkObj(iTest) = _chkTest_11
                    txtObj(0, iTest) = _txtSi_11
                    txtObj(1, iTest) = _txtNO_11
                Case 12
                    chkObj(iTest) = _chkTest_12
                    txtObj(0, iTest) = _txtSi_12
                    txtObj(1, iTest) = _txtNO_12
                Case 13
                    chkObj(iTest) = _chkTest_13
                    txtObj(0, iTest) = _txtSi_13
                    txtObj(1, iTest) = _txtNO_13
                Case 14
                    chkObj(iTest) = _chkTest_14
                    txtObj(0, iTest) = _txtSi_14
                    txtObj(1, iTest) = _txtNO_14
                Case 15
                    chkObj(iTest) = _chkTest_15
                    txtObj(0, iTest) = _txtSi_15
                    txtObj(1, iTest) = _txtNO_15
                Case 16
                    chkObj(iTest) = _chkTest_16
                    txtObj(0, iTest) = _txtSi_16
                    txtObj(1, iTest) = _txtNO_16
                Case 17
                    chkObj(iTest) = _chkTest_17
                    txtObj(0, iTest) = _txtSi_17
                    txtObj(1, iTest) = _txtNO_17
                Case 18
                    chkObj(iTest) = _chkTest_18
                    txtObj(0, iTest) = _txtSi_18
                    txtObj(1, iTest) = _txtNo_18
                Case 19
                    chkObj(iTest) = _chkTest_19
                    txtObj(0, iTest) = _txtSi_19
                    txtObj(1, iTest) = _txtNo_19
            End Select
        Next iTest

        Exit Sub

errfrmAnalisi_Load:
        ' When ErrGest returns False the Sub simply ends, and the remaining setup steps are
        ' skipped.
        If ErrGest("errfrmAnalisi_Load") Then
            Resume
        End If

    End Sub

    ''' <summary>
    ''' Gives the lower 95% bound for Casi events out of Totale, using the cube-root approximation
    ''' for a Poisson count (1.96 is the two-sided normal quantile), times Moltiplicatore. Example:
    ''' 9 of 1000 per 100 gives about 0.41.
    ''' </summary>
    Public Function LimInf(ByRef Casi As Integer, ByRef Totale As Integer, ByRef Moltiplicatore As Integer) As Single
        If Casi = 0 Then
            LimInf = 0
        Else
            LimInf = (((1 - (1 / (9 * Casi))) - (1.96 / (3 * Math.Sqrt(Casi)))) ^ 3) * (Casi / Totale)
        End If

        LimInf = LimInf * Moltiplicatore
    End Function

    ''' <summary>
    ''' Gives the upper bound, built on Casi + 1: 9 of 1000 per 100 gives about 1.71, so the rate
    ''' 0.9 lies between 0.41 and 1.71.
    ''' </summary>
    Public Function LimSup(ByRef Casi As Integer, ByRef Totale As Integer, ByRef Moltiplicatore As Integer) As Single
        If Casi = 0 Then
            ' With zero cases a fixed constant over Totale replaces the formula, which would
            ' divide by zero.
            LimSup = 5.57 * (0.5 / Totale)
        Else : LimSup = ((Casi + 1) / Casi) * ((1 - (1 / (9 * (Casi + 1))) + (1.96 / (3 * Math.Sqrt(Casi + 1)))) ^ 3) * (Casi / Totale)
        End If
        LimSup = LimSup * Moltiplicatore
        ' Caps the bound at Moltiplicatore, a rate of one on that scale.
        If LimSup > Moltiplicatore Then LimSup = Moltiplicatore
    End Function

End Class
