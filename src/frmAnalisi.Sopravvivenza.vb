' Runs one scoring pass over the numbered checks in tblTest15 and appends a result line for each
' check to the report file NomeFileOut, opened as file number 8. For each check it counts tblDati
' records in the year range from txtAnno1/txtAnno2 that match the row's numerator and denominator
' SQL fragments. FisherTest then compares that local rate with the benchmark counts in
' Numeratori/Denominatori, and the result picks a full-point, half-point or no-point tier. NTest,
' NTestSup, PuntiPoss, Punti, checkErr, checkAtt and checkAttT are shared across the form, so this
' test's own figures are worked out as differences from the values saved on entry. SistemaNumDen
' is called before the checks are read.
Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form

#Region " Test di analisi "

    ''' <summary>
    ''' Returns True once every check has been processed, and False after an error that ErrGest does
    ''' not retry. LessOrEqual lets a rate below the benchmark count in the check's favour when the
    ''' tier is chosen, and GreatOrEqual does the same for a rate above it.
    ''' </summary>
    Public Function Test15(Optional ByRef LessOrEqual As Boolean = False, Optional ByRef GreatOrEqual As Boolean = False) As Boolean
        On Error GoTo errTest15

        FileOpen(8, NomeFileOut, OpenMode.Append)

        PrintLine(8, "")
        PrintLine(8, "SOPRAVVIVENZA AD UN ANNO DALLA DIAGNOSI:")

        Dim numTest As Integer = 15

        Dim SuperatiBench As Integer = 0
        Dim Superati As Integer = 0
        ' These values on entry let the summary report only this test's share; for example, NTest
        ' going from 40 to 52 means 12 checks were run.
        Dim NTestOld As Integer = NTest
        Dim NTestSupOld As Integer = NTestSup
        Dim PuntiPossOld As Integer = PuntiPoss
        Dim pValue As Single
        Dim perC As Single
        Dim numCase, dencase As Integer
        Dim normale As Boolean

        SistemaNumDen(Format(numTest, "00"), True, False)
        ' SistemaExtra is appended to the table name, so the checks may be read from a variant
        ' table, while the progress-bar count below uses the plain tblTest15.
        Dim cmd As New OleDb.OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,MinVal,MaxVal,Punti FROM tblTest" & Format(numTest, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)
        Dim dbRead As OleDb.OleDbDataReader = cmd.ExecuteReader
        cmd = New OleDb.OleDbCommand("SELECT count(*) FROM tblTest" & Format(numTest, "00"), dbCon)
        pBar.Maximum = cmd.ExecuteScalar

        pBar.Visible = True
        lbltsCommento.Text = chkObj(numTest).Text

        'esecuzione test
        Do While dbRead.Read
            NTest += 1
            PuntiPoss += dbRead.GetValue(6)
            ' The bar's value is the check number NCheck itself, measured against a maximum equal
            ' to the row count.
            pBar.Value = dbRead.GetValue(0)

            ' SQLNUM is an SQL condition spliced straight into the WHERE clause; only the two year
            ' bounds are parameters, filled in the order of the ? marks.
            cmd = New OleDb.OleDbCommand("SELECT count(IDC) FROM tblDati " & "WHERE " & _
            "ANN>=? " & " AND ANN<=? AND (" & dbRead.GetValue(2) & ")", db)
            cmd.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            cmd.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            numCase = cmd.ExecuteScalar()
            normale = True

            cmd = New OleDb.OleDbCommand("SELECT count(IDC) FROM tblDati " & "WHERE " & _
            "ANN>=? " & " AND ANN<=? AND (" & dbRead.GetValue(3) & ")", db)
            cmd.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            cmd.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            dencase = cmd.ExecuteScalar()
            normale = True

            ' perC is the local rate as a percentage with one decimal, so 18 of 60 gives 30.0.
            ' With a zero denominator perC becomes -1, which the report prints as n.d.
            If dencase Then perC = Math.Round(numCase / dencase * 100, 1)
            If dencase Then
                ' MinVal and MaxVal are optional bounds on perC. A rate outside either one clears
                ' normale and adds one to checkErr, and the lower tiers then subtract the check's
                ' points.
                If Not dbRead.IsDBNull(4) Then
                    If CSng(dbRead.GetValue(4)) > perC Then
                        normale = False
                        checkErr += 1
                    End If
                End If
                If Not dbRead.IsDBNull(5) Then
                    If CSng(dbRead.GetValue(5)) < perC Then
                        normale = False
                        checkErr += 1
                    End If
                End If
            Else
                perC = -1
            End If

            ' Compares the benchmark split for this NCheck (Numeratori against Denominatori minus
            ' Numeratori) with the local split (numCase against dencase minus numCase).
            pValue = FisherTest(Numeratori(dbRead.GetValue(0)), Denominatori(dbRead.GetValue(0)) - Numeratori(dbRead.GetValue(0)), numCase, dencase - numCase, True, True)
            ' And binds tighter than Or. Full points therefore go when pValue is at least 0.05, or
            ' when it is at least 0.01 and the rate lies on a side the caller allows. For example,
            ' pValue 0.03 with perC 20 below a benchmark of 25 and LessOrEqual True earns full
            ' points; without that flag it falls to the half-point tier.
            If pValue >= 0.05 Or (pValue >= 0.01 And perC < Numeratori(dbRead.GetValue(0)) / Denominatori(dbRead.GetValue(0)) * 100) And LessOrEqual Or (pValue >= 0.01 And perC > Numeratori(dbRead.GetValue(0)) / Denominatori(dbRead.GetValue(0)) * 100) And GreatOrEqual Then
                'Test superiore ai valori attesi
                Punti += dbRead.GetValue(6)
                NTestSup += 1
                Superati += 1
                ' This tier ignores normale, so a rate outside MinVal/MaxVal still earns full
                ' points here.
                SuperatiBench += dbRead.GetValue(6)

                PrintLine(8, "   " & Format(dbRead.GetValue(0), "000") & ") " & dbRead.GetValue(1) & " (" & IIf(Not perC = -1, perC & "%", "n.d.") & " - " & Math.Round(Numeratori(dbRead.GetValue(0)) / Denominatori(dbRead.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(pValue, 3))
                ' ScriviChiaviL receives the check number, the test code, "C", the points awarded
                ' and the check's full points.
                If actChiaviL Then ScriviChiaviL(CLng(dbRead.GetValue(0)), Format(numTest, "00"), "C", dbRead.GetValue(6), dbRead.GetValue(6))
            ElseIf pValue >= 0.01 Or perC < Numeratori(dbRead.GetValue(0)) / Denominatori(dbRead.GetValue(0)) * 100 And LessOrEqual Or (perC > Numeratori(dbRead.GetValue(0)) / Denominatori(dbRead.GetValue(0)) * 100) And GreatOrEqual Then
                'Test nei confini
                Punti += Fix(dbRead.GetValue(6) / 2) - IIf(normale, 0, dbRead.GetValue(6))
                NTestSup += 1
                Superati += 1
                ' SuperatiBench mirrors Punti. With 5 points the rule earns Fix(2.5) = 2, or 2 - 5 = -3
                ' when the rate is outside MinVal/MaxVal.
                SuperatiBench += Fix(dbRead.GetValue(6) / 2) - IIf(normale, 0, dbRead.GetValue(6))

                PrintLine(8, " ! " & Format(dbRead.GetValue(0), "000") & ") " & dbRead.GetValue(1) & " (" & IIf(Not perC = -1, perC & "%", "n.d.") & " - " & Math.Round(Numeratori(dbRead.GetValue(0)) / Denominatori(dbRead.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(pValue, 3) & IIf(normale, "", " *** VALORE FUORI LIMITI ***"))
                If actChiaviL Then ScriviChiaviL(CLng(dbRead.GetValue(0)), Format(numTest, "00"), "C", Fix(dbRead.GetValue(6) / 2) - IIf(normale, 0, dbRead.GetValue(6)), dbRead.GetValue(6))
            Else
                'Test ampiamente superato
                Punti -= IIf(normale, 0, dbRead.GetValue(6))
                ' The lowest tier earns nothing, and an out-of-bounds rate costs the full points,
                ' so a 5-point check gives -5.
                SuperatiBench -= IIf(normale, 0, dbRead.GetValue(6))

                PrintLine(8, "!!!" & Format(dbRead.GetValue(0), "000") & ") " & dbRead.GetValue(1) & " (" & IIf(Not perC = -1, perC & "%", "n.d.") & " - " & Math.Round(Numeratori(dbRead.GetValue(0)) / Denominatori(dbRead.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(pValue, 3) & IIf(normale, "", " *** VALORE FUORI LIMITI ***"))
                If actChiaviL Then ScriviChiaviL(CLng(dbRead.GetValue(0)), Format(numTest, "00"), "C", -IIf(normale, 0, dbRead.GetValue(6)), dbRead.GetValue(6))
            End If

            System.Windows.Forms.Application.DoEvents()

        Loop
        ' Passed is this run's rise in NTestSup; failed is checks run minus passed, both taken as
        ' deltas from the saved values.
        txtObj(0, numTest).Text = NTestSup - NTestSupOld
        txtObj(1, numTest).Text = (NTest - NTestSup) - (NTestOld - NTestSupOld)
        txtObj(0, numTest).BackColor = Color.Honeydew
        txtObj(1, numTest).BackColor = Color.LavenderBlush

        PrintLine(8, "")
        PrintLine(8, "Test superati: " & Superati & "/" & NTest - NTestOld & " (benchmark: " & SuperatiBench & "/" & PuntiPoss - PuntiPossOld & ")")
        TestNome(numTest) = "Test " & numTest & ". Sopravvivenza a 1 anno"
        ' TestGap holds the points missed: for example, 30 possible and 22 earned leaves 8.
        TestGap(numTest) = PuntiPoss - PuntiPossOld - SuperatiBench
        pBar.Value = pBar.Maximum
        lbltsCommento.Text = ""
        System.Windows.Forms.Application.DoEvents()

        ' checkAtt and checkAttT add up earned and possible points over every test run on the
        ' form.
        checkAtt += SuperatiBench
        checkAttT += PuntiPoss - PuntiPossOld

        FileClose(8)
        dbRead.Close()
        Return True

errTest15:
        ' When ErrGest returns True, Resume re-executes the statement that failed; otherwise the
        ' report file and reader are closed and False is returned.
        If ErrGest("errTest15") Then
            Resume
        End If
        FileClose(8)
        ' dbRead is still Nothing if the error came before the reader query ran.
        If Not dbRead Is Nothing Then dbRead.Close()
        Return False
    End Function

#End Region


End Class
