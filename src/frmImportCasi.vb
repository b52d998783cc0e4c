Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Public Class frmImport
    Inherits System.Windows.Forms.Form

    Dim FineForm As Boolean
    Dim PrimoClick As Boolean
    Dim PrimaColonna As Integer
    Dim riga As Integer
    Dim flgErrore As Boolean

    Dim flgNascita As Boolean
    Dim flgMorf As Boolean
    Dim flgTop As Boolean
    Dim flgSesso As Boolean

    Private objFrame(3) As System.Windows.Forms.Panel
    ''' <summary>
    ''' The index order is fixed throughout the form: 0 case ID, 1 sex, 2 birth date or age, 3
    ''' diagnosis date, 4 topography, 5 morphology, 6 basis of diagnosis, 7 follow-up date or
    ''' months, 8 vital status, 9 grading. The SELECT in bFine_Click and every GetValue(i) depend on
    ''' it.
    ''' </summary>
    Private cmbImporta(NCAMPI) As System.Windows.Forms.ComboBox
    Private Sub bAnnulla_Click()

        FineForm = True
        Me.Close()
    End Sub

    Private Sub bAvanti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bAvanti.Click


        Dim A As Boolean
        Dim B As Integer
        Dim C As Integer


        For B = 0 To 0
            ' With two panels, only panel 0 can move forward. Elabora is enabled on arrival only
            ' if all ten columns are mapped.
            If Me.objFrame(B).Visible Then
                Me.objFrame(B + 1).Visible = True
                Me.objFrame(B).Visible = False
                Me.bIndietro.Enabled = True
                Me.bAvanti.Enabled = False
                Select Case B
                    Case 0
                        A = True
                        For C = 0 To NCAMPI
                            If cmbImporta(C).Text = "" Then
                                A = False

                            End If
                        Next
                        Me.bFine.Enabled = A
                    Case 1

                End Select
                Exit For
            End If
        Next B
    End Sub

    Private Sub bEsci_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bEsci.Click

        FileClose(8)
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub bFine_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bFine.Click

        On Error GoTo errElabora
        Dim i As Integer
        Dim SQL As String 'istruzione sql
        Dim cmdToExecute As OleDbCommand
        Dim rdExt As OleDbDataReader
        Dim rsExt As OleDbDataReader
        Dim MaxVal As Object
        Dim AnnoFollow As String
        Dim esito As String

        Dim Ticks As Integer
        Dim Saltati As Integer
        Dim Motivo As String
        Dim strIdCaso As String
        Dim eta As Integer
        Dim AnnoRif As String
        ' This local hides the form field flgNascita, and the field is not read or changed
        ' anywhere in this method.
        Dim flgNascita As Boolean
        Dim nTicks As Integer
        Dim Fascia As String
        Dim Sesso As String
        Dim topo1 As String
        Dim topo2 As String
        Dim morfo1 As String
        Dim morfo2 As String
        Dim BasDia As String
        Dim Grading As String
        Dim nAnni As Integer
        Dim Fine As Single
        Dim FineInVita As String


        Dim nErrori As Integer

        Me.bEsci.Enabled = False
        Me.bAvanti.Enabled = False
        Me.bIndietro.Enabled = False

        ' The caption "Stop" means an import is running. This branch only unlocks the controls and
        ' returns, and the running loop notices the caption change after its current row.
        If Not (bFine.Text = "Elabora") Then
            bFine.Text = "Elabora"
            For i = 0 To NCAMPI
                cmbImporta(i).Enabled = True
            Next i
            Command2.Enabled = True
            If txtSQL.Visible = True Then
                txtSQL.Enabled = True
            End If
            Exit Sub
        Else
            ' The year range is reset before scanning so that it reflects only this import.
            My.Settings.Casi_AnnoMin = "9999"
            My.Settings.Casi_AnnoMax = "0"
            My.Settings.Casi_Tabella = lstTabella.SelectedItem.ToString
            strTabCasi = lstTabella.SelectedItem.ToString
            AnnoMin = "9999"
            AnnoMax = "0"
            bFine.Text = "Stop"
            For i = 0 To NCAMPI
                cmbImporta(i).Enabled = False
            Next i
            Command2.Enabled = False
            If txtSQL.Visible = True Then
                txtSQL.Enabled = False
            End If
        End If

        Saltati = 0
        Importati = 0
        lblComment.Text = "preparazione in corso..."
        pBar.Visible = True
        System.Windows.Forms.Application.DoEvents()
        pBar.Minimum = 0
        pBar.Maximum = 1000
        ' Every run empties tblDati first, so the table holds only the cases of the last run,
        ' including a partial one if it was stopped.
        SQL = "DELETE * FROM tblDati"
        cmdToExecute = New OleDbCommand(SQL, db)
        cmdToExecute.ExecuteNonQuery()
        pBar.Value = 5
        System.Windows.Forms.Application.DoEvents()

        lblComment.Text = "estrazione della casistica in corso..."
        System.Windows.Forms.Application.DoEvents()
        ' The count uses the same WHERE filter as the main query, so the row count matches the
        ' bar's scale.
        cmdToExecute = New OleDbCommand("SELECT count(*)  " _
                                         & "FROM [" & lstTabella.SelectedItem.ToString & "]" _
                                         & IIf(txtSQL.Text <> "", " WHERE " & txtSQL.Text, ""), dbExt2)

        pBar.Minimum = 0
        Ticks = CInt(cmdToExecute.ExecuteScalar)
        ' One tenth of the bar stands for the preparation steps, and one slot more keeps Maximum
        ' above zero. For 500 rows Maximum is 551 and the bar starts at 50. With no rows Maximum
        ' is 1, which the next check reads as an empty table.
        pBar.Maximum = Ticks + CInt(Ticks / 10) + 1
        pBar.Value = CInt(Ticks / 10)


        System.Windows.Forms.Application.DoEvents()
        If pBar.Maximum = 1 Then
            MsgBox("la tabella " & lstTabella.SelectedItem.ToString & " non sembra avere record.", MsgBoxStyle.Critical)
            ' The controls are unlocked as when a run ends in an error.
            GoTo Sblocca

        End If
        cmdToExecute = New OleDbCommand("SELECT max([" & cmbImporta(2).Text & "]) " _
                                        & "FROM [" & lstTabella.SelectedItem.ToString & "]", dbExt2)


        flgNascita = False
        Dim flgClassi As Boolean = False
        rdExt = cmdToExecute.ExecuteReader
        If rdExt.Read = True Then
            MaxVal = rdExt.GetValue(0)
        Else
            MaxVal = Nothing
        End If
        rdExt.Close()
        ' The type of the age/birth column is decided once, from its maximum over the whole table
        ' and without the user filter. A date means birth dates, so age is computed per row from
        ' the birth and diagnosis dates.
        If flgConvDat(CStr(MaxVal)) Then
            flgNascita = True
        Else
            ' A numeric maximum of 18 or less is taken as the column already holding age classes,
            ' so its values are copied without regrouping. Larger values are treated as ages in
            ' years.
            If MaxVal <= 18 Then
                flgClassi = True

            Else
                flgClassi = False
            End If

        End If

        cmdToExecute = New OleDbCommand("SELECT [" & cmbImporta(0).Text & "], " & _
                                        "[" & cmbImporta(1).Text & "], " & _
                                        "[" & cmbImporta(2).Text & "], " & _
                                        "[" & cmbImporta(3).Text & "], " & _
                                        "[" & cmbImporta(4).Text & "], " & _
                                        "[" & cmbImporta(5).Text & "], " & _
                                        "[" & cmbImporta(6).Text & "], " & _
                                        "[" & cmbImporta(7).Text & "], " & _
                                        "[" & cmbImporta(8).Text & "], " & _
                                        "[" & cmbImporta(9).Text & "] " & _
                                        " FROM [" & lstTabella.SelectedItem.ToString & "]" _
                                        & IIf(txtSQL.Text <> "", " WHERE " & txtSQL.Text, ""), dbExt2)


        nTicks = 0
        rsExt = cmdToExecute.ExecuteReader
        Do While rsExt.Read
            ' This is reset for every row, so a case rejected for a null field is logged with an
            ' empty ID rather than the previous row's ID.
            strIdCaso = ""
            nTicks = nTicks + 1
            pBar.Value = nTicks + CInt(Ticks / 10)
            lblComment.Text = CStr(Importati) & " casi importati / " & CStr(Saltati) & " casi saltati"
            System.Windows.Forms.Application.DoEvents()

            For i = 0 To NCAMPI
                ' Only the first seven fields (0 to 6) are required; a null in follow-up, status
                ' or grading is allowed.
                If IsDBNull(rsExt.Item(i)) And i <= 6 Then
                    Select Case i
                        Case 0
                            Motivo = "ID caso"
                        Case 1
                            Motivo = "sesso"
                        Case 2
                            Motivo = "età/nascita"
                        Case 3
                            Motivo = "data diagnosi"
                        Case 4
                            Motivo = "topografia"
                        Case 5
                            Motivo = "morfologia"
                        Case 6
                            Motivo = "base di diagnosi"
                        Case Else
                            Motivo = "Ignoto"
                    End Select
                    Motivo = "campo " & Motivo & " nullo"

                    GoTo erroreCaso
                End If
            Next i
            Motivo = "ignoto"
            strIdCaso = rsExt.GetValue(0).ToString.Trim
            Sesso = rsExt.GetValue(1).ToString.Trim
            ' Sex is accepted as M or F in either case, or as 1 or 2; anything else rejects the
            ' case.
            If UCase(Sesso) = "M" Then Sesso = "1"
            If UCase(Sesso) = "F" Then Sesso = "2"
            If Not (Sesso = "1") And Not (Sesso = "2") Then
                Motivo = "Campo sesso non valido: " & Sesso
                GoTo erroreCaso
            End If


            ' An unreadable diagnosis date rejects the case. The earliest and latest diagnosis
            ' years are kept in AnnoMin/AnnoMax and in the settings; the start values 9999 and 0
            ' make the first valid year replace both.
            If flgConvDat(CStr(rsExt.GetValue(3))) Then
                AnnoRif = CStr(Year(rsExt.GetValue(3)))
                If Year(rsExt.GetValue(3)) < CDbl(AnnoMin) Then
                    AnnoMin = CStr(Year(rsExt.GetValue(3)))
                    My.Settings.Casi_AnnoMin = AnnoRif
                End If
                If Year(rsExt.GetValue(3)) > CDbl(AnnoMax) Then
                    AnnoMax = CStr(Year(rsExt.GetValue(3)))
                    My.Settings.Casi_AnnoMax = AnnoRif
                End If
            Else
                Motivo = "Campo data diagnosi non valido: " & rsExt.GetValue(3)
                GoTo erroreCaso
            End If

            ' Codes are split by position with no padding: "C509" gives "C50" and "9", and "81403"
            ' gives "8140" and "3". A shorter code such as "C50" gives "C50" and "0".
            topo1 = Strings.Left(rsExt.GetValue(4).ToString.Trim, 3)
            topo2 = Strings.Right(rsExt.GetValue(4).ToString.Trim, 1)
            morfo1 = Strings.Left(rsExt.GetValue(5).ToString.Trim, 4)
            morfo2 = Strings.Right(rsExt.GetValue(5).ToString.Trim, 1)
            BasDia = rsExt.GetValue(6).ToString.Trim
            If Not IsDBNull(rsExt.GetValue(9)) Then
                Grading = rsExt.GetValue(9).ToString.Trim
            Else
                Grading = "9"
            End If

            If flgNascita = True Then

                ' A negative result from ConvDat means no usable age, and the case is rejected.
                If ConvDat(CStr(rsExt.GetValue(2)), CStr(rsExt.GetValue(3))) > -1 Then
                    eta = ConvDat(CStr(rsExt.GetValue(2)), CStr(rsExt.GetValue(3)))
                    ' Age goes into five-year classes: 0–4 is 1, 5–9 is 2, up to 80–84 as 17, and
                    ' 85 or more is 18. For example, 47 gives Fix(9.4) + 1 = 10.
                    If eta >= 85 Then
                        eta = 18
                    Else
                        eta = Fix(eta / 5) + 1
                    End If

                    Fascia = CStr(eta)
                Else
                    Motivo = "impossibile determinare l'età"
                    GoTo erroreCaso
                End If
            Else
                If flgConvLng(CStr(rsExt.GetValue(2))) = True Then
                    eta = CInt(rsExt.GetValue(2).ToString.Trim)
                    If flgClassi = False Then
                        If eta >= 85 Then
                            eta = 18
                        Else
                            eta = Fix(eta / 5) + 1
                        End If
                    End If
                    Fascia = CStr(eta)
                Else
                    Motivo = "impossibile determinare l'età"
                    GoTo erroreCaso
                End If
            End If


            FineInVita = "0"

            AnnoFollow = AnnoRif
            nAnni = 0
            esito = "3"
            Fine = 0
            ' With no follow-up value the case keeps FineInVita "0", status "3", and the diagnosis
            ' year as its follow-up year.
            If IsDBNull(rsExt.GetValue(7)) Then
                FineInVita = "0"
            Else
                If flgConvDat(CStr(rsExt.GetValue(7))) Then
                    ' A follow-up date in December counts as the following year, so a date in
                    ' December 2010 gives "2011".
                    If Month(rsExt.GetValue(7)) = 12 Then
                        AnnoFollow = CStr(Year(rsExt.GetValue(7)) + 1)
                    Else
                        AnnoFollow = CStr(Year(rsExt.GetValue(7)))
                    End If
                    nAnni = ConvDat(CStr(rsExt.GetValue(3)), CStr(rsExt.GetValue(7)))
                Else
                    If flgConvLng(CStr(rsExt.GetValue(7))) Then

                        ' Whole years of follow-up are taken from the month count, truncated: 30
                        ' months gives 2. The months left over are added as a fraction of a year.
                        nAnni = Fix(rsExt.GetValue(7) / 12)
                        Fine = CLng(AnnoRif) + nAnni
                        Fine = Fine + Month(rsExt.GetValue(3)) / 12
                        Fine = Fine + (rsExt.GetValue(7) - nAnni * 12) / 12
                        AnnoFollow = CStr(Fix(Fine))
                    Else
                        Motivo = "Campo data follow-up non valido: " & rsExt.GetValue(7)

                        GoTo erroreCaso
                    End If
                End If

                If IsDBNull(rsExt.GetValue(8)) Then
                    esito = "3"
                Else
                    esito = rsExt.GetValue(8).ToString.Trim
                End If

                ' nAnni is tested before the status, so a positive nAnni gives "1" even when the
                ' status is "2".
                If nAnni > 0 Then
                    FineInVita = "1"

                Else
                    If esito = "2" Then

                        FineInVita = "2"

                    Else
                        FineInVita = "0"
                    End If
                End If
            End If
            ' Status "2" always replaces the follow-up year with "9999", whichever way FineInVita
            ' was set.
            If esito = "2" Then
                AnnoFollow = "9999"
            End If
            ' OLE DB binds ? placeholders by position, not by name, so the AddWithValue calls must
            ' stay in the column order of this list.
            cmdToExecute = New OleDbCommand("INSERT into TBLDATI (IDC,SES,ANN,TO1,TO2,MO1,MO2,BAS,FAS,SOP,FOL,GRA) " _
                & "VALUES(?,?,?,?,?,?,?,?,?,?,?,?)", db)
            cmdToExecute.Parameters.AddWithValue("IDC", strIdCaso)
            cmdToExecute.Parameters.AddWithValue("SES", Sesso)
            cmdToExecute.Parameters.AddWithValue("ANN", AnnoRif)
            cmdToExecute.Parameters.AddWithValue("TO1", topo1)
            cmdToExecute.Parameters.AddWithValue("TO2", topo2)
            cmdToExecute.Parameters.AddWithValue("MO1", morfo1)
            cmdToExecute.Parameters.AddWithValue("MO2", morfo2)
            cmdToExecute.Parameters.AddWithValue("BAS", BasDia)
            ' This holds the age class 1–18, or the raw value of column 2 when that column was
            ' judged to contain classes already.
            cmdToExecute.Parameters.AddWithValue("FAS", CInt(Fascia))
            cmdToExecute.Parameters.AddWithValue("SOP", FineInVita)
            cmdToExecute.Parameters.AddWithValue("FOL", AnnoFollow)
            cmdToExecute.Parameters.AddWithValue("GRA", Grading)
            cmdToExecute.ExecuteNonQuery()
            Importati += 1

            GoTo loopFinale
