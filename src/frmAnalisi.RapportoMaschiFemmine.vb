' Runs the male/female ratio check (test 11). Each rule row from the test table supplies a
' numerator and a denominator SQL condition, and both are counted over tblDati within the chosen
' year range to give a percentage. That percentage is checked against the row's optional
' MinVal/MaxVal bounds and compared by a Fisher test with the reference counts in
' Numeratori/Denominatori; the p-value decides the points awarded. Results are appended to the
' report file on channel 8. The shared counters NTest, NTestSup, PuntiPoss, Punti and checkErr
' carry over between tests, so this test's own figures are differences from values saved at entry.
Imports System.Windows.Forms.VisualStyles
Imports System.Data.OleDb
Imports CheckSOLVOLIN.Generale

Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' LessOrEqual and GreatOrEqual relax the p-value thresholds only when the local percentage
    ''' lies below or above the reference percentage, respectively. The function returns True after
    ''' writing its section and False when the error handler gives up.
    ''' </summary>
    Function Test11(Optional ByRef LessOrEqual As Boolean = False, Optional ByRef GreatOrEqual As Boolean = False) As Boolean
        On Error GoTo errTest11

        FileOpen(8, NomeFileOut, OpenMode.Append)
        PrintLine(8, "")
        PrintLine(8, "ANALISI DEL RAPPORTO MASCHI/FEMMINE:")

        Dim f As Integer = 11
        Dim SuperatiLoc As Integer = 0
        Dim PuntiLoc As Integer = 0
        ' These snapshots of the shared counters are taken before the loop, and subtracting them
        ' at the end isolates this test's own totals.
        Dim NTestOldLoc As Integer = NTest
        Dim NTestSupOldLoc As Integer = NTestSup
        Dim PuntiPossOldLoc As Integer = PuntiPoss
        Dim TDR As Single
        Dim pVal As Single
        Dim OldStat As Boolean

        SistemaNumDen(Format(f, "00"), True, False)

        Dim dbCmdLocal As New OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,MinVal,MaxVal,Punti FROM tblTest" & Format(f, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)
        Dim dbReadLocal As OleDbDataReader = dbCmdLocal.ExecuteReader

        dbCmdLocal = New OleDbCommand("SELECT count(*) FROM tblTest" & Format(f, "00"), dbCon)
        ' The progress bar's maximum is the row count, and each row then sets the bar's position
        ' to its own NCheck value.
        pBar.Maximum = dbCmdLocal.ExecuteScalar
        pBar.Visible = True

        lbltsCommento.Text = chkObj(f).Text

        Dim NTestLoc As Integer
        Dim NTestDenLoc As Integer
        While dbReadLocal.Read
            NTest = NTest + 1
            PuntiPoss += dbReadLocal.GetValue(6)
            pBar.Value = dbReadLocal.GetValue(0)

            ' The SQLNUM text is spliced into the WHERE clause as a raw condition, while the two
            ' year bounds are positional ? parameters bound in order from the year text boxes.
            dbCmdLocal = New OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? " _
                                     & " AND ANN<=? AND (" & dbReadLocal.GetValue(2) & ")", db)
            dbCmdLocal.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            dbCmdLocal.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            NTestLoc = dbCmdLocal.ExecuteScalar
            OldStat = True

            dbCmdLocal = New OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? " _
                                      & " AND ANN<=? AND (" & dbReadLocal.GetValue(3) & ")", db)
            dbCmdLocal.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            dbCmdLocal.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            NTestDenLoc = dbCmdLocal.ExecuteScalar

            ' OldStat is reset before the bound checks; each violated bound clears it and adds one
            ' to checkErr, so a value outside both bounds adds two.
            OldStat = True

            If NTestDenLoc <> 0 Then
                ' The percentage is rounded to one decimal, so 30 of 120 gives 25.0; a zero
                ' denominator yields -1 instead, which the report prints as n.d.
                TDR = Math.Round(NTestLoc / NTestDenLoc * 100, 1)
                If Not dbReadLocal.IsDBNull(4) Then
                    If CSng(dbReadLocal.GetValue(4)) > TDR Then
                        OldStat = False
                        checkErr += 1
                    End If
                End If

                If Not dbReadLocal.IsDBNull(5) Then
                    If CSng(dbReadLocal.GetValue(5)) < TDR Then
                        OldStat = False
                        checkErr += 1
                    End If
                End If
                'Fine controllo errori
            Else
                TDR = -1
            End If

            ' The 2x2 table compares reference successes and failures against the local successes
            ' and failures.
            pVal = FisherTest(Numeratori(dbReadLocal.GetValue(0)), Denominatori(dbReadLocal.GetValue(0)) - Numeratori(dbReadLocal.GetValue(0)), NTestLoc, NTestDenLoc - NTestLoc, True, True)

            'Or non è possibile avere contemporaneamente LessOrEqual = True e GreatOrEqual = True.
            If (pVal >= 0.05 Or (pVal >= 0.01 And TDR < Numeratori(dbReadLocal.GetValue(0)) / Denominatori(dbReadLocal.GetValue(0)) * 100 And LessOrEqual = True) Or (pVal >= 0.01 And TDR > Numeratori(dbReadLocal.GetValue(0)) / Denominatori(dbReadLocal.GetValue(0)) * 100 And GreatOrEqual = True)) Then
                ' A full pass needs p of at least 0.05, or at least 0.01 when the enabled
                ' direction matches. Full points are added, and one checkErr increment is taken
                ' back even if the value broke a bound.
                Punti += dbReadLocal.GetValue(6)
                NTestSup += 1
                SuperatiLoc += 1
                PuntiLoc += dbReadLocal.GetValue(6)
                If Not OldStat Then
                    checkErr -= 1
                End If
                PrintLine(8, "   " & Format(dbReadLocal.GetValue(0), "000") & ") " & dbReadLocal.GetValue(1) & " (" & IIf(TDR <> -1, TDR & "%", "n.d.") & " - " & Math.Round(Numeratori(dbReadLocal.GetValue(0)) / Denominatori(dbReadLocal.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(pVal, 3))
            Else
                ' A partial pass needs p of at least 0.01, or any p when the enabled direction
                ' matches. It earns half the points truncated, so 5 gives 2, minus the full points
                ' when out of limits, so 4 points out of limits gives 2 - 4 = -2.
                If pVal >= 0.01 Or (TDR < Numeratori(dbReadLocal.GetValue(0)) / Denominatori(dbReadLocal.GetValue(0)) * 100 And LessOrEqual = True) Or (TDR > Numeratori(dbReadLocal.GetValue(0)) / Denominatori(dbReadLocal.GetValue(0)) * 100 And GreatOrEqual = True) Then
                    Punti = Punti + Fix(dbReadLocal.GetValue(6) / 2) - IIf(OldStat, 0, dbReadLocal.GetValue(6))
                    NTestSup += 1
                    SuperatiLoc += 1
                    PuntiLoc = PuntiLoc + Fix(dbReadLocal.GetValue(6) / 2) - IIf(OldStat, 0, dbReadLocal.GetValue(6))
                    PrintLine(8, " ! " & Format(dbReadLocal.GetValue(0), "000") & ") " & dbReadLocal.GetValue(1) & " (" & IIf(TDR <> -1, TDR & "%", "n.d.") & " - " & Math.Round(Numeratori(dbReadLocal.GetValue(0)) / Denominatori(dbReadLocal.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(pVal, 3) & IIf(OldStat, "", " *** VALORE FUORI LIMITI ***"))
                Else
                    ' A failure awards nothing and deducts the full points only when a bound was
                    ' broken.
                    Punti -= IIf(OldStat, 0, dbReadLocal.GetValue(6))
                    PuntiLoc -= IIf(OldStat, 0, dbReadLocal.GetValue(6))
                    PrintLine(8, "!!!" & Format(dbReadLocal.GetValue(0), "000") & ") " & dbReadLocal.GetValue(1) & " (" & IIf(TDR <> -1, TDR & "%", "n.d.") & " - " & Math.Round(Numeratori(dbReadLocal.GetValue(0)) / Denominatori(dbReadLocal.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(pVal, 3) & IIf(OldStat, "", " *** VALORE FUORI LIMITI ***"))
                End If
            End If

            'Per poter avere il controllo anche durante il ciclo
            Application.DoEvents()
        End While


        'VISUALIZZO IL CAMPO CON I CASI A DISPOSIZIONE CON IL DATASET FILTRATO E I CHECK DELLA TRASFORMAZIONE
        txtObj(0, f).Text = NTestSup - NTestSupOldLoc
        ' The failed count is the number of tests run in this section minus those passed here.
        txtObj(1, f).Text = NTest - NTestSup - (NTestOldLoc - NTestSupOldLoc)
        'CASI A DISPOSIZIONE in VERDE E in ROSSO i CASI NON A DISPOSIZIONE
        txtObj(0, f).BackColor = Color.Honeydew
        txtObj(1, f).BackColor = Color.LavenderBlush


        PrintLine(8, "")
        PrintLine(8, "Test superati: " & SuperatiLoc & "/" & CStr(NTest - NTestOldLoc) & " (benchmark: " & PuntiLoc & "/" & CStr(PuntiPoss - PuntiPossOldLoc) & ")")

        TestNome(f) = "Test " & f & ". Rapporto maschi/femmine"

        ' TestGap holds the points missed by this test: points possible here minus points earned
        ' here.
        TestGap(f) = (PuntiPoss - PuntiPossOldLoc) - PuntiLoc

        pBar.Value = pBar.Maximum
        lbltsCommento.Text = ""

        'Per poter avere il controllo anche durante il ciclo
        Application.DoEvents()

        FileClose(8)
        dbReadLocal.Close()

        Test11 = True
        Exit Function

errTest11:
        ' When ErrGest returns True, Resume re-executes the failing statement; otherwise the file
        ' and reader are closed and the function reports failure.
        If ErrGest("errTest11") = True Then
            Resume
        End If
        FileClose(8)
        If Not dbReadLocal Is Nothing Then dbReadLocal.Close()
        Test11 = False
    End Function

End Class
