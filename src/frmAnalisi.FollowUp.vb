' Scores follow-up quality as test 19. Test19 reads each check row of the test table and counts
' matching tblDati records in the chosen year range, once for the check's numerator SQL and once
' for its denominator SQL. It turns the ratio into a percentage and compares it with the row's
' optional minimum and maximum. It then places the check in one of three bands that award full,
' half or no points, and writes one line per check to the report file on channel 8. Form-wide
' counters are snapshot at the start, so this test's own share can be shown in the txtObj boxes
' and the summary line.
Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form

#Region " Test 19 "

    Public Function Test19(Optional ByRef LessOrEqual As Boolean = False, Optional ByRef GreatOrEqual As Boolean = False) As Boolean
        Dim Rec As OleDb.OleDbDataReader
        Dim Cmd As OleDb.OleDbCommand
        Dim numTest As Integer
        Dim Esito As Boolean                    'Indica esito test
        Dim varEsitoPerc As Single
        Dim Numeratore, Denominatore As Integer
        Dim ContaTestE, ContaTestTotE, ContaPuntiTestE As Integer
        Dim ContaTestS, ContaTestTotS, ContaPuntiTestS As Integer

        On Error GoTo errTest19

        FileOpen(8, NomeFileOut, OpenMode.Append)

        PrintLine(8, "")
        PrintLine(8, "ANALISI DELLA QUALITA' DEL FOLLOW-UP:")

        numTest = 19
        ContaPuntiTestE = 0 : ContaTestE = 0
        ' These snapshots of the form-wide totals are taken before the loop, and later lines
        ' subtract them so that only this test's checks and points are reported.
        ContaTestTotS = NTest : ContaTestTotE = NTestSup : ContaPuntiTestS = PuntiPoss

        ' Columns are read by position: 0 check number, 1 description, 2 numerator condition, 3
        ' denominator condition, 4 minimum, 5 maximum, 6 points. The condition texts are spliced
        ' into later SQL unchanged.
        Cmd = New OleDb.OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,MinVal,MaxVal,Punti FROM tblTest" & Format(numTest, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)
        Rec = Cmd.ExecuteReader
        Cmd = New OleDb.OleDbCommand("SELECT count(*) FROM tblTest" & Format(numTest, "00"), dbCon)
        pBar.Maximum = Cmd.ExecuteScalar

        pBar.Visible = True
        lbltsCommento.Text = chkObj(numTest).Text

        Do While Rec.Read

            NTest += 1 : PuntiPoss += Rec.GetValue(6)
            pBar.Value = Rec.GetValue(0)
            ' Only check number 2 also restricts FOL to actFoll. The year bounds are passed as
            ' parameters from the two text boxes.
            Cmd = New OleDb.OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? " & _
                    " AND ANN<=? AND (" & Rec.GetValue(2) & ") " & IIf(Rec.GetValue(0) = 2, "AND FOL<='" & actFoll & "'" & "", ""), db)
            Cmd.Parameters.AddWithValue("ANN1", txtAnno1.Text)
            Cmd.Parameters.AddWithValue("ANN2", txtAnno2.Text)
            Numeratore = Cmd.ExecuteScalar

            Esito = True
            Cmd = New OleDb.OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? " & _
                    " AND ANN<=? AND (" & Rec.GetValue(3) & ") ", db)
            Cmd.Parameters.AddWithValue("ANN1", txtAnno1.Text)
            Cmd.Parameters.AddWithValue("ANN2", txtAnno2.Text)
            Denominatore = Cmd.ExecuteScalar

            If Denominatore <> 0 Then
                ' For example, 3 of 120 gives 2.5. A value below MinVal or above MaxVal marks the
                ' check out of limits.
                varEsitoPerc = Math.Round((Numeratore / Denominatore) * 100, 2)
                If Not Rec.IsDBNull(4) Then
                    If CSng(Rec.GetValue(4)) > varEsitoPerc Then
                        Esito = False
                        checkErr += 1
                    End If
                End If
                If Not Rec.IsDBNull(5) Then
                    If CSng(Rec.GetValue(5)) < varEsitoPerc Then
                        Esito = False
                        checkErr += 1
                    End If
                End If
            Else
                ' -1 means there were no denominator records. It falls into the first band and
                ' prints as n.d.
                varEsitoPerc = -1
            End If

            ' Below 3% the check passes with full points, and any checkErr added above is taken
            ' back, although the out-of-limits warning is still printed.
            If varEsitoPerc < 3 Then

                Punti += Rec.GetValue(6)
                NTestSup += 1 : ContaTestE += 1 : ContaPuntiTestE += Rec.GetValue(6)
                If Esito = False Then : checkErr -= 1 : End If
                PrintLine(8, "   " & Format(Rec.GetValue(0), "000") & ") " & Rec.GetValue(1) & " (" & IIf(varEsitoPerc <> -1, varEsitoPerc & "%", "n.d.") & ") " & IIf(Esito, "", " *** VALORE FUORI LIMITI ***"))
                If actChiaviL = True Then ScriviChiaviL(Rec.GetValue(0), Format(numTest, "00"), "A", Rec.GetValue(6), Rec.GetValue(6))

            ElseIf varEsitoPerc < 5 Then

                ' Between 3% and 5% the check passes with half its points, truncated. If it is out
                ' of limits, the full points are also subtracted, so 7 points give 3, or 3 - 7 =
                ' -4.
                Punti = Punti + Fix(Rec.GetValue(6) / 2) - IIf(Esito, 0, Rec.GetValue(6))
                NTestSup += 1 : ContaTestE += 1 : ContaPuntiTestE = ContaPuntiTestE + Fix(Rec.GetValue(6) / 2) - IIf(Esito, 0, Rec.GetValue(6))
                PrintLine(8, " ! " & Format(Rec.GetValue(0), "000") & ") " & Rec.GetValue(1) & " (" & IIf(varEsitoPerc <> -1, varEsitoPerc & "%", "n.d.") & ") " & IIf(Esito, "", " *** VALORE FUORI LIMITI ***"))
                If actChiaviL = True Then ScriviChiaviL(Rec.GetValue(0), Format(numTest, "00"), "A", Fix(Rec.GetValue(6) / 2) - IIf(Esito, 0, Rec.GetValue(6)), Rec.GetValue(6))

            Else

                ' From 5% up the check fails. It earns nothing and loses its points if out of
                ' limits.
                Punti -= IIf(Esito, 0, Rec.GetValue(6))
                ContaPuntiTestE -= IIf(Esito, 0, Rec.GetValue(6))
                PrintLine(8, "!!!" & Format(Rec.GetValue(0), "000") & ") " & Rec.GetValue(1) & " (" & IIf(varEsitoPerc <> -1, varEsitoPerc & "%", "n.d.") & ") " & IIf(Esito, "", " *** VALORE FUORI LIMITI ***"))
                If actChiaviL = True Then ScriviChiaviL(Rec.GetValue(0), Format(numTest, "00"), "A", -IIf(Esito, 0, Rec.GetValue(6)), Rec.GetValue(6))

            End If

            Application.DoEvents()

        Loop

        ' The growth of NTestSup and NTest since the snapshot gives this test's passed and failed
        ' check counts.
        txtObj(0, numTest).Text = NTestSup - ContaTestTotE
        txtObj(1, numTest).Text = (NTest - NTestSup) - (ContaTestTotS - ContaTestTotE)
        txtObj(0, numTest).BackColor = Color.Honeydew
        txtObj(1, numTest).BackColor = Color.LavenderBlush

        PrintLine(8, "")
        PrintLine(8, "Test superati: " & ContaTestE & "/" & NTest - ContaTestTotS & " (benchmark: " & ContaPuntiTestE & "/" & PuntiPoss - ContaPuntiTestS & ")")

        pBar.Value = pBar.Maximum
        lbltsCommento.Text = ""
        Application.DoEvents()
        TestNome(numTest) = "Test " & numTest & ". Percentuale follow-up non aggiornati"
        ' The gap is the points this test could award minus the points it earned.
        TestGap(numTest) = PuntiPoss - ContaPuntiTestS - ContaPuntiTestE
        checkAcc += ContaPuntiTestE
        checkAccT = checkAccT + PuntiPoss - ContaPuntiTestS

        FileClose(8)
        Rec.Close()

        Test19 = True
        Exit Function

errTest19:
        ' When ErrGest returns True, Resume retries the failing statement. Otherwise the file and
        ' reader are closed and False is returned.
        If ErrGest("errTest19") Then Resume
        FileClose(8)
        If Not Rec Is Nothing Then Rec.Close()
        Test19 = False

    End Function

#End Region

End Class
