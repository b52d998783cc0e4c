' Grades the microscopic-verification checks of test 4. Each check row from tblTest04 supplies SQL
' fragments whose matching row counts in tblDati, over the form's year range, give an observed
' percentage. That percentage is compared with optional fixed limits and, by a Fisher test, with
' benchmark counts in Numeratori and Denominatori indexed by the check's NCheck. Each check then
' earns full, half or no credit. Lines are appended to the report file on channel 8, and the
' form-wide tallies and totals are updated.
Imports System.Data.OleDb
Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True after every check and the summary are written, and False when ErrGest declines
    ''' a retry. LessOrEqual or GreatOrEqual lowers the p-value thresholds when the observed rate
    ''' lies below or above the benchmark rate, respectively.
    ''' </summary>
    Function Test04(Optional ByRef LessOrEqual As Boolean = False, Optional ByRef GreatOrEqual As Boolean = False) As Boolean
        ' Errors jump to ErrTest04, which may retry the failing statement or close channel 8 and
        ' the reader.
        On Error GoTo ErrTest04
        ' Append mode keeps the report lines written by the other tests on file number 8.
        FileOpen(8, NomeFileOut, OpenMode.Append)
        PrintLine(8, "")
        PrintLine(8, "ANALISI DELLA PERCENTUALE VERIFICHE MICROSCOPICHE:")
        Dim FisTest As Single, ChecksTest As OleDbCommand
        Dim numTest As Integer, TestSuperati, BenchSuperati, TestPuntiAcc, TestPuntiAtt As Integer
        Dim riga As OleDb.OleDbDataReader, AllRight As Boolean
        Dim Pross As Single, Num, Den, NTestOld, NTestSupOld, PuntiPossOld As Integer
        ' The value 4 selects the table suffix "04" and the slot used in chkObj, txtObj, TestNome
        ' and TestGap.
        numTest = 4
        TestSuperati = 0
        BenchSuperati = 0
        TestPuntiAcc = 0
        TestPuntiAtt = 0
        ' These form-wide counters keep growing across tests, so snapshots are taken here to
        ' report only this test's share afterwards.
        NTestOld = NTest
        NTestSupOld = NTestSup
        PuntiPossOld = PuntiPoss

        'crea query benchmark
        SistemaNumDen(Format(numTest, "00"), True, False)
        'Carica query

        ChecksTest = New OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,MinVal,MaxVal,Punti FROM tblTest" & Format(numTest, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)
        ' Columns are read by position: 0 NCheck, 1 Descrizione, 2 SQLNUM, 3 SQLDEN, 4 MinVal, 5
        ' MaxVal, 6 Punti.
        riga = ChecksTest.ExecuteReader()

        ChecksTest = New OleDbCommand("SELECT count(*) FROM tblTest" & Format(numTest, "00"), dbCon)
        pBar.Maximum = ChecksTest.ExecuteScalar()
        pBar.Visible = True
        lbltsCommento.Text = chkObj(numTest).Text

        'leggi righe
        Do While riga.Read
            NTest = NTest + 1
            PuntiPoss = PuntiPoss + riga.GetValue(6)
            ' The progress bar shows NCheck rather than a row counter, so an NCheck above the row
            ' count raises an error that goes to the handler.
            pBar.Value = riga.GetValue(0)
            ' The stored SQLNUM fragment is pasted into the query as text, while the two year
            ' bounds are bound positionally in the order they are added.
            ChecksTest = New OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? " & _
                                            " AND ANN<=? AND (" & riga.GetValue(2) & ")", db)
            ChecksTest.Parameters.AddWithValue("?", txtAnno1.Text)
            ChecksTest.Parameters.AddWithValue("?", txtAnno2.Text)
            Num = ChecksTest.ExecuteScalar()
            AllRight = True
            ChecksTest = New OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? " & _
                                            " AND ANN<=? AND (" & riga.GetValue(3) & ")", db)
            ChecksTest.Parameters.AddWithValue("?", txtAnno1.Text)
            ChecksTest.Parameters.AddWithValue("?", txtAnno2.Text)
            Den = ChecksTest.ExecuteScalar()
            AllRight = True
            ' With no denominator cases, Pross becomes -1, which the report prints as "n.d." and
            ' which skips the limit checks.
            If Den <> 0 Then
                ' For example, Num 12 and Den 80 give 15.0.
                Pross = Math.Round(Num / Den * 100, 1)
                If Not IsDBNull(riga.GetValue(4)) Then
                    ' A value below MinVal or above MaxVal flags the check and adds one to
                    ' checkErr for each limit crossed.
                    If riga.GetValue(4) > Pross Then
                        AllRight = False
                        checkErr = checkErr + 1
                    End If
                End If
                If Not IsDBNull(riga.GetValue(5)) Then
                    If riga.GetValue(5) < Pross Then
                        AllRight = False
                        checkErr = checkErr + 1
                    End If
                End If
            Else
                Pross = -1
            End If

            ' The 2x2 test compares benchmark successes and failures with the observed Num and Den
            ' - Num.
            FisTest = FisherTest(Numeratori(riga.GetValue(0)), Denominatori(riga.GetValue(0)) - Numeratori(riga.GetValue(0)), _
                                 Num, Den - Num, True, True)

            ' First tier gives full points: p >= 0.05, or p >= 0.01 when the deviation is in a
            ' tolerated direction.
            If (FisTest >= 0.05 Or (FisTest >= 0.01 And Pross < Numeratori(riga.GetValue(0)) / Denominatori(riga.GetValue(0)) * 100 And LessOrEqual) Or _
                (FisTest >= 0.01 And Pross > Numeratori(riga.GetValue(0)) / Denominatori(riga.GetValue(0)) * 100 And GreatOrEqual) = True) Then
                Punti = Punti + riga.GetValue(6)
                NTestSup = NTestSup + 1
                TestSuperati = TestSuperati + 1
                BenchSuperati = BenchSuperati + riga.GetValue(6)
                TestPuntiAcc = TestPuntiAcc + riga.GetValue(6)
                TestPuntiAtt = TestPuntiAtt + riga.GetValue(6)
                If AllRight = False Then
                    ' A passing check takes back one checkErr increment, so its out-of-limit flag
                    ' is only partly counted.
                    checkErr = checkErr - 1
                End If
                ' The three-character prefix marks the tier ("   ", " ! ", "!!!"). The benchmark
                ' rate is printed beside the observed one, and NCheck is padded to three digits.
                PrintLine(8, "   " & Format(riga.GetValue(0), "000") & ") " & riga.GetValue(1) & " (" & _
                          IIf(Pross <> -1, CStr(Pross) & "%", "n.d.") & " - " & _
                          Math.Round(Numeratori(riga.GetValue(0)) / Denominatori(riga.GetValue(0)) * 100, 1) & "%) p-value: " & Math.Round(FisTest, 3))
                ' In every branch the "A" value matches the increment to TestPuntiAcc and the "C"
                ' value matches the increment to TestPuntiAtt.
                If actChiaviL = True Then
                    ScriviChiaviL(riga.GetValue(0), Format(numTest, "00"), "A", riga.GetValue(6), riga.GetValue(6))
                    ScriviChiaviL(riga.GetValue(0), Format(numTest, "00"), "C", riga.GetValue(6), riga.GetValue(6))
                End If
            ElseIf (FisTest >= 0.01 Or (FisTest > 0.0005 And Pross < Numeratori(riga.GetValue(0)) / Denominatori(riga.GetValue(0)) * 100 And LessOrEqual) Or _
                    (FisTest > 0.0005 And Pross > Numeratori(riga.GetValue(0)) / Denominatori(riga.GetValue(0)) * 100 And GreatOrEqual) = True) Then
                ' Second tier gives half points, truncated by Fix, less the full points if out of
                ' limits. For example, Punti 3 gives +1, or 1 - 3 = -2 when out of limits.
                Punti = Punti + Fix(riga.GetValue(6) / 2) - IIf(AllRight = True, 0, riga.GetValue(6))
                NTestSup = NTestSup + 1
                TestSuperati = TestSuperati + 1
                BenchSuperati = BenchSuperati + Fix(riga.GetValue(6) / 2) - IIf(AllRight = True, 0, riga.GetValue(6))
                'trattenuto
                If (FisTest > 0.0005 And Pross < Numeratori(riga.GetValue(0)) / Denominatori(riga.GetValue(0)) * 100 And LessOrEqual) Or _
                    (FisTest > 0.0005 And Pross > Numeratori(riga.GetValue(0)) / Denominatori(riga.GetValue(0)) * 100 And GreatOrEqual) = True Then
                    ' A deviation in the allowed direction keeps full points in TestPuntiAcc.
                    TestPuntiAcc = TestPuntiAcc + riga.GetValue(6)
                    ' The attempted tally deducts twice the points when out of limits: with Punti
                    ' 3 that is 1 - 6 = -5.
                    TestPuntiAtt = TestPuntiAtt + Fix(riga.GetValue(6) / 2) - IIf(AllRight = True, 0, 2 * riga.GetValue(6))
                    If actChiaviL = True Then
                        ScriviChiaviL(riga.GetValue(0), Format(numTest, "00"), "A", riga.GetValue(6), riga.GetValue(6))
                        ScriviChiaviL(riga.GetValue(0), Format(numTest, "00"), "C", Fix(riga.GetValue(6) / 2) - IIf(AllRight = True, 0, 2 * riga.GetValue(6)), riga.GetValue(6))
                    End If
                Else
                    ' When the deviation is not tolerated, both tallies take the same reduced
                    ' value.
                    TestPuntiAcc = TestPuntiAcc + Fix(riga.GetValue(6) / 2) - IIf(AllRight = True, 0, 2 * riga.GetValue(6))
                    TestPuntiAtt = TestPuntiAtt + Fix(riga.GetValue(6) / 2) - IIf(AllRight = True, 0, 2 * riga.GetValue(6))
                    If actChiaviL = True Then
                        ScriviChiaviL(riga.GetValue(0), Format(numTest, "00"), "A", Fix(riga.GetValue(6) / 2) - IIf(AllRight = True, 0, 2 * riga.GetValue(6)), riga.GetValue(6))
                        ScriviChiaviL(riga.GetValue(0), Format(numTest, "00"), "C", Fix(riga.GetValue(6) / 2) - IIf(AllRight = True, 0, 2 * riga.GetValue(6)), riga.GetValue(6))
                    End If
                End If
                PrintLine(8, " ! " & Format(riga.GetValue(0), "000") & ") " & riga.GetValue(1) & " (" & _
                             IIf(Pross <> -1, CStr(Pross) & "%", "n.d.") & " - " & _
                             Math.Round(Numeratori(riga.GetValue(0)) / Denominatori(riga.GetValue(0)) * 100, 1) & "%) p-value: " & Math.Round(FisTest, 3) & _
                             IIf(AllRight = True, "", " *** VALORE FUORI LIMITI *** "))
            Else
                ' Third tier earns nothing, and deducts the check's points only when the value was
                ' out of limits.
                Punti = Punti - IIf(AllRight = True, 0, riga.GetValue(6))
                BenchSuperati = BenchSuperati - IIf(AllRight = True, 0, riga.GetValue(6))
                If (Pross < Numeratori(riga.GetValue(0)) / Denominatori(riga.GetValue(0)) * 100 And LessOrEqual) Or _
                    (Pross > Numeratori(riga.GetValue(0)) / Denominatori(riga.GetValue(0)) * 100 And GreatOrEqual) = True Then
                    TestPuntiAcc = TestPuntiAcc + riga.GetValue(6)
                    ' The penalty triples here, so with Punti 3 an out-of-limits check costs 9.
                    TestPuntiAtt = TestPuntiAtt - IIf(AllRight = True, 0, 3 * riga.GetValue(6))
                    If actChiaviL = True Then
                        ScriviChiaviL(riga.GetValue(0), Format(numTest, "00"), "A", riga.GetValue(6), riga.GetValue(6))
                        ScriviChiaviL(riga.GetValue(0), Format(numTest, "00"), "C", -IIf(AllRight = True, 0, 3 * riga.GetValue(6)), riga.GetValue(6))
                    End If
                Else
                    TestPuntiAcc = TestPuntiAcc - IIf(AllRight = True, 0, 3 * riga.GetValue(6))
                    TestPuntiAtt = TestPuntiAtt - IIf(AllRight = True, 0, 3 * riga.GetValue(6))
                    If actChiaviL = True Then
                        ScriviChiaviL(riga.GetValue(0), Format(numTest, "00"), "A", -IIf(AllRight = True, 0, 3 * riga.GetValue(6)), riga.GetValue(6))
                        ScriviChiaviL(riga.GetValue(0), Format(numTest, "00"), "C", -IIf(AllRight = True, 0, 3 * riga.GetValue(6)), riga.GetValue(6))
                    End If
                End If
                PrintLine(8, "!!!" & Format(riga.GetValue(0), "000") & ") " & riga.GetValue(1) & " (" & _
                          IIf(Pross <> -1, CStr(Pross) & "%", "n.d.") & " - " & _
                          Math.Round(Numeratori(riga.GetValue(0)) / Denominatori(riga.GetValue(0)) * 100, 1) & "%) p-value: " & Math.Round(FisTest, 3) & _
                          IIf(AllRight = True, "", " *** VALORE FUORI LIMITI ***"))
            End If
            ' DoEvents keeps the progress bar and form responsive during the per-check queries.
            Application.DoEvents()
        Loop
        ' Passed and failed counts are deltas from the snapshots. For example, with NTest 10 to 15
        ' and NTestSup 7 to 11, the code shows 4 passed and (15 - 11) - (10 - 7) = 1 failed.
        txtObj(0, numTest).Text = CStr(NTestSup - NTestSupOld)
        txtObj(1, numTest).Text = CStr(NTest - NTestSup - (NTestOld - NTestSupOld))
        txtObj(0, numTest).BackColor = Color.Honeydew
        txtObj(1, numTest).BackColor = Color.LavenderBlush

        PrintLine(8, "")
        PrintLine(8, "Test superati: " & CStr(TestSuperati) & "/" & CStr(NTest - NTestOld) & _
                  " (benchmark: " & CStr(BenchSuperati) & "/" & CStr(PuntiPoss - PuntiPossOld) & ")")
        TestNome(numTest) = "Test " & CStr(numTest) & ". Casi con verifica microscopica"
        ' TestGap holds the points this test could have earned but did not, using the benchmark
        ' tally.
        TestGap(numTest) = PuntiPoss - PuntiPossOld - BenchSuperati
        pBar.Value = pBar.Maximum
        lbltsCommento.Text = String.Empty
        Application.DoEvents()
        ' Both check totals receive this test's possible points, so each running sum can be
        ' compared with its total.
        checkAtt = checkAtt + TestPuntiAtt
        checkAttT = checkAttT + PuntiPoss - PuntiPossOld
        checkAcc = checkAcc + TestPuntiAcc
        checkAccT = checkAccT + PuntiPoss - PuntiPossOld

        ' Channel 8 is released before the function returns, so later tests can reopen it.
        FileClose(8)
        riga.Close()
        Test04 = True
        Exit Function
ErrTest04:
        ' When ErrGest returns True, Resume reruns the statement that failed.
        If ErrGest("ErrTest04") Then
            Resume
        End If
        FileClose(8)
        ' The reader is Nothing if the error happened before ExecuteReader, so it is closed only
        ' when it exists.
        If Not riga Is Nothing Then riga.Close()
        Test04 = False
    End Function

End Class
