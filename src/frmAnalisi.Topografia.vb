' Runs test 01 of the report: for every check row of tblTest01 it counts matching tblDati records
' in the year range typed in txtAnno1 and txtAnno2. It then tests the ratio against stored bounds
' and against the reference counts in Numeratori and Denominatori, and appends one line per check
' to the report on file channel 8. The form-level counters NTest, NTestSup, PuntiPoss, Punti,
' checkErr, checkAcc and checkAccT are added to across tests, so Test01 saves them on entry and
' reports only its own increments.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Imports System.Data
Imports System.Data.OleDb
Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form

    Public WithEvents Label2 As System.Windows.Forms.Label


    Private Sub bAnnulla_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Me.Close()

    End Sub

    Function Test01() As Boolean
        ' **************************************************************************
        ' Analisi della IV cifra topografica
        ' **************************************************************************
        On Error GoTo ErrTest01

        Dim pValue As Single

        Dim NI As Integer

        Dim numTest As Integer
        Dim Perc As Single

        Dim cmd As OleDbCommand
        Dim rdrTo As OleDbDataReader

        Dim ValoreDec As Single

        Dim ScriviChiave As Boolean

        Dim Ni2 As Integer
        Dim Nl2 As Integer
        Dim Nt As Integer
        Dim Nt2 As Integer
        Dim Num As Integer
        Dim Den As Integer

        ' Append mode keeps the sections earlier tests have already written; channel 8 is closed
        ' at the end or in the error handler.
        FileOpen(8, NomeFileOut, OpenMode.Append)
        PrintLine(8, "")
        PrintLine(8, "ANALISI DELLA IV CIFRA TOPOGRAFICA:")

        ' These snapshots of the running totals let the final figures be computed as differences,
        ' counting only this test's checks.
        numTest = 1
        Ni2 = 0
        Nl2 = 0
        Nt = NTest
        Nt2 = NTestSup
        NI = PuntiPoss

        ' A factor of 1 passes the reference counts to FisherTest unchanged.
        ValoreDec = 1

        SistemaNumDen(Format(numTest, "00"), False, True)

        ' The GetValue indexes below follow this column order: 0 NCheck, 1 Descrizione, 2 SQLNUM,
        ' 3 SQLDEN, 4 MinVal, 5 MaxVal, 6 Punti.
        cmd = New OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,MinVal,MaxVal,Punti " & "FROM tblTest" & Format(numTest, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)
        rdrTo = cmd.ExecuteReader
        cmd = New OleDbCommand("SELECT count(*) FROM tblTest" & Format(numTest, "00"), dbCon)
        pBar.Maximum = cmd.ExecuteScalar
        pBar.Visible = True
        lbltsCommento.Text = chkObj(numTest).Text

        Do While rdrTo.Read
            NTest = NTest + 1
            If NTest = 12 Then
                NTest = NTest
            End If
            PuntiPoss = PuntiPoss + rdrTo.GetValue(6)
            pBar.Value = rdrTo.GetValue(0)
            ' The SQLNUM text is spliced in as a WHERE fragment; OleDb binds the ? markers by
            ' position in the order parameters are added, so the names are ignored.
            cmd = New OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? " & " AND ANN<=? AND (" & rdrTo.GetValue(2) & ")", db)
            cmd.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            cmd.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            Num = cmd.ExecuteScalar
            ScriviChiave = True
            cmd = New OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN>=? " & " AND ANN<=? AND (" & rdrTo.GetValue(3) & ")", db)
            cmd.Parameters.AddWithValue("@Anno1", txtAnno1.Text)
            cmd.Parameters.AddWithValue("@Anno2", txtAnno2.Text)
            Den = cmd.ExecuteScalar
            ' With no denominator records, Perc becomes -1, which prints as "n.d.", and the bounds
            ' are not checked.
            If Den <> 0 Then
                Perc = Math.Round(Num / Den * 100, 1)
                ' Each violated bound adds 1 to checkErr, so a value outside both bounds adds 2.
                If Not IsDBNull(rdrTo.GetValue(4)) Then
                    If rdrTo.GetValue(4) > Perc Then
                        ScriviChiave = False
                        checkErr = checkErr + 1
                    End If
                End If
                If Not IsDBNull(rdrTo.GetValue(5)) Then
                    If rdrTo.GetValue(5) < Perc Then
                        ScriviChiave = False
                        checkErr = checkErr + 1
                    End If
                End If
            Else
                Perc = -1
            End If
            ' FisherTest receives reference successes and failures followed by the observed Num
            ' and Den-Num, and its result is used as a p-value.
            pValue = FisherTest(ValoreDec * Numeratori(rdrTo.GetValue(0)), ValoreDec * (Denominatori(rdrTo.GetValue(0)) - Numeratori(rdrTo.GetValue(0))), Num, Den - Num, True, True)
            ' Scoring with Punti = 3: p >= 0.05 earns 3, or 0 when out of limits; 0.01 <= p < 0.05
            ' earns Fix(1.5) = 1, or 1 - 3 = -2; p < 0.01 earns 0, or -3.
            If pValue >= 0.05 Then
                If Den <> 0 Then
                    Perc = Math.Round(Num / Den * 100, 1)
                Else
                    Perc = -1
                End If
                Punti = Punti + rdrTo.GetValue(6) - IIf(ScriviChiave = True, 0, rdrTo.GetValue(6))
                NTestSup = NTestSup + 1
                Ni2 = Ni2 + 1
                Nl2 = Nl2 + rdrTo.GetValue(6) - IIf(ScriviChiave = True, 0, rdrTo.GetValue(6))
                ' Only in this band is one checkErr increment taken back for an out-of-limits
                ' value.
                If ScriviChiave = False Then checkErr = checkErr - 1
                ' The prefix marks the band ("   ", " ! ", "!!!"); the observed percentage is
                ' followed by the reference percentage.
                PrintLine(8, "   " & Format(rdrTo.GetValue(0), "000") & ") " & rdrTo.GetValue(1) & " (" & IIf(Perc <> -1, Perc & "%", "n.d.") & " - " & Math.Round(Numeratori(rdrTo.GetValue(0)) / Denominatori(rdrTo.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(pValue, 3) _
                   & IIf(ScriviChiave = True, "", " *** VALORE FUORI LIMITI ***"))
                ' ScriviChiaviL receives the same points that were just added to Punti, together
                ' with the maximum.
                If actChiaviL = True Then ScriviChiaviL(rdrTo.GetValue(0), Format(numTest, "00"), "A", rdrTo.GetValue(6) - IIf(ScriviChiave = True, 0, rdrTo.GetValue(6)), rdrTo.GetValue(6))
            ElseIf pValue >= 0.01 Then
                If Den <> 0 Then
                    Perc = Math.Round(Num / Den * 100, 1)
                Else
                    Perc = -1
                End If
                Punti = Punti + Fix(rdrTo.GetValue(6) / 2) - IIf(ScriviChiave = True, 0, rdrTo.GetValue(6))
                NTestSup = NTestSup + 1
                Ni2 = Ni2 + 1
                Nl2 = Nl2 + Fix(rdrTo.GetValue(6) / 2) - IIf(ScriviChiave = True, 0, rdrTo.GetValue(6))
                PrintLine(8, " ! " & Format(rdrTo.GetValue(0), "000") & ") " & rdrTo.GetValue(1) & " (" & IIf(Perc <> -1, Perc & "%", "n.d.") & " - " & Math.Round(Numeratori(rdrTo.GetValue(0)) / Denominatori(rdrTo.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(pValue, 3) _
                   & IIf(ScriviChiave = True, "", " *** VALORE FUORI LIMITI ***"))
                If actChiaviL = True Then ScriviChiaviL(rdrTo.GetValue(0), Format(numTest, "00"), "A", Fix(rdrTo.GetValue(6) / 2) - IIf(ScriviChiave = True, 0, rdrTo.GetValue(6)), rdrTo.GetValue(6))
            Else
                If Den <> 0 Then
                    Perc = Math.Round(Num / Den * 100, 1)
                Else
                    Perc = -1
                End If
                ' Checks below 0.01 do not count as passed: NTestSup and Ni2 stay unchanged.
                Punti = Punti - IIf(ScriviChiave = True, 0, rdrTo.GetValue(6))
                Nl2 = Nl2 - IIf(ScriviChiave = True, 0, rdrTo.GetValue(6))
                PrintLine(8, "!!!" & Format(rdrTo.GetValue(0), "000") & ") " & rdrTo.GetValue(1) & " (" & IIf(Perc <> -1, Perc & "%", "n.d.") & " - " & Math.Round(Numeratori(rdrTo.GetValue(0)) / Denominatori(rdrTo.GetValue(0)) * 100, 1) & "%)" & " p-value: " & Math.Round(pValue, 3) _
                   & IIf(ScriviChiave = True, "", " *** VALORE FUORI LIMITI ***"))
                If actChiaviL = True Then ScriviChiaviL(rdrTo.GetValue(0), Format(numTest, "00"), "A", -IIf(ScriviChiave = True, 0, rdrTo.GetValue(6)), rdrTo.GetValue(6))
            End If
            ' DoEvents lets the form repaint and the progress bar advance during a long loop.
            System.Windows.Forms.Application.DoEvents()
        Loop

        ' Box 0 shows the checks passed in this test and box 1 shows the rest, both computed from
        ' the entry snapshots.
        txtObj(0, numTest).Text = NTestSup - Nt2
        txtObj(1, numTest).Text = NTest - NTestSup - (Nt - Nt2)

        txtObj(0, numTest).BackColor = Color.Honeydew
        txtObj(1, numTest).BackColor = Color.LavenderBlush

        ' Stampo la sfilza dei Check:
        PrintLine(8, "")
        ' The report shows passed checks against checks run, then points earned against points
        ' possible, for this test only.
        PrintLine(8, "Test superati: " & Ni2 & "/" & NTest - Nt & " (benchmark: " & Nl2 & "/" & PuntiPoss - NI & ")")
        TestNome(numTest) = "Test " & numTest & ". Topografia (IV cifra)"
        ' The gap is the points this test could have earned but did not.
        TestGap(numTest) = PuntiPoss - NI - Nl2
        pBar.Value = pBar.Maximum
        lbltsCommento.Text = ""
        System.Windows.Forms.Application.DoEvents()
        checkAcc = checkAcc + Nl2
        checkAccT = checkAccT + PuntiPoss - NI

        FileClose(8)

        rdrTo.Close()
        Test01 = True
        Exit Function

' When ErrGest returns True, Resume retries the failing statement; otherwise resources are closed
' and the function returns its default False.
ErrTest01:
        Dim StrErr As String = "ErrTest01"
        If ErrGest(StrErr) Then
            Resume
        Else
            FileClose(8)
            If Not rdrTo Is Nothing Then rdrTo.Close()
            Exit Function
        End If

    End Function

End Class
