' Scores the test group with index 3 (file `tblTest03`, output heading "DCO"). For each check row,
' it counts matching and total records in `tblDati` between the two year boxes, turns them into a
' percentage and checks it against the row's limits. It then runs `FisherTest` against the
' reference counts that `SistemaNumDen` loads into `Numeratori`/`Denominatori`, and awards full,
' half or negative points. Results are appended to `NomeFileOut` through file number 8, and
' form-level totals are updated. Because it adds to those shared totals, it snapshots them first
' so it can report only this group's share.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Public Class frmAnalisi
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' Returns True on success and False after an error that `ErrGest` does not resume. When
	''' `LessOrEqual` or `GreatOrEqual` is set, lower p-value thresholds apply if the observed
	''' percentage lies below or above the reference percentage respectively.
	''' </summary>
	Function Test03(Optional ByRef LessOrEqual As Boolean = False, Optional ByRef GreatOrEqual As Boolean = False) As Boolean

        On Error GoTo errTest03
        ' File number 8 must stay open until the final `FileClose`, because every `PrintLine`
        ' below writes to it.
        FileOpen(8, NomeFileOut, OpenMode.Append) 'stringa di comunicazione (OUTPUT)

        Dim cmd1 As OleDbCommand
        Dim rstCheck As OleDbDataReader
        Dim Check As Single
        Dim Supe As Integer
        Dim Qta As Integer
        Dim nSuperati As Integer
        Dim ind As Integer
        Dim PuntiSup, PuntiAcc, PuntiAtt As Integer
        Dim PuntiTestP, OggettoP, NTestSupP As Integer

        Dim pValue As Single
        Dim Aderenza As Boolean
        ' Only a mandatory row (column 7 True) can set this False.
        Dim TestOkG As Boolean 'Vale falso se non ho risposto a nessuno dei test OBB del gruppo (01,02,03)

        PrintLine(8, "")
        PrintLine(8, "ANALISI DELLA PERCENTUALE DCO:")

        ind = 3 'TEST DCO
        'inizio nuova fisherR
        nSuperati = 0 'test sufficienti + test minima
        'fine nuova fisherR

        PuntiSup = 0
        PuntiAcc = 0
        PuntiAtt = 0

        ' Snapshots of the shared counters before this group runs; subtracting them later isolates
        ' this group's tests and points.
        PuntiTestP = PuntiPoss
        OggettoP = NTest
        NTestSupP = NTestSup

        'SISTEMA NUMERATORI E DENOMINATORI
        SistemaNumDen(Format(ind, "00"), True, False)

        ' Columns by position: 0 `NCheck`, 1 description, 2 numerator SQL, 3 denominator SQL, 4
        ' min, 5 max, 6 points, 7 mandatory. The `GetValue` indexes below depend on this order.
        cmd1 = New OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,MinVal,MaxVal,Punti, Obbligato FROM tblTest" & Format(ind, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)
        rstCheck = cmd1.ExecuteReader

        'preparo la progress bar
        'N Rec
        cmd1 = New OleDbCommand("SELECT count(*) FROM tblTest" & Format(ind, "00"), dbCon)
        ' The maximum is the row count of the base `tblTest03` table.
        pBar.Maximum = cmd1.ExecuteScalar
        'inizio
        pBar.Visible = True
        lbltsCommento.Text = chkObj(ind).Text

        Do While rstCheck.Read = True
            NTest = NTest + 1
            ' Every row adds its points to the possible total, whatever the outcome.
            PuntiPoss = PuntiPoss + rstCheck.GetValue(6) 'Metto i punti del test in PuntiPoss

            ' `NCheck` is used directly as the bar value, so it must lie within the bar's range or
            ' the assignment raises an error.
            pBar.Value = rstCheck.GetValue(0)

            'faccio la query d ettagliata
            cmd1 = New OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? " & " AND ANN<=? AND (" & rstCheck.GetValue(2) & ")", db)
            ' `OleDb` parameters are positional, so these two values fill the two `?` placeholders
            ' in order.
            cmd1.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            cmd1.Parameters.AddWithValue("@Anno2", txtAnno2.Text)

            'totale complessivo soddisfatto
            Supe = cmd1.ExecuteScalar

            'E' OK IL PRIMO TEST DEL PUNTO
            TestOkG = True

            'faccio la query d ettagliata e ricavo il numero totale di chek fatti
            cmd1 = New OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? " & " AND ANN<=? AND (" & rstCheck.GetValue(3) & ")", db)
            cmd1.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            cmd1.Parameters.AddWithValue("@Anno2", txtAnno2.Text)

            'totale complessivo
            Qta = cmd1.ExecuteScalar



            TestOkG = True
            Aderenza = True

            ' With `Supe`=7 and `Qta`=9, `Check` = Round(77.777…,1) = 77.8. A zero denominator
            ' skips the limit checks and leaves `Check` at -1.
            If Qta <> 0 Then
                Check = CSng(Math.Round(Supe / Qta * 100, 1))
                If Not IsDBNull(rstCheck.GetValue(4)) Then
                    ' Below the minimum: a mandatory row counts an error in both error counters,
                    ' and any row loses `Aderenza`.
                    If rstCheck.GetValue(4) > Check Then
                        If rstCheck.GetValue(7) = True Then
                            TestOkG = False
                            checkErrG = checkErrG + 1
                            checkErrDco = checkErrDco + 1
                        End If
                        Aderenza = False
                    End If
                End If


                If Not IsDBNull(rstCheck.GetValue(5)) Then
                    If rstCheck.GetValue(5) < Check Then
                        If rstCheck.GetValue(7) = True Then
                            TestOkG = False
                            checkErrG = checkErrG + 1
                            checkErrDco = checkErrDco + 1
                        End If
                        Aderenza = False
                    End If
                End If
            Else
                ' -1 is printed as "n.d.", but it still takes part in the below/above-reference
                ' comparisons that follow.
                Check = -1
            End If


            ' Arguments are reference successes, reference failures, observed successes and
            ' observed failures.
            pValue = FisherTest(Numeratori(rstCheck.GetValue(0)), Denominatori(rstCheck.GetValue(0)) - Numeratori(rstCheck.GetValue(0)), Supe, (Qta - Supe), True, True)

            ' `And` binds tighter than `Or`. Full points go to pValue ≥ 0.05, or to pValue ≥ 0.01
            ' when `Check` is on the side selected by a True flag. For example, pValue 0.03 with
            ' `LessOrEqual` and `Check` below the reference gets full points.
            If pValue >= 0.05 Or pValue >= 0.01 And Check < Numeratori(rstCheck.GetValue(0)) / Denominatori(rstCheck.GetValue(0)) * 100 And LessOrEqual = True Or pValue >= 0.01 And Check > Numeratori(rstCheck.GetValue(0)) / Denominatori(rstCheck.GetValue(0)) * 100 And GreatOrEqual = True Then
                Punti = Punti + rstCheck.GetValue(6) 'Aderenza punteggio pieno Ok
                NTestSup = NTestSup + 1
                nSuperati = nSuperati + 1
                PuntiSup = PuntiSup + rstCheck.GetValue(6)
                PuntiAcc = PuntiAcc + rstCheck.GetValue(6)
                PuntiAtt = PuntiAtt + rstCheck.GetValue(6)
                ' A full pass withdraws the errors counted above for an out-of-limits mandatory
                ' row.
                If TestOkG = False Then
                    checkErrG = checkErrG - 1
                End If
                If TestOkG = False Then
                    checkErrDco = checkErrDco - 1
                End If

                PrintLine(8, "   " & Format(rstCheck.GetValue(0), "000") & ") " & rstCheck.GetValue(1) & " (" & IIf(Check <> -1, CStr(Check) & "%", "n.d.") & " - " & Math.Round(Numeratori(rstCheck.GetValue(0)) / Denominatori(rstCheck.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(CDbl(pValue), 3))

                ' On a full pass, both "A" and "C" keys receive the full points.
                If actChiaviL = True Then
                    Call ScriviChiaviL(CLng(rstCheck.GetValue(0)), Format(ind, "00"), "A", CInt(rstCheck.GetValue(6)), CInt(rstCheck.GetValue(6)))
                    Call ScriviChiaviL(CLng(rstCheck.GetValue(0)), Format(ind, "00"), "C", CInt(rstCheck.GetValue(6)), CInt(rstCheck.GetValue(6)))
                End If

            ElseIf pValue >= 0.01 Or pValue > 0.0005 And Check < Numeratori(rstCheck.GetValue(0)) / Denominatori(rstCheck.GetValue(0)) * 100 And LessOrEqual = True Or pValue > 0.0005 And Check > Numeratori(rstCheck.GetValue(0)) / Denominatori(rstCheck.GetValue(0)) * 100 And GreatOrEqual = True Then
                ' With points 5, `Fix`(2.5) = 2. If a mandatory row is out of limits, 2 − 10 = −8
                ' is added instead.
                Punti = Punti + Fix(rstCheck.GetValue(6) / 2) - IIf(TestOkG = True, 0, 2 * rstCheck.GetValue(6)) 'Aderenza punteggio dimezzato Ok'
                NTestSup = NTestSup + 1
                nSuperati = nSuperati + 1
                PuntiSup = PuntiSup + Fix(rstCheck.GetValue(6) / 2) - IIf(TestOkG = True, 0, 2 * rstCheck.GetValue(6))

                ' Within the half band, a flagged-side result with pValue > 0.0005 still earns
                ' full points in `PuntiAcc`, while `PuntiAtt` gets the half/penalised amount.
                If pValue > 0.0005 And Check < Numeratori(rstCheck.GetValue(0)) / Denominatori(rstCheck.GetValue(0)) * 100 And LessOrEqual = True Or pValue > 0.0005 And Check > Numeratori(rstCheck.GetValue(0)) / Denominatori(rstCheck.GetValue(0)) * 100 And GreatOrEqual = True Then
                    PuntiAcc = PuntiAcc + rstCheck.GetValue(6)
                    PuntiAtt = PuntiAtt + Fix(rstCheck.GetValue(6) / 2) - IIf(TestOkG = True, 0, 2 * rstCheck.GetValue(6))

                    If actChiaviL = True Then
                        Call ScriviChiaviL(CLng(rstCheck.GetValue(0)), Format(ind, "00"), "A", CInt(rstCheck.GetValue(6)), CInt(rstCheck.GetValue(6)))
                        Call ScriviChiaviL(CLng(rstCheck.GetValue(0)), Format(ind, "00"), "C", CInt(Fix(rstCheck.GetValue(6) / 2) - IIf(TestOkG = True, 0, 2 * rstCheck.GetValue(6))), CInt(rstCheck.GetValue(6)))
                    End If

                Else
                    PuntiAcc = PuntiAcc + Fix(rstCheck.GetValue(6) / 2) - IIf(TestOkG = True, 0, 2 * rstCheck.GetValue(6))
                    PuntiAtt = PuntiAtt + Fix(rstCheck.GetValue(6) / 2) - IIf(TestOkG = True, 0, 2 * rstCheck.GetValue(6))

                    If actChiaviL = True Then
                        Call ScriviChiaviL(CLng(rstCheck.GetValue(0)), Format(ind, "00"), "A", CInt(Fix(rstCheck.GetValue(6) / 2) - IIf(TestOkG = True, 0, 2 * rstCheck.GetValue(6))), CInt(rstCheck.GetValue(6)))
                        Call ScriviChiaviL(CLng(rstCheck.GetValue(0)), Format(ind, "00"), "C", CInt(Fix(rstCheck.GetValue(6) / 2) - IIf(TestOkG = True, 0, 2 * rstCheck.GetValue(6))), CInt(rstCheck.GetValue(6)))
                    End If
                End If
                ' A "!" prefix marks half-score rows; out-of-limits rows get an extra marker.
                PrintLine(8, " ! " & Format(rstCheck.GetValue(0), "000") & ") " & rstCheck.GetValue(1) & " (" & IIf(Check <> -1, CStr(Check) & "%", "n.d.") & " - " & Math.Round(Numeratori(rstCheck.GetValue(0)) / Denominatori(rstCheck.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(CDbl(pValue), 3) & IIf(TestOkG = True, "", " *** VALORE FUORI LIMITI ***"))
            Else
                ' No score here. An out-of-limits mandatory row loses three times its points, e.g.
                ' 5 → −15; otherwise the totals are unchanged.
                Punti = Punti - IIf(TestOkG = True, 0, 3 * rstCheck.GetValue(6))
                PuntiSup = PuntiSup - IIf(TestOkG = True, 0, 3 * rstCheck.GetValue(6))
                ' This comparison ignores pValue: on the flagged side, `PuntiAcc` still gets full
                ' points.
                If Check < Numeratori(rstCheck.GetValue(0)) / Denominatori(rstCheck.GetValue(0)) * 100 And LessOrEqual = True Or Check > Numeratori(rstCheck.GetValue(0)) / Denominatori(rstCheck.GetValue(0)) * 100 And GreatOrEqual = True Then
                    PuntiAcc = PuntiAcc + rstCheck.GetValue(6)
                    PuntiAtt = PuntiAtt - IIf(TestOkG = True, 0, 3 * rstCheck.GetValue(6))

                    If actChiaviL = True Then
                        Call ScriviChiaviL(CLng(rstCheck.GetValue(0)), Format(ind, "00"), "A", CInt(rstCheck.GetValue(6)), CInt(rstCheck.GetValue(6)))
                        Call ScriviChiaviL(CLng(rstCheck.GetValue(0)), Format(ind, "00"), "C", CInt(-IIf(TestOkG = True, 0, 3 * rstCheck.GetValue(6))), CInt(rstCheck.GetValue(6)))
                    End If

                Else
                    PuntiAcc = PuntiAcc - IIf(TestOkG = True, 0, 3 * rstCheck.GetValue(6))
                    PuntiAtt = PuntiAtt - IIf(TestOkG = True, 0, 3 * rstCheck.GetValue(6))
                    If actChiaviL = True Then
                        Call ScriviChiaviL(CLng(rstCheck.GetValue(0)), Format(ind, "00"), "A", CInt(-IIf(TestOkG = True, 0, 3 * rstCheck.GetValue(6))), CInt(rstCheck.GetValue(6)))
                        Call ScriviChiaviL(CLng(rstCheck.GetValue(0)), Format(ind, "00"), "C", CInt(-IIf(TestOkG = True, 0, 3 * rstCheck.GetValue(6))), CInt(rstCheck.GetValue(6)))
                    End If
                End If
                ' A "!!!" prefix marks failed rows.
                PrintLine(8, "!!!" & Format(rstCheck.GetValue(0), "000") & ") " & rstCheck.GetValue(1) & " (" & IIf(Check <> -1, CStr(Check) & "%", "n.d.") & " - " & Math.Round(Numeratori(rstCheck.GetValue(0)) / Denominatori(rstCheck.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(CDbl(pValue), 3) & IIf(TestOkG = True, "", " *** VALORE FUORI LIMITI ***"))
            End If

            ' Keeps the form and progress bar responsive while the loop runs.
            Application.DoEvents()
        Loop
        ' Tests passed in this group only. The failures line below equals (`NTest` − `OggettoP`) −
        ' (`NTestSup` − `NTestSupP`).
        txtObj(0, ind).Text = CStr(NTestSup - NTestSupP)
        txtObj(1, ind).Text = CStr(NTest - NTestSup - (OggettoP - NTestSupP))
        txtObj(0, ind).BackColor = Color.Honeydew
        txtObj(1, ind).BackColor = Color.LavenderBlush

        'PRINT DEI PUNTEGGI
        PrintLine(8, "")
        ' The denominator uses this group's tests and possible points only, via the snapshots
        ' taken before the loop.
        PrintLine(8, "Test superati: " & CStr(nSuperati) & "/" & CStr(NTest - OggettoP) & " (benchmark: " & PuntiSup & "/" & (PuntiPoss - PuntiTestP) & ")")

        'SALVO INFO PER STAMPA FINALE SUL FOGLIO DI CALCOLO
        TestNome(ind) = "Test " & CStr(ind) & ". Casi D.C.O."
        ' Points this group could have earned minus points actually earned (`PuntiSup`).
        TestGap(ind) = PuntiPoss - PuntiTestP - PuntiSup

        'BARRE AVANZAMENTO
        pBar.Value = pBar.Maximum
        lbltsCommento.Text = ""
        Application.DoEvents()

        'SALVO PUNTEGGI IN VAR GLOBALE
        checkAtt = checkAtt + PuntiAtt
        ' Both attained and accepted totals share the same denominator: this group's possible
        ' points.
        checkAttT = checkAttT + PuntiPoss - PuntiTestP
        checkAcc = checkAcc + PuntiAcc
        checkAccT = checkAccT + PuntiPoss - PuntiTestP
        FileClose(8)
        rstCheck.Close()

        ' The reader is closed only on this path and in the handler; the file is closed before the
        ' reader.
        Test03 = True
        Exit Function
        '********************************* GESTIONE ERRORI ************************************
errTest03:
        ' When `ErrGest` returns True, the failing statement is retried; otherwise the file and
        ' the reader are closed and False is returned.
        If ErrGest("errTest03") = True Then Resume
        FileClose(8)
        If Not rstCheck Is Nothing Then rstCheck.Close()
        Test03 = False
    End Function

End Class
