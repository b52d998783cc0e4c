' Runs the data-quality checks ticked on the form, writes a text report to a file the user picks
' and shows summary scores and status images on the form. The click handler first clears the grid
' and the shared counters. It then calls SistemaPesi to set the registry code and zone weight,
' checks the trend tests and asks for the output file. Next it writes the report header, runs each
' ticked TestNN routine in checkbox order and reads the counters back to build percentages, images
' and a ranking sorted by gap. When actChiaviL is set, it also derives interpretation-key weights
' in database tables and appends them to the report.
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic

Partial Public Class frmAnalisi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each step that returns False or is cancelled ends the handler early, so the results frame
    ''' stays hidden and the report button stays disabled.
    ''' </summary>
    Private Sub btsOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btsOk.Click

        ' On any runtime error control jumps to errGestione; if the form is visible and ErrGest
        ' returns True, Resume retries the failing statement, otherwise the handler just ends.
        On Error GoTo errGestione

        Dim i As Integer, j As Integer
        ' ValoreX and ValoreY are the swap temporaries for the gap sort near the end.
        Dim ValoreX As Long
        Dim ValoreY As String
        Dim desCom As String, desAcc As String, desTot As String
        ' 07.03.2013
        Dim K As Integer, P As Integer

        Dim TestSelezionato As Boolean

        ' The frame is shown again only at the end of a successful run.
        FrameRis.Visible = False

        SistemaExtra = SistemaExtraSQL()

        TestSelezionato = False   'verificare che almeno un test sia stato selezionato

        ' SistemaPesi must run before the tests because it sets actRT and actPeso from the
        ' registry and zone combo boxes.
        SistemaPesi()

        ' reset punteggi e flag
        checkAcc = 0
        ' The counters ending in T are the denominators for accuracy and completeness; while they
        ' stay zero the form shows "n.d.".
        checkAtt = 0
        checkErr = 0
        checkErrDco = 0
        checkErrG = 0
        checkAccT = 0
        checkAttT = 0

        lbltsCommento.Text = ""

        btsVisualizzaReport.Enabled = False

        Dim objIndex As Integer

        ' reset della tabella
        For objIndex = 1 To 19
            ' Rows 1 to 19 of the grid match checkboxes chkObj(1) to chkObj(19). Zeroing TestGap
            ' and clearing TestNome makes tests that do not run sort to the bottom of the ranking.
            txtObj(0, objIndex).Text = ""
            txtObj(1, objIndex).Text = ""
            txtObj(0, objIndex).BackColor = Me.BackColor
            txtObj(1, objIndex).BackColor = Me.BackColor

            TestNome(objIndex) = ""
            TestGap(objIndex) = 0
            If chkObj(objIndex).CheckState = CheckState.Checked Then TestSelezionato = True
        Next

        txtSiTot.Text = ""
        txtNoTot.Text = ""
        txtSiTot.BackColor = Me.BackColor
        txtNoTot.BackColor = Me.BackColor

        ' modificato 19.09.2012
        Application.DoEvents()

        ' The grid is already cleared at this point, so the form shows an empty table even when
        ' nothing was selected.
        If Not TestSelezionato Then
            MsgBox("Indicare almeno un test da eseguire", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' check preliminari per i trend.
        If _chkTest_8.CheckState = CheckState.Checked Or _chkTest_9.CheckState = CheckState.Checked Or _chkTest_13.CheckState = CheckState.Checked Or _chkTest_16.CheckState = CheckState.Checked Then
            ' CheckTrend runs only when test 8, 9, 13 or 16 is ticked; a False result stops the
            ' run before the save dialog opens.
            If Not CheckTrend() Then
                Exit Sub
            End If
        End If

        My.Forms.frmMain.ConFinDiaSave.Title = "Selezionare la destinazione del file di output"
        My.Forms.frmMain.ConFinDiaSave.Filter = "File output (*.txt)|*.txt"

        ' Left returns the whole of strTabCasi when it is shorter than three characters.
        My.Forms.frmMain.ConFinDiaSave.FileName = VB.Left(strTabCasi, 3) & "_" & cmbZona.Text & ".txt"

        ' Cancel keeps the suggested name in the dialog, so it is told apart by the dialog's result.
        If My.Forms.frmMain.ConFinDiaSave.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

        ' An empty name after OK also stops the run, before the score counters are reset and
        ' before any file is created.
        If My.Forms.frmMain.ConFinDiaSave.FileName <> "" Then
            NomeFileOut = My.Forms.frmMain.ConFinDiaSave.FileName
        Else
            Exit Sub
        End If

        ' reset punteggi e flag
        Punti = 0
        ' Punti and PuntiPoss feed BENCHMARK TOTALE; NTest and NTestSup give the passed/total
        ' count.
        PuntiPoss = 0
        NTest = 0
        NTestSup = 0

        Dim DataInizio As Double

        ' Closing file number 8 first releases it if an earlier aborted run left it open; Output
        ' mode then truncates any existing file.
        FileClose(8)

        FileOpen(8, NomeFileOut, OpenMode.Output)

        PrintLine(8, "CONTROLLO DATI")
        PrintLine(8, "versione " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build)
        PrintLine(8, "Anni di diagnosi: " & txtAnno1.Text & "-" & txtAnno2.Text)
        PrintLine(8, "Registro: " & cmbRT.Text)
        PrintLine(8, "Aggiustamento: " & cmbZona.Text)
        ' actAuto True takes precedence over actRTS; otherwise "" gives Manuale, "1" and "2" give
        ' the specialised types, and any other value prints an empty type.
        PrintLine(8, "Tipo RT: " & IIf(actAuto = True, "Automatizzato", IIf(actRTS = "", "Manuale", IIf(actRTS = "1", "Specializzato Mammella", IIf(actRTS = "2", "Specializzato Colon-retto", "")))))
        PrintLine(8, "Follow-up al 31/12/" & actFoll)

        PrintLine(8, "Esclusioni: " & IIf(actEsclC = True, " *Cute baso-squamocellulari* ", "") & IIf(actEsclV = True, " *!!!Vescica non infiltranti!!!* ", "") & IIf(actEsclE = True, " *!!!Encefalo non infiltranti!!!* ", "") & IIf(actEsclM = True, " *!!!M9950+!!!* ", ""))

        ' Timer counts seconds since midnight; it is subtracted from the end time to get the run
        ' duration.
        DataInizio = DateAndTime.Timer

        ' An actCorr outside 0 to 2 prints no correction line.
        Select Case actCorr
            Case 0
                PrintLine(8, "Fisher Exact Test: nessuna correzione")
            Case 1
                PrintLine(8, "Fisher Exact Test: (a+b)=k(c+d) (k=" & actCorrV & ")")
            Case 2
                PrintLine(8, "Fisher Exact Test: (a+b)=k (k=" & actCorrV & ")")
        End Select

        PrintLine(8, "(" & Today & " - " & TimeOfDay & ")")

        PrintLine(8, "")

        ' The header is closed before the tests run; the results section reopens the file in
        ' Append mode, so the header stays at the top.
        FileClose(8)

        ' actChiaviL is set back to False at the end of a successful run, so the keys are prepared
        ' only for a run where it has been set again.
        If actChiaviL Then
            InizializzaChiaviL()
        End If

        ' Tests run in checkbox order 1 to 19, and the first one that returns False stops
        ' everything after it, including the summary.
        If chkObj(1).CheckState = CheckState.Checked Then
            If Not Test01() Then
                Exit Sub
            End If
        End If

        If chkObj(2).CheckState = CheckState.Checked Then
            If Not Test02(True, False) Then
                Exit Sub
            End If
        End If

        If chkObj(3).CheckState = CheckState.Checked Then
            If Not Test03(True, False) Then
                Exit Sub
            End If
        End If

        If chkObj(4).CheckState = CheckState.Checked Then
            If Not Test04(False, True) Then
                Exit Sub
            End If
        End If

        If chkObj(5).CheckState = CheckState.Checked Then
            If Not Test05(False, False) Then
                Exit Sub
            End If
        End If

        If chkObj(6).CheckState = CheckState.Checked Then
            If Not Test06(True, False) Then
                Exit Sub
            End If
        End If

        If chkObj(7).CheckState = CheckState.Checked Then
            If Not Test07(False, False) Then
                Exit Sub
            End If
        End If

        If chkObj(8).CheckState = CheckState.Checked Then
            If Not Test08() Then
                Exit Sub
            End If
        End If

        If chkObj(9).CheckState = CheckState.Checked Then
            If Not Test09() Then
                Exit Sub
            End If
        End If

        If chkObj(10).CheckState = CheckState.Checked Then
            If Not Test10() Then
                Exit Sub
            End If
        End If

        If chkObj(11).CheckState = CheckState.Checked Then
            If Not Test11(False, False) Then
                Exit Sub
            End If
        End If

        If chkObj(12).CheckState = CheckState.Checked Then
            If Not Test12() Then
                Exit Sub
            End If
        End If

        If chkObj(13).CheckState = CheckState.Checked Then
            If Not Test13() Then
                Exit Sub
            End If
        End If

        If chkObj(14).CheckState = CheckState.Checked Then
            If Not Test14() Then
                Exit Sub
            End If
        End If

        If chkObj(15).CheckState = CheckState.Checked Then
            If Not Test15(False, False) Then
                Exit Sub
            End If
        End If

        If chkObj(16).CheckState = CheckState.Checked Then
            If Not Test16bis() Then
                Exit Sub
            End If
        End If

        If chkObj(17).CheckState = CheckState.Checked Then
            If Not Test17(True, False) Then
                Exit Sub
            End If
        End If

        If chkObj(18).CheckState = CheckState.Checked Then
            If Not Test18(True, False) Then
                Exit Sub
            End If
        End If

        If chkObj(19).CheckState = CheckState.Checked Then
            If Not Test19(True, False) Then
                Exit Sub
            End If
        End If

        txtSiTot.Text = NTestSup
        ' Failed checks are the total minus the passed ones, for example 19 run with 15 passed
        ' shows 4.
        txtNoTot.Text = NTest - NTestSup

        txtSiTot.BackColor = Color.Honeydew
        txtNoTot.BackColor = Color.LavenderBlush

        desAcc = "n.d."
        ' Image 2 marks the lowest band and image 0 the highest. For example, checkAcc 80 of
        ' checkAccT 100 gives 0.80: not below 0.75 but below 0.85, so image 1 and "80%".
        If checkAccT > 0 Then
            ' modificato 06/05/2012
            If checkAcc / checkAccT < 0.75 Then
                picAcc.Image = imgList.Images(2)
            ElseIf checkAcc / checkAccT < 0.85 Then
                picAcc.Image = imgList.Images(1)
            Else
                picAcc.Image = imgList.Images(0)
            End If

            ' desAcc holds the accuracy percentage, which is shown in lblAcc.
            desAcc = Math.Round(100 * (checkAcc / checkAccT), 1) & "%"
        End If

        desCom = "n.d."
        ' Completeness below 80% shows image 2 and below 90% shows image 1. desCom holds this
        ' percentage for lblCom.
        If checkAttT > 0 Then
            If checkAtt / checkAttT < 0.8 Then
                picCom.Image = imgList.Images(2)
            ElseIf checkAtt / checkAttT < 0.9 Then
                picCom.Image = imgList.Images(1)
            Else
                picCom.Image = imgList.Images(0)
            End If

            desCom = Math.Round(100 * (checkAtt / checkAttT), 1) & "%"
        End If

        desTot = "n.d."

        ' nuovo obbiettivo 12.11.2014
        ' presuppone picTot correttamente risettata
        If PuntiPoss > 0 Then
            ' For example, Punti 85 of PuntiPoss 100 gives 0.85: not below 0.825 but below 0.875,
            ' so image 1 and "85%".
            If Punti / PuntiPoss < 0.825 Then 'cambiata soglia 21.01.2015
                picTot.Image = imgList.Images(2)
            ElseIf Punti / PuntiPoss < 0.875 Then 'cambiata soglia 21.01.2015
                picTot.Image = imgList.Images(1)
            Else
                picTot.Image = imgList.Images(0)
            End If

            desTot = Math.Round(100 * (Punti / PuntiPoss), 1) & "%"
        End If

        ' modificato il 06/05/2012: default errori: 0 -> verde, > 0 -> giallo 
        If checkErr + checkErrG > 30 Then
            ' Ordinary and severe out-of-range counts are added together: 0 gives image 0, 1 to 30
            ' give image 1 (for example 12), and more than 30 give image 2.
            picErr.Image = imgList.Images(2)
        ElseIf checkErr + checkErrG > 0 Then
            picErr.Image = imgList.Images(1)
        Else
            picErr.Image = imgList.Images(0)
        End If

        ' ordinamento dei test per gap decrescente
        For j = 1 To 18
            For i = j + 1 To 19
                If TestGap(j) < TestGap(i) Then
                    ValoreX = TestGap(j)
                    TestGap(j) = TestGap(i)
                    TestGap(i) = ValoreX
                    ValoreY = TestNome(j)
                    TestNome(j) = TestNome(i)
                    TestNome(i) = ValoreY
                End If
            Next
        Next

        Application.DoEvents()

        ' Reopened in Append mode so the results follow the header.
        FileOpen(8, NomeFileOut, OpenMode.Append)

        PrintLine(8, "")
        PrintLine(8, "ESITO TEST")
        PrintLine(8, "----------")
        PrintLine(8, "VERIFICHE SUPERATE: " & NTestSup & "/" & NTest)
        ' The file shows two decimals while the labels show one; with no possible points the file
        ' prints "n.d.".
        PrintLine(8, "BENCHMARK TOTALE: " & IIf(PuntiPoss > 0, Math.Round(100 * (Punti / PuntiPoss), 2) & "%", desTot) & " (" & Punti & "/" & PuntiPoss & ")")
        lblTot.Text = desTot
        PrintLine(8, "ACCURATEZZA: " & IIf(checkAccT > 0, Math.Round(100 * (checkAcc / checkAccT), 2) & "%", desAcc))
        lblAcc.Text = desAcc
        PrintLine(8, "COMPLETEZZA: " & IIf(checkAttT > 0, Math.Round(100 * (checkAtt / checkAttT), 2) & "%", desCom))
        lblCom.Text = desCom
        PrintLine(8, "VALORI FUORI LIMITI:  " & (checkErr + checkErrG))
        PrintLine(8, "VALORI FUORI LIMITI GRAVI:  " & checkErrG)
        lblErr.Text = checkErr + checkErrG

        pBar.Value = 0

        If checkErrDco > 0 Then
            PrintLine(8, "(ATTENZIONE: DCO FUORI LIMITE: " & checkErrDco & ")")
        End If

        PrintLine(8, "")
        PrintLine(8, "TEST PIU' RILEVANTI:")
        For j = 1 To 19
            ' All 19 slots are printed, including tests that did not run, which show gap 0 and an
            ' empty name.
            PrintLine(8, j & " - (-" & TestGap(j) & ") " & TestNome(j))
        Next

        If actChiaviL Then
            ' scelte le N Chiavi Interpretative.
            ' Calcolare la Somma Atteso e la somma Puntuale
            ' Se sono nulle, mettere il valore intero dell'ATTESO_TOTALE dei test eseguito in tutti i casi a 0.
            ' Se non sono nulle allora calcolare per ciascun testItem il rapporto Atteso / SommaAtteso (naturalmente se e' maggiore di zero).
            ' Moltiplicare per 100 e troncare all'intero.
            ' Si ottiene PESO_MODIFICATO
            '  METTERE UPDATE PESO_MODIFICATO = TRONCA(PUNTEGGIO_ATTESO/SOMMA_PUNTEGGIO_ATTESO*PUNTAGGIO_PESO ; 2)
            ' Ovviamente il PESO_RELATIVO e PESO ASSOLUTO e' nullo se PUNTEGGIO_ATTESO e' zero
            ' Qua mettiamo il PESO_ASSOLUTO.
            ' METTERE UPDATE PESO_RELATIVO = TRONCA(PUNTEGGIO_PUNTUALE / SOMMA_PUNTEGGIO * 1000 ; 2)
            ' E' necessario un GROUP BY C
            ' Lista delle chiavi di lettura, ordinare per ordine decrescente di peso  e di descrizione.

            ' calcolo delle formule

            Dim Qry As New OleDbCommand("SELECT Valore, Peso, Sum(Atteso), Sum(Gap) FROM cfgTestInterpretazioni WHERE Atteso is not null and Gap is not null  GROUP BY Valore, Peso", db)
            ' Groups cfgTestInterpretazioni by Valore and Peso and sums Atteso and Gap; reader
            ' columns 0 to 3 are Valore, Peso, Sum(Atteso) and Sum(Gap).
            Dim Letto As OleDbDataReader
            Letto = Qry.ExecuteReader
            Dim UpQry As OleDbCommand
            ' moltiplicazione in commento perche'
            'Gap * (P - Atteso) = Peso * Atteso
            'Gap * P = Peso * Atteso
            ' ripristino del 14.03.2013
            While Letto.Read
                ' Each group sets ValorePuntuale = Fix(Gap sum × Peso / 100) and ValoreAtteso =
                ' Fix(Atteso sum × Peso / 100); for example, a Gap sum of 250 with Peso 40 gives
                ' 100. If one Valore appears with two Peso values, the later group's update
                ' overwrites the earlier one.
                UpQry = New OleDbCommand("UPDATE cfgInterpretazioni SET ValorePuntuale=" & Fix(Letto.GetValue(3) * Letto.GetValue(1) / 100) & ", " & "ValoreAtteso=" & Fix(Letto.GetValue(2) * Letto.GetValue(1) / 100) & " " & "WHERE strCodInterpretazione=?", db)
                UpQry.Parameters.AddWithValue("@cod", Letto.GetValue(0))
                UpQry.ExecuteNonQuery()
            End While
            ' The reader is closed before the scalar queries that follow on the same connection.
            Letto.Close()
            Qry = New OleDbCommand("SELECT Sum(ValoreAtteso)  FROM cfgInterpretazioni", db)
            K = Qry.ExecuteScalar
            Qry = New OleDbCommand("SELECT Sum(ValorePuntuale)  FROM cfgInterpretazioni", db)
            ' The total of ValorePuntuale over the whole table, used as the denominator for the
            ' absolute weights below.
            P = Qry.ExecuteScalar
            Qry = New OleDbCommand("SELECT strCodInterpretazione, ValorePuntuale, ValoreAtteso  FROM cfgInterpretazioni WHERE ValorePuntuale is not null and ValoreAtteso is not null", db)
            Letto = Qry.ExecuteReader
            While Letto.Read
                ' Relative weight is per mille of the expected value. For example, Puntuale 100
                ' and Atteso 200 give 500. An expected value of zero leaves it null.
                If Letto.GetValue(2) <> 0 Then
                    UpQry = New OleDbCommand("UPDATE cfgInterpretazioni SET ValoreRelativo=" & Fix(Letto.GetValue(1) / Letto.GetValue(2) * 1000) & " WHERE strCodInterpretazione=?", db)
                    UpQry.Parameters.AddWithValue("@cod", Letto.GetValue(0))
                    UpQry.ExecuteNonQuery()
                End If
            End While
            Letto.Close()

            ' stampa classifica di gravita'

            PrintLine(8, "")
            PrintLine(8, "CHIAVI DI LETTURA (PESI ASSOLUTI):")
            Qry = New OleDbCommand("SELECT strDescrizione, ValorePuntuale  FROM cfgInterpretazioni WHERE ValorePuntuale is not null ORDER BY ValorePuntuale DESC", db)
            Letto = Qry.ExecuteReader
            While Letto.Read
                ' Absolute weight is per mille of the total P. For example, 100 out of 400 gives
                ' 250. A total of zero gives 0.
                PrintLine(8, " (" & IIf(P <> 0, Fix(Letto.GetValue(1) / P * 1000), 0) & ") " & Letto.GetValue(0))
                ' non serve il ciclo sul timer
            End While
            Letto.Close()
            PrintLine(8, "")
            PrintLine(8, "CHIAVI DI LETTURA (PESI RELATIVI):")
            Qry = New OleDbCommand("SELECT strDescrizione, ValoreRelativo  FROM cfgInterpretazioni WHERE ValoreRelativo is not null ORDER BY ValoreRelativo DESC", db)
            Letto = Qry.ExecuteReader
            While Letto.Read
                ' Relative weights are printed as stored, highest first; rows whose expected value
                ' was zero were not given a relative weight above and are left out.
                PrintLine(8, " (" & Letto.GetValue(1) & ") " & Letto.GetValue(0))
                ' non serve il ciclo sul timer
            End While
            Letto.Close()

        End If      ' chiave di lettura

        lbltsCommento.Text = ""

        ' The report button is enabled only here, after every selected test has passed its return
        ' check.
        btsVisualizzaReport.Enabled = True
        btsVisualizzaReport.Visible = True
        Application.DoEvents()

        FrameRis.Visible = True

        Dim durata As Double

        durata = DateAndTime.Timer - DataInizio

        PrintLine(8, "")
        ' Minutes appear only above 60 seconds; for example, 135.4 gives Int(135.4/60) = 2, then
        ' Int(135.4 − 120) = 15, printed as 2'15s.
        PrintLine(8, "(durata dell'elaborazione: " & IIf(durata > 60, Int(durata / 60) & "'", "") & Int(durata - Int(durata / 60) * 60) & "s)")

        FileClose(8)

        MsgBox("Elaborazione finita!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)

        ' Settings are saved only after a successful run.
        ScriviSettaggiINI()

        ' Cleared so that the key calculation does not repeat unless it is requested again.
        actChiaviL = False


        Exit Sub

errGestione:

        If Me.Visible Then
            If ErrGest("errok") Then
                Resume
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets actRT from the registry chosen in cmbRT by looking it up in cfgRegistri on dbCon, and
    ''' sets actPeso from the zone chosen in cmbZona.
    ''' </summary>
    Private Sub SistemaPesi()

        ' routine creata per correggere l'AGGIUSTAMENTO in base alle modifiche del 12.11.2014
        ' si basa sulla traduzione della riga di registro

        On Error GoTo errGestione

        ' "00" stays when no registry is chosen or the description has no match in cfgRegistri.
        actRT = "00"

        If cmbRT.Text <> "(nessuno)" Then
            Dim cmQry As New OleDbCommand("SELECT idrt FROM cfgRegistri WHERE Descr=? ", dbCon)
            cmQry.Parameters.AddWithValue("@descr", cmbRT.Text)
            Dim cmLetto As OleDbDataReader
            cmLetto = cmQry.ExecuteReader
            If cmLetto.Read Then
                actRT = cmLetto("idrt")
            End If
            cmLetto.Close()
        End If

        actPeso = 0

        ' UCase makes the zone match ignore case; an unrecognised zone keeps weight 0, the same as
        ' ITALIA.
        Select Case UCase(cmbZona.Text)
            Case "ITALIA"
                actPeso = 0
            Case "NORD"
                actPeso = 1
            Case "CENTRO"
                actPeso = 2
            Case "SUD"
                actPeso = 3
        End Select

        Exit Sub

errGestione:

        ' When ErrGest returns True the failing statement is retried; otherwise the routine ends
        ' with actRT and actPeso as they were set up to the error.
        If ErrGest("errSistemaPesi") Then
            Resume
        End If

    End Sub

End Class