erroreCaso:
            Saltati = Saltati + 1
            ' The first rejected case truncates CasiSaltati.txt and opens it as file 8. Later
            ' rejections write to the same handle, which bEsci_Click closes.
            If Saltati = 1 Then
                FileClose(8)
                FileOpen(8, DirCasi & "CasiSaltati.txt", OpenMode.Output)
            End If
            PrintLine(8, strIdCaso & " motivo: " & Motivo)
            Motivo = ""
loopFinale:
            ' While the run is going, bFine reads "Stop". A click on it is handled during DoEvents
            ' by a nested bFine_Click, which puts the text back to "Elabora", and this check then
            ' ends the loop. Rows already inserted stay in tblDati.
            If bFine.Text = "Elabora" Then
                rsExt.Close()
                pBar.Visible = False
                lblComment.Text = ""
                bEsci.Enabled = True
                bIndietro.Enabled = True
                Exit Sub
            End If

        Loop
        rsExt.Close()

        bEsci.Enabled = True
        bEsci.Focus()
        bIndietro.Enabled = True
        bFine.Text = "Elabora"


        MsgBox("Importazione terminata!", MsgBoxStyle.Information)

        Exit Sub
errElabora:
        Motivo = CStr(Err.Number) & " " & Err.Description
        ' Error numbers starting with -214 are treated as SQL errors. The user may retry the
        ' failing statement; otherwise the settings year range is reset and the controls are
        ' unlocked. Adding 50 makes any later error go straight to the retry prompt.
        If Strings.Left(CStr(Err.Number), 4) = "-214" Then
            nErrori = nErrori + 50
            If MsgBox("Errore nella sintassi SQL: " & Chr(13) & Err.Description & Chr(13) & "riprovare?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Resume
            End If
            If Not rsExt Is Nothing Then rsExt.Close()
            My.Settings.Casi_AnnoMin = "9999"
            My.Settings.Casi_AnnoMax = "0"
            bFine.Text = "Elabora"
            For i = 0 To NCAMPI
                cmbImporta(i).Enabled = True
            Next i
            Command2.Enabled = True
            If txtSQL.Visible = True Then
                txtSQL.Enabled = True
            End If
            bEsci.Enabled = True
            Exit Sub
        End If
        nErrori = nErrori + 1
        ' The first 49 other errors count the current row as skipped and log the error number and
        ' text as the reason. The count covers the whole run.
        If nErrori < 50 Then 'tenta diverse volte prima di uscire
            Resume erroreCaso
        Else
            If MsgBox("Errore: " & Err.Description & Chr(13) & "riprovare?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Resume
            End If
        End If
Sblocca:
        If Not rsExt Is Nothing Then rsExt.Close()
        My.Settings.Casi_AnnoMin = "9999"
        My.Settings.Casi_AnnoMax = "0"
        bFine.Text = "Elabora"
        For i = 0 To NCAMPI
            cmbImporta(i).Enabled = True
        Next i
        Command2.Enabled = True
        If txtSQL.Visible = True Then
            txtSQL.Enabled = True
        End If
        bEsci.Enabled = True
    End Sub

    Private Sub bIndietro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bIndietro.Click


        Dim B As Integer


        For B = 1 To 1 Step -1
            If Me.objFrame(B).Visible Then
                Me.objFrame(B - 1).Visible = True
                Me.objFrame(B).Visible = False
                Me.bAvanti.Enabled = True
                If B = 1 Then
                    Me.bIndietro.Enabled = False
                Else
                    Me.bIndietro.Enabled = True

                End If
                Exit For
            End If
        Next B

    End Sub

    Private Sub cmbImportaTextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
        Handles _cmbImporta_0.Click, _cmbImporta_0.SelectedIndexChanged, _cmbImporta_0.TextChanged, _
                _cmbImporta_1.Click, _cmbImporta_1.SelectedIndexChanged, _cmbImporta_1.TextChanged, _
                _cmbImporta_2.Click, _cmbImporta_2.SelectedIndexChanged, _cmbImporta_2.TextChanged, _
                _cmbImporta_3.Click, _cmbImporta_3.SelectedIndexChanged, _cmbImporta_3.TextChanged, _
                _cmbImporta_4.Click, _cmbImporta_4.SelectedIndexChanged, _cmbImporta_4.TextChanged, _
                _cmbImporta_5.Click, _cmbImporta_5.SelectedIndexChanged, _cmbImporta_5.TextChanged, _
                _cmbImporta_6.Click, _cmbImporta_6.SelectedIndexChanged, _cmbImporta_6.TextChanged, _
                _cmbImporta_7.Click, _cmbImporta_7.SelectedIndexChanged, _cmbImporta_7.TextChanged, _
                _cmbImporta_8.Click, _cmbImporta_8.SelectedIndexChanged, _cmbImporta_8.TextChanged, _
                _cmbImporta_9.Click, _cmbImporta_9.SelectedIndexChanged, _cmbImporta_9.TextChanged

        'pulsanti e variabili globali per memorizzare le colonne

        Dim A As Integer
        Dim B As Boolean

        bFine.Enabled = False
        ' The mapping is saved, uppercase, only once all ten columns are chosen, so a partial
        ' choice never overwrites the stored mapping. Elabora stays disabled until then.
        B = True
        For A = 0 To NCAMPI
            If cmbImporta(A).Text = "" Then
                B = False

            End If
        Next
        If B = True Then
            For A = 0 To NCAMPI
                Select Case A
                    Case 0
                        My.Settings.c0 = UCase(cmbImporta(A).Text)
                    Case 1
                        My.Settings.c1 = UCase(cmbImporta(A).Text)
                    Case 2
                        My.Settings.c2 = UCase(cmbImporta(A).Text)
                    Case 3
                        My.Settings.c3 = UCase(cmbImporta(A).Text)
                    Case 4
                        My.Settings.c4 = UCase(cmbImporta(A).Text)
                    Case 5
                        My.Settings.c5 = UCase(cmbImporta(A).Text)
                    Case 6
                        My.Settings.c6 = UCase(cmbImporta(A).Text)
                    Case 7
                        My.Settings.c7 = UCase(cmbImporta(A).Text)
                    Case 8
                        My.Settings.c8 = UCase(cmbImporta(A).Text)
                    Case 9
                        My.Settings.c9 = UCase(cmbImporta(A).Text)
                End Select
            Next

        End If
        bFine.Enabled = B
    End Sub
    Private Sub cmbImportaTextChanged2()
        'stesso codice di cmbimporta ma senza il parametro, utilizzato nelle routine che assegnano
        'i valori di default a partire dalle impostazioni salvate

        'pulsanti e variabili globali per memorizzare le colonne

        Dim A As Integer
        Dim B As Boolean

        bFine.Enabled = False
        B = True
        For A = 0 To NCAMPI
            If cmbImporta(A).Text = "" Then
                B = False

            End If
        Next
        If B = True Then
            For A = 0 To NCAMPI
                Select Case A
                    Case 0
                        My.Settings.c0 = UCase(cmbImporta(A).Text)
                    Case 1
                        My.Settings.c1 = UCase(cmbImporta(A).Text)
                    Case 2
                        My.Settings.c2 = UCase(cmbImporta(A).Text)
                    Case 3
                        My.Settings.c3 = UCase(cmbImporta(A).Text)
                    Case 4
                        My.Settings.c4 = UCase(cmbImporta(A).Text)
                    Case 5
                        My.Settings.c5 = UCase(cmbImporta(A).Text)
                    Case 6
                        My.Settings.c6 = UCase(cmbImporta(A).Text)
                    Case 7
                        My.Settings.c7 = UCase(cmbImporta(A).Text)
                    Case 8
                        My.Settings.c8 = UCase(cmbImporta(A).Text)
                    Case 9
                        My.Settings.c9 = UCase(cmbImporta(A).Text)
                End Select
            Next

        End If
        bFine.Enabled = B
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        If lstTabella.SelectedItem.ToString <> "" Then
            ' Val turns non-numeric text into 0, which asks for no rows. Text1 accepts at most
            ' three characters.
            DataGrid1.DataSource = GetDataOledb("SELECT top " & CStr(CInt(Val(Text1.Text))) & " * FROM [" & lstTabella.SelectedItem.ToString & "]", dbExt2)
        End If
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click

        ' Both branches clear the filter, so hiding the box also drops the WHERE clause.
        txtSQL.Visible = Not (txtSQL.Visible)
        If txtSQL.Visible Then
            Command2.Text = "Rimuovi sintassi SQL"
            txtSQL.Text = ""
        Else
            Command2.Text = "Aggiungi sintassi SQL"
            txtSQL.Text = ""
        End If

    End Sub

    Private Sub frmImport_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        If flgErrore = True Then
            'errore nel caricamento!
            Me.Close()
        End If

    End Sub

    Private Sub frmImport_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim CRE As System.Data.DataRow


        On Error GoTo errCaricamento
        flgErrore = False
        dbExt2 = New OleDbConnection
        ' Connection strings are tried in the order 2, 0, 1, and the first one that
        ' ProvaConnessioni accepts is used.
        If ProvaConnessioni(2, FileCasi) Then
            dbExt2.ConnectionString = Connessione(2) & FileCasi & ";"
        Else
            If ProvaConnessioni(0, FileCasi) Then
                dbExt2.ConnectionString = Connessione(0) & FileCasi & ";"
            Else
                If ProvaConnessioni(1, FileCasi) Then
                    dbExt2.ConnectionString = Connessione(1) & FileCasi & ";"
                Else
                    MsgBox("Impossibile connettersi al file " & FileCasi, MsgBoxStyle.Critical)
                    flgErrore = True
                    Exit Sub
                End If
            End If
        End If
        dbExt2.Open()
        cmbImporta(0) = _cmbImporta_0
        cmbImporta(1) = _cmbImporta_1
        cmbImporta(2) = _cmbImporta_2
        cmbImporta(3) = _cmbImporta_3
        cmbImporta(4) = _cmbImporta_4
        cmbImporta(5) = _cmbImporta_5
        cmbImporta(6) = _cmbImporta_6
        cmbImporta(7) = _cmbImporta_7
        cmbImporta(8) = _cmbImporta_8
        cmbImporta(9) = _cmbImporta_9
        rsTab = dbExt2.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
        lstTabella.Items.Clear()
        For Each CRE In rsTab.Rows
            ' Only entries of type TABLE are listed, so views and system tables are left out.
            If CRE.Item("table_type").ToString = "TABLE" Then
                lstTabella.Items.Add(UCase(CRE.Item("table_name").ToString()))
            End If
        Next
        objFrame(0) = _Frame_0
        objFrame(1) = _Frame_1

        objFrame(0).Visible = True
        flgNascita = False
        flgTop = False
        flgMorf = False
        flgSesso = False

        Exit Sub
errCaricamento:
        ' When ErrGest returns True the failing statement is retried; otherwise flgErrore makes
        ' Activated close the form.
        If ErrGest("errCaricamento") Then
            Resume
        End If
        flgErrore = True

    End Sub

    Private Sub lstTabella_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstTabella.SelectedIndexChanged
        'associa le variabili di My.Settings.c0-c9 (le colonne dei casi) alla tabella selezionata

        Dim A As Integer
        Dim CRE As DataRow

        On Error GoTo errTabella

        If lstTabella.SelectedItem.ToString = "" Then Exit Sub
        bAvanti.Enabled = True

        For A = 0 To NCAMPI
            cmbImporta(A).Items.Clear()
        Next
        ' The restriction array follows the OLE DB Columns order (catalog, schema, table, column),
        ' so only the selected table's columns are returned. Every column goes into all ten lists,
        ' and a list is preselected when its saved name matches, ignoring case.
        rsTab = dbExt2.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, lstTabella.SelectedItem.ToString, Nothing})
        For Each CRE In rsTab.Rows
            For A = 0 To NCAMPI
                'CRE identifica la colonna di importazione nella tabella dei casi
                cmbImporta(A).Items.Add(UCase(CRE.Item("column_name")))
                Select Case A
                    Case 0
                        If UCase(My.Settings.c0) = UCase(CRE.Item("column_name")) Then
                            cmbImporta(A).Text = UCase(CRE.Item("column_name"))
                            Call cmbImportaTextChanged2()
                        End If
                    Case 1
                        If UCase(My.Settings.c1) = UCase(CRE.Item("column_name")) Then
                            cmbImporta(A).Text = UCase(CRE.Item("column_name"))
                            Call cmbImportaTextChanged2()
                        End If
                    Case 2
                        If UCase(My.Settings.c2) = UCase(CRE.Item("column_name")) Then
                            cmbImporta(A).Text = UCase(CRE.Item("column_name"))
                            Call cmbImportaTextChanged2()
                        End If
                    Case 3
                        If UCase(My.Settings.c3) = UCase(CRE.Item("column_name")) Then
                            cmbImporta(A).Text = UCase(CRE.Item("column_name"))
                            Call cmbImportaTextChanged2()
                        End If
                    Case 4
                        If UCase(My.Settings.c4) = UCase(CRE.Item("column_name")) Then
                            cmbImporta(A).Text = UCase(CRE.Item("column_name"))
                            Call cmbImportaTextChanged2()
                        End If
                    Case 5
                        If UCase(My.Settings.c5) = UCase(CRE.Item("column_name")) Then
                            cmbImporta(A).Text = UCase(CRE.Item("column_name"))
                            Call cmbImportaTextChanged2()
                        End If
                    Case 6
                        If UCase(My.Settings.c6) = UCase(CRE.Item("column_name")) Then
                            cmbImporta(A).Text = UCase(CRE.Item("column_name"))
                            Call cmbImportaTextChanged2()
                        End If
                    Case 7
                        If UCase(My.Settings.c7) = UCase(CRE.Item("column_name")) Then
                            cmbImporta(A).Text = UCase(CRE.Item("column_name"))
                            Call cmbImportaTextChanged2()
                        End If
                    Case 8
                        If UCase(My.Settings.c8) = UCase(CRE.Item("column_name")) Then
                            cmbImporta(A).Text = UCase(CRE.Item("column_name"))
                            Call cmbImportaTextChanged2()
                        End If
                    Case 9
                        If UCase(My.Settings.c9) = UCase(CRE.Item("column_name")) Then
                            cmbImporta(A).Text = UCase(CRE.Item("column_name"))
                            Call cmbImportaTextChanged2()
                        End If
                End Select
            Next A
        Next

        'anteprima delle prime righe
        DataGrid1.DataSource = GetDataOledb("SELECT top " & CStr(CInt(Val(Text1.Text))) & " * FROM [" & lstTabella.SelectedItem.ToString & "]", dbExt2)
        Exit Sub
errTabella:
        If ErrGest("errlstTabella") Then
            Resume
        End If

    End Sub
    Private Sub optMorf_Click(ByRef Index As Short)
        flgMorf = True
        If flgNascita = True And flgMorf = True And flgSesso = True And flgTop = True Then
            bFine.Enabled = True
        Else
            bFine.Enabled = False
        End If

    End Sub
    Private Sub OptNascita_Click(ByRef Index As Short)
        flgNascita = True
        If flgNascita = True And flgSesso = True Then
            bFine.Enabled = True
        Else
            bFine.Enabled = False
        End If

    End Sub
    Private Sub OptSesso_Click(ByRef Index As Short)
        flgSesso = True
        If flgNascita = True And flgSesso = True Then

            bFine.Enabled = True
        Else
            bFine.Enabled = False
        End If

    End Sub
    Private Sub OptTop_Click(ByRef Index As Short)
        flgTop = True
        If flgNascita = True And flgMorf = True And flgSesso = True And flgTop = True Then
            bFine.Enabled = True
        Else
            bFine.Enabled = False
        End If
    End Sub

End Class
