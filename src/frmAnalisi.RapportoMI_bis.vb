Option Strict Off
Option Explicit On
Partial Public Class frmAnalisi
	Inherits System.Windows.Forms.Form
	
    'INIZIO TEST NR. 7
    Public Function Test07bis(Optional ByRef LessOrEqual As Boolean = False, Optional ByRef GreatOrEqual As Boolean = False) As Boolean
        ' ErrGest decides whether the failing statement is retried with Resume; otherwise the
        ' handler at the end closes the report file and reader and returns False.
        On Error GoTo errTest07
        FileOpen(8, NomeFileOut, OpenMode.Append)
        PrintLine(8, "")
        PrintLine(8, "ANALISI DEL VALORE DEL RAPPORTO M/I:")

        Dim cmd As OleDb.OleDbCommand
        Dim rs As OleDb.OleDbDataReader

        Dim risPVal As Single

        Dim TestNr, indPunti, risPuntiMax, TestExNVMax, TestNotExNV, IndTestOkNV, cNum, cDen As Integer
        Dim IndPerc As Single
        Dim ValErr As Boolean

        TestNr = 7
        IndTestOkNV = 0
        indPunti = 0
        ' These snapshots of the running totals let the block's own passed, failed and
        ' possible-points figures be taken as differences once the loop ends.
        TestExNVMax = NTest
        TestNotExNV = NTestSup
        risPuntiMax = PuntiPoss

        ' Called before the loop, whose benchmark lookups read Numeratori and Denominatori by
        ' NCheck.
        SistemaNumDen(Format(TestNr, "00"), True, False)
        cmd = New OleDb.OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,MinVal,MaxVal,Punti FROM tblTest" & Format(TestNr, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)
        rs = cmd.ExecuteReader
        cmd = New OleDb.OleDbCommand("SELECT count(*) FROM tblTest" & Format(TestNr, "00"), dbCon)
        ' pBar.Value is set from NCheck inside the loop, so every NCheck must stay within this row
        ' count.
        pBar.Maximum = cmd.ExecuteScalar
        pBar.Visible = True
        lbltsCommento.Text = chkObj(TestNr).Text

        While rs.Read

            NTest = NTest + 1
            PuntiPoss = PuntiPoss + rs.GetValue(6)
            pBar.Value = rs.GetValue(0)

            ' SQLNUM and SQLDEN are WHERE fragments inserted as they stand; only the year bounds
            ' are parameters.
            cmd = New OleDb.OleDbCommand("SELECT SUM(NUM) FROM tblMorti WHERE ANN>=? " & " AND ANN<=? AND (" & rs.GetValue(2) & ")", db)
            cmd.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            cmd.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            Dim risObj = cmd.ExecuteScalar
            ' SUM yields NULL when no death rows match, and that is counted as zero deaths.
            If Not IsDBNull(risObj) Then
                cNum = risObj
            Else
                cNum = 0
            End If

            ValErr = True
            cmd = New OleDb.OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? " & " AND ANN<=? AND (" & rs.GetValue(3) & ")", db)
            cmd.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            cmd.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            cDen = cmd.ExecuteScalar
            ValErr = True
            ' With no cases the ratio becomes -1, printed as "n.d.", and the MinVal/MaxVal limits
            ' are not checked; for example 45 deaths over 300 cases gives 15.0.
            If cDen <> 0 Then
                IndPerc = Math.Round(cNum / cDen * 100, 1)
                If Not rs.IsDBNull(4) Then
                    ' Each limit breached adds one to checkErr and marks the rule as out of
                    ' limits.
                    If rs.GetValue(4) > IndPerc Then ValErr = False : checkErr = checkErr + 1
                End If

                If Not rs.IsDBNull(5) Then
                    If rs.GetValue(5) < IndPerc Then ValErr = False : checkErr = checkErr + 1
                End If
            Else
                IndPerc = -1
            End If

            'CALCOLO TEST---------------------------------------------------------------------------------------------------------------------
            risPVal = FisherTest(Numeratori(rs.GetValue(0)), Denominatori(rs.GetValue(0)) - Numeratori(rs.GetValue(0)), cNum, cDen - cNum, True, True)
            '---------------------------------------------------------------------------------------------------------------------------------

            'VISUALIZZA RISULTATI-------------------------------------------------------------------------------------------------------
            If risPVal >= 0.05 Or risPVal >= 0.01 And IndPerc < Numeratori(rs.GetValue(0)) / Denominatori(rs.GetValue(0)) * 100 And LessOrEqual Or risPVal >= 0.01 And IndPerc > Numeratori(rs.GetValue(0)) / Denominatori(rs.GetValue(0)) * 100 And GreatOrEqual Then 'N.S.
                ' Full points when p >= 0.05, or when p >= 0.01 and the ratio deviates only in a
                ' direction that LessOrEqual or GreatOrEqual allows; VB's And binds tighter than
                ' Or, so the unbracketed condition groups that way.
                Punti = Punti + rs.GetValue(6)
                NTestSup = NTestSup + 1
                IndTestOkNV = IndTestOkNV + 1
                indPunti = indPunti + rs.GetValue(6)
                ' On a pass, an out-of-limits result decrements checkErrG.
                If Not ValErr Then checkErrG -= 1

                PrintLine(8, "   " & Format(rs.GetValue(0), "000") & ") " & rs.GetValue(1) & " (" & IIf(IndPerc <> -1, IndPerc & "%", "n.d.") & " - " & Math.Round(Numeratori(rs.GetValue(0)) / Denominatori(rs.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(risPVal, 3))
                If actChiaviL Then Call ScriviChiaviL(rs.GetValue(0), Format(TestNr, "00"), "C", rs.GetValue(6), rs.GetValue(6))
            ElseIf risPVal >= 0.01 Or IndPerc < Numeratori(rs.GetValue(0)) / Denominatori(rs.GetValue(0)) * 100 And LessOrEqual Or IndPerc > Numeratori(rs.GetValue(0)) / Denominatori(rs.GetValue(0)) * 100 And GreatOrEqual Then 'OK+
                ' Half the weight, truncated, less twice the weight when out of limits; for weight
                ' 5 that gives 2, or 2 - 10 = -8.
                Punti = Punti + Fix(rs.GetValue(6) / 2) - IIf(ValErr, 0, 2 * rs.GetValue(6))
                NTestSup = NTestSup + 1
                IndTestOkNV = IndTestOkNV + 1
                indPunti += Fix(rs.GetValue(6) / 2) - IIf(ValErr, 0, 2 * rs.GetValue(6))

                PrintLine(8, " ! " & Format(rs.GetValue(0), "000") & ") " & rs.GetValue(1) & " (" & IIf(IndPerc <> -1, IndPerc & "%", "n.d.") & " - " & Math.Round(Numeratori(rs.GetValue(0)) / Denominatori(rs.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(risPVal, 3) & IIf(ValErr, "", " *** VALORE FUORI LIMITI ***"))
                If actChiaviL Then Call ScriviChiaviL(rs.GetValue(0), Format(TestNr, "00"), "C", Fix(rs.GetValue(6) / 2) - IIf(ValErr, 0, 2 * rs.GetValue(6)), rs.GetValue(6))
            Else
                ' A failed rule earns nothing and loses three times its weight only when out of
                ' limits, e.g. weight 4 gives -12.
                Punti = Punti - IIf(ValErr, 0, 3 * rs.GetValue(6))
                indPunti = indPunti - IIf(ValErr, 0, 3 * rs.GetValue(6))
                PrintLine(8, "!!!" & Format(rs.GetValue(0), "000") & ") " & rs.GetValue(1) & " (" & IIf(IndPerc <> -1, IndPerc & "%", "n.d.") & " - " & Math.Round(Numeratori(rs.GetValue(0)) / Denominatori(rs.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(risPVal, 3) & IIf(ValErr, "", " *** VALORE FUORI LIMITI ***"))
                If actChiaviL Then Call ScriviChiaviL(rs.GetValue(0), Format(TestNr, "00"), "C", -IIf(ValErr, 0, 3 * rs.GetValue(6)), rs.GetValue(6))
            End If

            ' Lets the form repaint and the progress bar update between rules.
            System.Windows.Forms.Application.DoEvents()
        End While

        ' Passed and failed counts for this block only; e.g. NTest going from 20 to 30 and
        ' NTestSup from 15 to 22 gives 7 passed and 30 - 22 - (20 - 15) = 3 failed.
        txtObj(0, TestNr).Text = NTestSup - TestNotExNV
        txtObj(1, TestNr).Text = NTest - NTestSup - (TestExNVMax - TestNotExNV)
        txtObj(0, TestNr).BackColor = Color.Honeydew
        txtObj(1, TestNr).BackColor = Color.LavenderBlush

        PrintLine(8, "")
        PrintLine(8, "Test superati: " & IndTestOkNV & "/" & (NTest - TestExNVMax) & " (benchmark: " & indPunti & "/" & (PuntiPoss - risPuntiMax) & ")")

        TestNome(TestNr) = "Test " & TestNr & ". Valore del rapporto M/I"
        ' The gap is the points possible in this block minus the points earned in it, so
        ' out-of-limits penalties can push it above the possible total.
        TestGap(TestNr) = (PuntiPoss - risPuntiMax) - indPunti

        pBar.Value = pBar.Maximum
        lbltsCommento.Text = ""
        System.Windows.Forms.Application.DoEvents()

        ' checkAtt and checkAttT gather the earned and possible points across blocks.
        checkAtt = checkAtt + indPunti
        checkAttT = checkAttT + (PuntiPoss - risPuntiMax)
        FileClose(8)
        rs.Close()

        Return True

errTest07:
        ' Reached only through On Error; rs may be Nothing if the failure came before the reader
        ' was opened.
        If ErrGest("errTest07") Then Resume
        FileClose(8)
        If Not rs Is Nothing Then rs.Close()
        Return False
    End Function
    'FINE TEST NR. 7

End Class
