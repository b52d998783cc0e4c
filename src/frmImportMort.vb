Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Public Class frmImportMort
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by frmImportMort_Load when no connection string works or when ErrGest declines a retry;
    ''' the Activated handler reads it and closes the form.
    ''' </summary>
    Dim flgErrore As Boolean

    ''' <summary>
    ''' Two wizard pages taken from _Frame_0 and _Frame_1 in Load. bAvanti and bIndietro swap their
    ''' visibility so that one page shows at a time.
    ''' </summary>
    Private objFrame(1) As System.Windows.Forms.Panel
    ''' <summary>
    ''' The index order is fixed throughout the form: 0 year of death, 1 sex, 2 age or age class,
    ''' 3 ICD-9 cause, 4 ICD-10 cause, 5 number of deaths. The SELECT in bFine_Click and every
    ''' GetValue(i) depend on it.
    ''' </summary>
    Private cmbImporta(NCAMPIM) As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Shows the second page. bAvanti is enabled again only by bIndietro or by choosing a table in
    ''' lstTabella.
    ''' </summary>
    Private Sub bAvanti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bAvanti.Click
        Me.objFrame(1).Visible = True
        Me.objFrame(0).Visible = False
        Me.bIndietro.Enabled = True
        Me.bAvanti.Enabled = False
    End Sub

    Private Sub bIndietro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bIndietro.Click
        Me.objFrame(0).Visible = True
        Me.objFrame(1).Visible = False
        Me.bAvanti.Enabled = True
        Me.bIndietro.Enabled = False
    End Sub

    Private Sub bEsci_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bEsci.Click
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' With True, disables the mapping lists, the filter, its toggle, Elabora, Esci and Indietro
    ''' while an import runs, so the table, mapping and filter cannot change while the reader is
    ''' open. False enables them all again.
    ''' </summary>
    Private Sub Blocca(ByVal flgBlocca As Boolean)
        Dim i As Integer
        For i = 0 To NCAMPIM
            cmbImporta(i).Enabled = Not flgBlocca
        Next i
        Command2.Enabled = Not flgBlocca
        txtSQL.Enabled = Not flgBlocca
        bFine.Enabled = Not flgBlocca
        bEsci.Enabled = Not flgBlocca
        bIndietro.Enabled = Not flgBlocca
    End Sub

    ''' <summary>
    ''' Replaces tblMorti with the filtered rows of the chosen external table. Sex becomes 1 or 2,
    ''' age becomes a class from 1 to 18, and the cause becomes a three-character ICD-9 code. The
    ''' year range and table name go to the globals and to My.Settings.
    ''' </summary>
    Private Sub bFine_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bFine.Click

        On Error GoTo errElabora
        Dim cmdToExecute As OleDbCommand
        Dim rsExt As OleDbDataReader
        Dim MaxVal As Object
        Dim flgClassi As Boolean
        Dim Saltati As Integer
        Dim Anno As String
        Dim Sesso As String
        Dim eta As Integer
        Dim ICD9 As String
        Dim flgRiga As Boolean

        Blocca(True)
        lblComment.Text = "preparazione in corso..."
        pBar.Visible = True
        ' Lets the label and progress bar repaint before the count query runs.
        System.Windows.Forms.Application.DoEvents()

        ' The count runs first with the user filter, so a wrong filter stops the run before
        ' tblMorti and the globals are touched.
        cmdToExecute = New OleDbCommand("SELECT count(*) FROM [" & lstTabella.SelectedItem.ToString & "]" _
                                        & IIf(txtSQL.Text <> "", " WHERE " & txtSQL.Text, ""), dbExt2)
        pBar.Minimum = 0
        ' The maximum is the filtered row count. The loop sets the value to imported plus skipped
        ' rows, which reaches this maximum once every row is read.
        pBar.Maximum = CInt(cmdToExecute.ExecuteScalar)
        pBar.Value = 0

        strTabMorti = lstTabella.SelectedItem.ToString
        ' Sentinel start values, so the first imported year replaces both. If no row is imported,
        ' the settings receive "9999" and "0".
        AnnoMinM = "9999"
        AnnoMaxM = "0"
        ImportatiM = 0
        Saltati = 0
        ' Emptied before any row is read, so the import replaces earlier contents instead of
        ' adding to them.
        cmdToExecute = New OleDbCommand("DELETE FROM tblMorti", db)
        cmdToExecute.ExecuteNonQuery()

        ' As in frmImport, a maximum of 18 or less over the whole age column means the column
        ' already holds age classes; otherwise it holds ages in years.
        cmdToExecute = New OleDbCommand("SELECT max([" & cmbImporta(2).Text & "]) FROM [" & strTabMorti & "]", dbExt2)
        MaxVal = cmdToExecute.ExecuteScalar
        ' The maximum is taken over the whole table, without the txtSQL filter. An empty column
        ' gives DBNull, which counts as years. Example: a maximum of 17 means classes, and 90
        ' means years.
        flgClassi = Not IsDBNull(MaxVal) AndAlso MaxVal <= 18

        cmdToExecute = New OleDbCommand("SELECT [" & cmbImporta(0).Text & "], " & _
                                        "[" & cmbImporta(1).Text & "], " & _
                                        "[" & cmbImporta(2).Text & "], " & _
                                        "[" & cmbImporta(3).Text & "], " & _
                                        "[" & cmbImporta(4).Text & "], " & _
                                        "[" & cmbImporta(5).Text & "] " & _
                                        " FROM [" & strTabMorti & "]" _
                                        & IIf(txtSQL.Text <> "", " WHERE " & txtSQL.Text, ""), dbExt2)
        lblComment.Text = "importazione dei decessi in corso..."
        rsExt = cmdToExecute.ExecuteReader
        Do While rsExt.Read
            ' Any error while a row is read or written skips that row (see errElabora).
            flgRiga = True
            ' A year that CInt cannot convert raises an error. Because flgRiga is True, errElabora
            ' counts that row as skipped.
            Anno = CStr(CInt(rsExt.GetValue(0)))
            Sesso = UCase(rsExt.GetValue(1).ToString.Trim)
            If Sesso = "M" Then Sesso = "1"
            If Sesso = "F" Then Sesso = "2"
            ' Example: " m" trims and upper-cases to "M" and becomes "1". A value of "3" or "X"
            ' skips the row.
            If Not (Sesso = "1") And Not (Sesso = "2") Then GoTo erroreRiga
            ' As in frmImport, the age must be a whole number made of digits only.
            If Not flgConvLng(CStr(rsExt.GetValue(2))) Then GoTo erroreRiga
            eta = CInt(rsExt.GetValue(2))
            ' Ages of 85 or more go to class 18, and the rest to five-year classes starting at 1.
            ' Example: 42 gives Fix(8.4) + 1 = 9, 0 to 4 give 1, and 80 to 84 give 17. Values that
            ' are already classes are kept unchanged.
            If flgClassi = False Then
                If eta >= 85 Then
                    eta = 18
                Else
                    eta = Fix(eta / 5) + 1
                End If
            End If
            ' The ICD-9 cause gives its first three characters; without it the ICD-10 cause is
            ' converted through cfgConvertiICD10.
            ICD9 = Strings.Left(rsExt.GetValue(3).ToString.Trim, 3)
            If ICD9 = "" Then ICD9 = ConvertiICD10(rsExt.GetValue(4).ToString.Trim)

            ' OleDb ignores the parameter names and binds the values by position to the ? marks,
            ' so the AddWithValue order must follow the column list.
            cmdToExecute = New OleDbCommand("INSERT INTO tblMorti (ANN,SES,FAS,ICD9,NUM) VALUES(?,?,?,?,?)", db)
            cmdToExecute.Parameters.AddWithValue("ANN", Anno)
            cmdToExecute.Parameters.AddWithValue("SES", Sesso)
            cmdToExecute.Parameters.AddWithValue("FAS", eta)
            cmdToExecute.Parameters.AddWithValue("ICD9", ICD9)
            cmdToExecute.Parameters.AddWithValue("NUM", CInt(rsExt.GetValue(5)))
            cmdToExecute.ExecuteNonQuery()
            ImportatiM += 1
            ' Only inserted rows widen the year range. The comparison is numeric, so "999" sorts
            ' below "2000".
            If CInt(Anno) < CInt(AnnoMinM) Then AnnoMinM = Anno
            If CInt(Anno) > CInt(AnnoMaxM) Then AnnoMaxM = Anno
            ' Jumps past the skip counter, so each row adds to exactly one of ImportatiM and
            ' Saltati.
            GoTo loopFinale
erroreRiga:
            Saltati += 1
loopFinale:
            ' Cleared before the progress update, so an error raised there stops the whole run
            ' instead of counting a skipped row.
            flgRiga = False
            pBar.Value = ImportatiM + Saltati
            lblComment.Text = CStr(ImportatiM) & " righe importate / " & CStr(Saltati) & " righe saltate"
            System.Windows.Forms.Application.DoEvents()
        Loop
        rsExt.Close()

        ' Reached only after the reader is fully consumed. A run stopped through errElabora leaves
        ' the previous settings unchanged.
        My.Settings.Decessi_AnnoMin = AnnoMinM
        My.Settings.Decessi_AnnoMax = AnnoMaxM
        My.Settings.Decessi_Tabella = strTabMorti
        Blocca(False)
        MsgBox("Importazione terminata!", MsgBoxStyle.Information)
        Exit Sub
errElabora:
        ' Resume erroreRiga clears the error and continues at the skip counter. Any other error
        ' shows the message and unlocks the controls, and the rows already inserted stay in
        ' tblMorti.
        If flgRiga Then Resume erroreRiga
        MsgBox("Errore: " & Err.Description, MsgBoxStyle.Critical)
        pBar.Visible = False
        lblComment.Text = ""
        Blocca(False)
    End Sub

    Private Sub cmbImportaTextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
        Handles _cmbImporta_0.SelectedIndexChanged, _cmbImporta_1.SelectedIndexChanged, _cmbImporta_2.SelectedIndexChanged, _
                _cmbImporta_3.SelectedIndexChanged, _cmbImporta_4.SelectedIndexChanged, _cmbImporta_5.SelectedIndexChanged

        ' Elabora stays disabled until all six columns are chosen.
        Dim A As Integer
        Dim B As Boolean = True
        For A = 0 To NCAMPIM
            If cmbImporta(A).Text = "" Then B = False
        Next
        bFine.Enabled = B
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' Both branches clear the filter, so hiding the box also drops the WHERE clause.
        txtSQL.Visible = Not (txtSQL.Visible)
        If txtSQL.Visible Then
            Command2.Text = "Rimuovi sintassi SQL"
        Else
            Command2.Text = "Aggiungi sintassi SQL"
        End If
        txtSQL.Text = ""
    End Sub

    Private Sub frmImportMort_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' Activated runs after Load, so a failed load closes the form as soon as it first becomes
        ' active.
        If flgErrore = True Then
            'errore nel caricamento!
            Me.Close()
        End If
    End Sub

    Private Sub frmImportMort_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim CRE As System.Data.DataRow

        On Error GoTo errCaricamento
        flgErrore = False
        cmbImporta(0) = _cmbImporta_0
        cmbImporta(1) = _cmbImporta_1
        cmbImporta(2) = _cmbImporta_2
        cmbImporta(3) = _cmbImporta_3
        cmbImporta(4) = _cmbImporta_4
        cmbImporta(5) = _cmbImporta_5
        objFrame(0) = _Frame_0
        objFrame(1) = _Frame_1
        objFrame(0).Visible = True
        ' A new connection each time the form loads. The schema reads here and in lstTabella, and
        ' the count, maximum and row queries in bFine_Click, all use it.
        dbExt2 = New OleDbConnection
        ' Connection strings are tried in the order 2, 0, 1, as in frmImport.
        If ProvaConnessioni(2, FileCasi) Then
            dbExt2.ConnectionString = Connessione(2) & FileCasi & ";"
        ElseIf ProvaConnessioni(0, FileCasi) Then
            dbExt2.ConnectionString = Connessione(0) & FileCasi & ";"
        ElseIf ProvaConnessioni(1, FileCasi) Then
            dbExt2.ConnectionString = Connessione(1) & FileCasi & ";"
        Else
            MsgBox("Impossibile connettersi al file " & FileCasi, MsgBoxStyle.Critical)
            flgErrore = True
            Exit Sub
        End If
        dbExt2.Open()
        ' Only entries whose table_type is TABLE are listed, so views and system tables are left
        ' out. Names are upper-cased, and bFine_Click puts them in brackets.
        rsTab = dbExt2.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
        lstTabella.Items.Clear()
        For Each CRE In rsTab.Rows
            If CRE.Item("table_type").ToString = "TABLE" Then
                lstTabella.Items.Add(UCase(CRE.Item("table_name").ToString()))
            End If
        Next
        Exit Sub
errCaricamento:
        ' When ErrGest returns True the failing statement is retried; otherwise flgErrore makes
        ' Activated close the form.
        If ErrGest("errCaricamento") Then
            Resume
        End If
        flgErrore = True
    End Sub

    ''' <summary>
    ''' Enables bAvanti and refills all six lists with the columns of the chosen table, so choices
    ''' made for an earlier table are dropped.
    ''' </summary>
    Private Sub lstTabella_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstTabella.SelectedIndexChanged

        Dim A As Integer
        Dim CRE As DataRow

        On Error GoTo errTabella
        bAvanti.Enabled = True
        For A = 0 To NCAMPIM
            cmbImporta(A).Items.Clear()
        Next
        ' Every column of the selected table goes into all six lists.
        rsTab = dbExt2.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, lstTabella.SelectedItem.ToString, Nothing})
        For Each CRE In rsTab.Rows
            For A = 0 To NCAMPIM
                cmbImporta(A).Items.Add(UCase(CRE.Item("column_name")))
            Next A
        Next
        Exit Sub
errTabella:
        ' When ErrGest returns False, the handler ends without a message, and the lists keep
        ' whatever was added before the error.
        If ErrGest("errlstTabella") Then
            Resume
        End If
    End Sub
End Class
