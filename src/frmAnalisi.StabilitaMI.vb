' Scores test 9 by checking, for each check row of the test table, whether the yearly ratio of
' summed deaths to matching data rows stays stable across the trend years typed in the form. For
' every check and year it fills a small array with a percentage and two pairs of bounds, then
' compares every pair of years. It awards full, half or no points and appends one line per check
' to the file open on channel 8. The shared counters NTest, NTestSup and PuntiPoss are copied at
' the start, so only this test's share is shown and stored at the end.
Option Explicit On

Imports System.Data.OleDb

Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form


    Public Function Test09() As Boolean
        Dim cmd As OleDbCommand, dbRead As OleDbDataReader, ann As Integer, Anno As Integer, ObjN As Integer
        Dim n1 As Single, n2 As Single, d1 As Single, d2 As Single
        Dim aUnique As Boolean, aUpper As Boolean, aLower As Boolean, aLastUpper As Boolean, ditn As String
        Dim cntMorti As Object
        Dim ditMorti As Integer, ditDati As Integer, PuntiPossP As Integer
        ' First index is the level (1 uses 2.5/100, 2 uses 0.5/100), second is low bound,
        ' percentage, high bound, third is the year offset; only level 1 gets a percentage.
        Dim ditarr(2, 3, 5) As Single, NTestP As Integer, NTestSupP As Integer
        Dim ObjAtt As Integer, ObjAttP As Integer

        On Error GoTo errTest09

        FileOpen(8, NomeFileOut, OpenMode.Append)
        PrintLine(8, "")
        PrintLine(8, "ANALISI DELLA STABILITA' DEL RAPPORTO M/I:")

        ObjN = 9

        'recupero informazioni sui test!!
        ObjAtt = 0 'n. test superati
        ' Snapshots of the running totals, subtracted at the end to isolate this test's figures.
        ObjAttP = 0 'n. punti positivi
        PuntiPossP = PuntiPoss
        NTestP = NTest
        NTestSupP = NTestSup
        cmd = New OleDbCommand("SELECT NCheck,Descrizione,SQLNUM,SQLDEN,Punti FROM tblTest" & Format(ObjN, "00") & SistemaExtra & " ORDER BY NCheck", dbCon)
        dbRead = cmd.ExecuteReader()
        cmd = New OleDbCommand("SELECT count(*) FROM tblTest" & Format(ObjN, "00"), dbCon)
        ' The count omits SistemaExtra, while the progress value is set from NCheck, so NCheck
        ' values must stay within this count.
        pBar.Maximum = cmd.ExecuteScalar
        pBar.Visible = True
        lbltsCommento.Text = chkObj(ObjN).Text

        'ciclo su tutti i check
        While dbRead.Read
            NTest += 1
            PuntiPoss += dbRead.GetValue(4)
            pBar.Value = dbRead.GetValue(0)

            aUnique = False

            For Anno = txtTrend1.Text To txtTrend2.Text
                ' SQLNUM and SQLDEN are inserted verbatim as WHERE conditions; ANN is compared as
                ' text.
                cmd = New OleDbCommand("SELECT SUM(NUM) FROM tblMorti WHERE ANN='" & Anno & "'" & " AND (" & dbRead.GetValue(2) & ")", db)
                cntMorti = cmd.ExecuteScalar
                If Not IsDBNull(cntMorti) Then
                    ditMorti = cntMorti
                Else
                    ditMorti = 0
                End If

                cmd = New OleDbCommand("SELECT count(IDC) FROM tblDati WHERE ANN='" & Anno & "' " & " AND (" & dbRead.GetValue(3) & ")", db)
                ditDati = cmd.ExecuteScalar
                ' Capping keeps the ratio at or below 100% when deaths exceed matching data rows.
                If ditMorti > ditDati Then
                    ditMorti = ditDati
                End If

                ' Year offset starts at 1, e.g. trend 2015–2019 gives offsets 1 to 5, the largest
                ' the array holds.
                ditarr(1, 1, Anno - CInt(txtTrend1.Text) + 1) = DiffPropLow(ditDati, ditMorti, 2.5 / 100)
                ditarr(2, 1, Anno - CInt(txtTrend1.Text) + 1) = DiffPropLow(ditDati, ditMorti, 0.5 / 100)

                ' -1 marks a year with no data rows and is printed as " - ".
                If ditDati = 0 Then
                    ditarr(1, 2, Anno - CInt(txtTrend1.Text) + 1) = -1
                Else
                    ditarr(1, 2, Anno - CInt(txtTrend1.Text) + 1) = Math.Round(ditMorti / ditDati * 100, 1)
                End If

                ditarr(1, 3, Anno - CInt(txtTrend1.Text) + 1) = DiffPropHigh(ditDati, ditMorti, 2.5 / 100)
                ditarr(2, 3, Anno - CInt(txtTrend1.Text) + 1) = DiffPropHigh(ditDati, ditMorti, 0.5 / 100)
            Next


            'trovo i rapporti estremi
            ditn = ""
            aUpper = True
            aLastUpper = True
            aLower = True
            aUnique = True
            ' Years are walked from last to first and each text is prepended, so ditn ends in
            ' chronological order.
            For ann = CInt(txtTrend2.Text) - CInt(txtTrend1.Text) + 1 To 1 Step -1
                For Anno = 1 To CInt(txtTrend2.Text) - CInt(txtTrend1.Text) + 1
                    If Anno <> ann Then
                        n1 = ditarr(1, 1, ann)
                        n2 = ditarr(1, 1, Anno)
                        d1 = ditarr(1, 3, ann)
                        d2 = ditarr(1, 3, Anno)
                        ' Two ranges overlap when each low bound is at most the other's high
                        ' bound, e.g. [10,20] and [15,30] overlap, while [10,20] and [22,30] do
                        ' not; And binds tighter than Or.
                        If Not ((n1 <= d2) And (n2 <= d1) Or ((d1 >= n2) And (d2 >= n1))) Then
                            aUnique = False
                            n1 = ditarr(2, 1, ann)
                            n2 = ditarr(2, 1, Anno)
                            d1 = ditarr(2, 3, ann)
                            d2 = ditarr(2, 3, Anno)
                            ' Only pairs that fail at the 2.5/100 level are retested with the
                            ' wider 0.5/100 bounds.
                            If Not ((n1 <= d2) And (n2 <= d1) Or ((d1 >= n2) And (d2 >= n1))) Then
                                aLastUpper = False
                            End If
                        End If
                    End If
                Next
                ' The flags are not reset per year, so once a pair fails, this year and every
                ' earlier one get a "*".
                If ((aUnique = False) Or (aLastUpper = False)) Then
                    ditn = "" & IIf(ditarr(1, 2, ann) = -1, " - ", "*" & ditarr(1, 2, ann)) & "% " & ditn
                Else
                    ditn = "" & IIf(ditarr(1, 2, ann) = -1, " - ", "" & ditarr(1, 2, ann)) & "% " & ditn
                End If
            Next

            If aUnique = False Then aLower = False
            If aLastUpper = False Then aUpper = False

            ' All years overlapping at 2.5/100 earns full points; overlap only at 0.5/100 earns
            ' half; otherwise none.
            If aLower = True Then
                Punti += dbRead.GetValue(4)

                'aggiorno il totale test superati per tipo datazione
                NTestSup += 1
                ObjAtt += 1
                ObjAttP += dbRead.GetValue(4)
                PrintLine(8, "   " & Format(dbRead.GetValue(0), "000") & ") " & dbRead.GetValue(1) & " (" & ditn & ")")
                If actChiaviL Then
                    Call ScriviChiaviL(dbRead.GetValue(0), Format(ObjN, "00"), "C", dbRead.GetValue(4), dbRead.GetValue(4))
                End If
            Else
                If aUpper = True Then
                    ' Fix truncates, so 5 points become 2.
                    Punti += Fix(dbRead.GetValue(4) / 2)

                    'aggiorno il totale test superati per tipo datazione
                    NTestSup += 1
                    ObjAtt += 1
                    ObjAttP += Fix(dbRead.GetValue(4) / 2)
                    PrintLine(8, " ! " & Format(dbRead.GetValue(0), "000") & ") " & dbRead.GetValue(1) & " (" & ditn & ")")
                    If actChiaviL Then
                        Call ScriviChiaviL(dbRead.GetValue(0), Format(ObjN, "00"), "C", Fix(dbRead.GetValue(4) / 2), dbRead.GetValue(4))
                    End If
                Else
                    PrintLine(8, "!!!" & Format(dbRead.GetValue(0), "000") & ") " & dbRead.GetValue(1) & " (" & ditn & ")")
                    If actChiaviL Then
                        Call ScriviChiaviL(dbRead.GetValue(0), Format(ObjN, "00"), "C", 0, dbRead.GetValue(4))
                    End If
                End If
            End If

            Application.DoEvents()
        End While
        ' Passed and failed counts for this test only, from the differences with the snapshots.
        txtObj(0, ObjN).Text = NTestSup - NTestSupP
        txtObj(1, ObjN).Text = NTest - NTestSup - (NTestP - NTestSupP)

        txtObj(0, ObjN).BackColor = Color.Honeydew
        txtObj(1, ObjN).BackColor = Color.LavenderBlush

        PrintLine(8, "")
        PrintLine(8, "Test superati: " & ObjAtt & "/" & NTest - NTestP & " (benchmark: " & ObjAttP & "/" & PuntiPoss - PuntiPossP & ")")
        pBar.Value = pBar.Maximum
        lbltsCommento.Text = ""
        Application.DoEvents()

        TestNome(ObjN) = "Test " & ObjN & ". Stabilità del rapporto M/I"
        ' Gap is the points this test could give minus the points it gave.
        TestGap(ObjN) = PuntiPoss - PuntiPossP - ObjAttP
        checkAtt += ObjAttP
        checkAttT += PuntiPoss - PuntiPossP
        FileClose(8)

        dbRead.Close()

        Test09 = True

        Exit Function

errTest09:
        ' ErrGest decides whether to retry the failing statement; otherwise the file and reader
        ' are closed and False is returned.
        If ErrGest("errTest09") Then Resume
        FileClose(8)
        If Not dbRead Is Nothing Then dbRead.Close()

        Test09 = False
    End Function

End Class
