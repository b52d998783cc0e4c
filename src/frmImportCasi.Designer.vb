<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImport
#Region "Codice generato da Progettazione Windows Form "
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents bIndietro As System.Windows.Forms.Button
    Public WithEvents bAvanti As System.Windows.Forms.Button
    Public WithEvents bFine As System.Windows.Forms.Button
    Public WithEvents bEsci As System.Windows.Forms.Button
    Public WithEvents _cmbImporta_8 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbImporta_7 As System.Windows.Forms.ComboBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents txtSQL As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents _cmbImporta_0 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbImporta_1 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbImporta_2 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbImporta_3 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbImporta_4 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbImporta_5 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbImporta_6 As System.Windows.Forms.ComboBox
    Public WithEvents pBar As System.Windows.Forms.ProgressBar
    Public WithEvents _Label7_2 As System.Windows.Forms.Label
    Public WithEvents _Label7_1 As System.Windows.Forms.Label
    Public WithEvents lblComment As System.Windows.Forms.Label
    Public WithEvents _Label4_2 As System.Windows.Forms.Label
    Public WithEvents _Label4_1 As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents _Label3_0 As System.Windows.Forms.Label
    Public WithEvents _Label4_0 As System.Windows.Forms.Label
    Public WithEvents _Label5_0 As System.Windows.Forms.Label
    Public WithEvents _Label6_0 As System.Windows.Forms.Label
    Public WithEvents _Label7_0 As System.Windows.Forms.Label
    Public WithEvents _Frame_1 As System.Windows.Forms.Panel
    Public WithEvents lstTabella As System.Windows.Forms.ListBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents _Frame_0 As System.Windows.Forms.Panel
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla all'interno dell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImport))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.bIndietro = New System.Windows.Forms.Button()
        Me.bAvanti = New System.Windows.Forms.Button()
        Me.bFine = New System.Windows.Forms.Button()
        Me.bEsci = New System.Windows.Forms.Button()
        Me._Frame_1 = New System.Windows.Forms.Panel()
        Me._cmbImporta_9 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.DataGrid1 = New System.Windows.Forms.DataGridView()
        Me._cmbImporta_8 = New System.Windows.Forms.ComboBox()
        Me._cmbImporta_7 = New System.Windows.Forms.ComboBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.txtSQL = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me._cmbImporta_0 = New System.Windows.Forms.ComboBox()
        Me._cmbImporta_1 = New System.Windows.Forms.ComboBox()
        Me._cmbImporta_2 = New System.Windows.Forms.ComboBox()
        Me._cmbImporta_3 = New System.Windows.Forms.ComboBox()
        Me._cmbImporta_4 = New System.Windows.Forms.ComboBox()
        Me._cmbImporta_5 = New System.Windows.Forms.ComboBox()
        Me._cmbImporta_6 = New System.Windows.Forms.ComboBox()
        Me.pBar = New System.Windows.Forms.ProgressBar()
        Me._Label7_2 = New System.Windows.Forms.Label()
        Me._Label7_1 = New System.Windows.Forms.Label()
        Me.lblComment = New System.Windows.Forms.Label()
        Me._Label4_2 = New System.Windows.Forms.Label()
        Me._Label4_1 = New System.Windows.Forms.Label()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me._Label2_0 = New System.Windows.Forms.Label()
        Me._Label3_0 = New System.Windows.Forms.Label()
        Me._Label4_0 = New System.Windows.Forms.Label()
        Me._Label5_0 = New System.Windows.Forms.Label()
        Me._Label6_0 = New System.Windows.Forms.Label()
        Me._Label7_0 = New System.Windows.Forms.Label()
        Me._Frame_0 = New System.Windows.Forms.Panel()
        Me.lstTabella = New System.Windows.Forms.ListBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me._Frame_1.SuspendLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Frame_0.SuspendLayout()
        Me.SuspendLayout()
        '
        'bIndietro
        '
        Me.bIndietro.BackColor = System.Drawing.SystemColors.Control
        Me.bIndietro.Cursor = System.Windows.Forms.Cursors.Default
        Me.bIndietro.Enabled = False
        Me.bIndietro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bIndietro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bIndietro.Location = New System.Drawing.Point(474, 419)
        Me.bIndietro.Name = "bIndietro"
        Me.bIndietro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bIndietro.Size = New System.Drawing.Size(83, 22)
        Me.bIndietro.TabIndex = 10
        Me.bIndietro.Text = "<< Indietro"
        Me.bIndietro.UseVisualStyleBackColor = False
        '
        'bAvanti
        '
        Me.bAvanti.BackColor = System.Drawing.SystemColors.Control
        Me.bAvanti.Cursor = System.Windows.Forms.Cursors.Default
        Me.bAvanti.Enabled = False
        Me.bAvanti.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bAvanti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bAvanti.Location = New System.Drawing.Point(563, 419)
        Me.bAvanti.Name = "bAvanti"
        Me.bAvanti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bAvanti.Size = New System.Drawing.Size(83, 22)
        Me.bAvanti.TabIndex = 9
        Me.bAvanti.Text = "Avanti >>"
        Me.bAvanti.UseVisualStyleBackColor = False
        '
        'bFine
        '
        Me.bFine.BackColor = System.Drawing.SystemColors.Control
        Me.bFine.Cursor = System.Windows.Forms.Cursors.Default
        Me.bFine.Enabled = False
        Me.bFine.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bFine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bFine.Location = New System.Drawing.Point(652, 419)
        Me.bFine.Name = "bFine"
        Me.bFine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bFine.Size = New System.Drawing.Size(67, 22)
        Me.bFine.TabIndex = 12
        Me.bFine.Text = "Elabora"
        Me.bFine.UseVisualStyleBackColor = False
        '
        'bEsci
        '
        Me.bEsci.BackColor = System.Drawing.SystemColors.Control
        Me.bEsci.Cursor = System.Windows.Forms.Cursors.Default
        Me.bEsci.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bEsci.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bEsci.Location = New System.Drawing.Point(725, 419)
        Me.bEsci.Name = "bEsci"
        Me.bEsci.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bEsci.Size = New System.Drawing.Size(67, 22)
        Me.bEsci.TabIndex = 11
        Me.bEsci.Text = "Esci"
        Me.bEsci.UseVisualStyleBackColor = False
        '
        '_Frame_1
        '
        Me._Frame_1.BackColor = System.Drawing.SystemColors.Control
        Me._Frame_1.Controls.Add(Me._cmbImporta_9)
        Me._Frame_1.Controls.Add(Me.Label9)
        Me._Frame_1.Controls.Add(Me.DataGrid1)
        Me._Frame_1.Controls.Add(Me._cmbImporta_8)
        Me._Frame_1.Controls.Add(Me._cmbImporta_7)
        Me._Frame_1.Controls.Add(Me.Command2)
        Me._Frame_1.Controls.Add(Me.txtSQL)
        Me._Frame_1.Controls.Add(Me.Command1)
        Me._Frame_1.Controls.Add(Me.Text1)
        Me._Frame_1.Controls.Add(Me._cmbImporta_0)
        Me._Frame_1.Controls.Add(Me._cmbImporta_1)
        Me._Frame_1.Controls.Add(Me._cmbImporta_2)
        Me._Frame_1.Controls.Add(Me._cmbImporta_3)
        Me._Frame_1.Controls.Add(Me._cmbImporta_4)
        Me._Frame_1.Controls.Add(Me._cmbImporta_5)
        Me._Frame_1.Controls.Add(Me._cmbImporta_6)
        Me._Frame_1.Controls.Add(Me.pBar)
        Me._Frame_1.Controls.Add(Me._Label7_2)
        Me._Frame_1.Controls.Add(Me._Label7_1)
        Me._Frame_1.Controls.Add(Me.lblComment)
        Me._Frame_1.Controls.Add(Me._Label4_2)
        Me._Frame_1.Controls.Add(Me._Label4_1)
        Me._Frame_1.Controls.Add(Me._Label1_0)
        Me._Frame_1.Controls.Add(Me._Label2_0)
        Me._Frame_1.Controls.Add(Me._Label3_0)
        Me._Frame_1.Controls.Add(Me._Label4_0)
        Me._Frame_1.Controls.Add(Me._Label5_0)
        Me._Frame_1.Controls.Add(Me._Label6_0)
        Me._Frame_1.Controls.Add(Me._Label7_0)
        Me._Frame_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Frame_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame_1.Location = New System.Drawing.Point(0, 3)
        Me._Frame_1.Name = "_Frame_1"
        Me._Frame_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame_1.Size = New System.Drawing.Size(801, 411)
        Me._Frame_1.TabIndex = 13
        Me._Frame_1.Text = "Frame1"
        Me._Frame_1.Visible = False
        '
        '_cmbImporta_9
        '
        Me._cmbImporta_9.BackColor = System.Drawing.SystemColors.Window
        Me._cmbImporta_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbImporta_9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbImporta_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbImporta_9.Location = New System.Drawing.Point(553, 122)
        Me._cmbImporta_9.Name = "_cmbImporta_9"
        Me._cmbImporta_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbImporta_9.Size = New System.Drawing.Size(232, 22)
        Me._cmbImporta_9.TabIndex = 9
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(398, 125)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(142, 19)
        Me.Label9.TabIndex = 38
        Me.Label9.Text = "Grading/Differenziazione"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DataGrid1
        '
        Me.DataGrid1.AllowUserToAddRows = False
        Me.DataGrid1.AllowUserToDeleteRows = False
        Me.DataGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid1.Location = New System.Drawing.Point(10, 177)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.ReadOnly = True
        Me.DataGrid1.Size = New System.Drawing.Size(782, 150)
        Me.DataGrid1.TabIndex = 36
        '
        '_cmbImporta_8
        '
        Me._cmbImporta_8.BackColor = System.Drawing.SystemColors.Window
        Me._cmbImporta_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbImporta_8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbImporta_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbImporta_8.Location = New System.Drawing.Point(553, 95)
        Me._cmbImporta_8.Name = "_cmbImporta_8"
        Me._cmbImporta_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbImporta_8.Size = New System.Drawing.Size(232, 22)
        Me._cmbImporta_8.TabIndex = 8
        '
        '_cmbImporta_7
        '
        Me._cmbImporta_7.BackColor = System.Drawing.SystemColors.Window
        Me._cmbImporta_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbImporta_7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbImporta_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbImporta_7.Location = New System.Drawing.Point(553, 69)
        Me._cmbImporta_7.Name = "_cmbImporta_7"
        Me._cmbImporta_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbImporta_7.Size = New System.Drawing.Size(232, 22)
        Me._cmbImporta_7.TabIndex = 7
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(413, 151)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(127, 22)
        Me.Command2.TabIndex = 33
        Me.Command2.Text = "Aggiungi sintassi SQL"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'txtSQL
        '
        Me.txtSQL.AcceptsReturn = True
        Me.txtSQL.BackColor = System.Drawing.SystemColors.Window
        Me.txtSQL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSQL.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSQL.Location = New System.Drawing.Point(553, 151)
        Me.txtSQL.MaxLength = 0
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSQL.Size = New System.Drawing.Size(232, 20)
        Me.txtSQL.TabIndex = 32
        Me.txtSQL.Visible = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(196, 335)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(78, 22)
        Me.Command1.TabIndex = 28
        Me.Command1.Text = "aggiorna"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(113, 335)
        Me.Text1.MaxLength = 3
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(36, 21)
        Me.Text1.TabIndex = 26
        Me.Text1.Text = "100"
        '
        '_cmbImporta_0
        '
        Me._cmbImporta_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmbImporta_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbImporta_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbImporta_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbImporta_0.Location = New System.Drawing.Point(150, 16)
        Me._cmbImporta_0.Name = "_cmbImporta_0"
        Me._cmbImporta_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbImporta_0.Size = New System.Drawing.Size(232, 22)
        Me._cmbImporta_0.TabIndex = 0
        '
        '_cmbImporta_1
        '
        Me._cmbImporta_1.BackColor = System.Drawing.SystemColors.Window
        Me._cmbImporta_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbImporta_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbImporta_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbImporta_1.Location = New System.Drawing.Point(150, 43)
        Me._cmbImporta_1.Name = "_cmbImporta_1"
        Me._cmbImporta_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbImporta_1.Size = New System.Drawing.Size(232, 22)
        Me._cmbImporta_1.TabIndex = 1
        '
        '_cmbImporta_2
        '
        Me._cmbImporta_2.BackColor = System.Drawing.SystemColors.Window
        Me._cmbImporta_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbImporta_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbImporta_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbImporta_2.Location = New System.Drawing.Point(150, 69)
        Me._cmbImporta_2.Name = "_cmbImporta_2"
        Me._cmbImporta_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbImporta_2.Size = New System.Drawing.Size(232, 22)
        Me._cmbImporta_2.TabIndex = 2
        '
        '_cmbImporta_3
        '
        Me._cmbImporta_3.BackColor = System.Drawing.SystemColors.Window
        Me._cmbImporta_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbImporta_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbImporta_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbImporta_3.Location = New System.Drawing.Point(150, 95)
        Me._cmbImporta_3.Name = "_cmbImporta_3"
        Me._cmbImporta_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbImporta_3.Size = New System.Drawing.Size(232, 22)
        Me._cmbImporta_3.TabIndex = 3
        '
        '_cmbImporta_4
        '
        Me._cmbImporta_4.BackColor = System.Drawing.SystemColors.Window
        Me._cmbImporta_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbImporta_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbImporta_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbImporta_4.Location = New System.Drawing.Point(150, 122)
        Me._cmbImporta_4.Name = "_cmbImporta_4"
        Me._cmbImporta_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbImporta_4.Size = New System.Drawing.Size(232, 22)
        Me._cmbImporta_4.TabIndex = 4
        '
        '_cmbImporta_5
        '
        Me._cmbImporta_5.BackColor = System.Drawing.SystemColors.Window
        Me._cmbImporta_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbImporta_5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbImporta_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbImporta_5.Location = New System.Drawing.Point(553, 17)
        Me._cmbImporta_5.Name = "_cmbImporta_5"
        Me._cmbImporta_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbImporta_5.Size = New System.Drawing.Size(232, 22)
        Me._cmbImporta_5.TabIndex = 5
        '
        '_cmbImporta_6
        '
        Me._cmbImporta_6.BackColor = System.Drawing.SystemColors.Window
        Me._cmbImporta_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbImporta_6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbImporta_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbImporta_6.Location = New System.Drawing.Point(553, 43)
        Me._cmbImporta_6.Name = "_cmbImporta_6"
        Me._cmbImporta_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbImporta_6.Size = New System.Drawing.Size(232, 22)
        Me._cmbImporta_6.TabIndex = 6
        '
        'pBar
        '
        Me.pBar.Location = New System.Drawing.Point(7, 379)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(783, 10)
        Me.pBar.TabIndex = 29
        Me.pBar.Visible = False
        '
        '_Label7_2
        '
        Me._Label7_2.BackColor = System.Drawing.Color.Transparent
        Me._Label7_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_2.Location = New System.Drawing.Point(445, 98)
        Me._Label7_2.Name = "_Label7_2"
        Me._Label7_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_2.Size = New System.Drawing.Size(95, 19)
        Me._Label7_2.TabIndex = 35
        Me._Label7_2.Text = "Stato in vita"
        Me._Label7_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label7_1
        '
        Me._Label7_1.BackColor = System.Drawing.Color.Transparent
        Me._Label7_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_1.Location = New System.Drawing.Point(395, 71)
        Me._Label7_1.Name = "_Label7_1"
        Me._Label7_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_1.Size = New System.Drawing.Size(145, 19)
        Me._Label7_1.TabIndex = 34
        Me._Label7_1.Text = "Data / mesi di follow-up"
        Me._Label7_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblComment
        '
        Me.lblComment.BackColor = System.Drawing.Color.Transparent
        Me.lblComment.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblComment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblComment.Location = New System.Drawing.Point(7, 361)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblComment.Size = New System.Drawing.Size(554, 19)
        Me.lblComment.TabIndex = 30
        '
        '_Label4_2
        '
        Me._Label4_2.BackColor = System.Drawing.Color.Transparent
        Me._Label4_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label4_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label4_2.Location = New System.Drawing.Point(155, 338)
        Me._Label4_2.Name = "_Label4_2"
        Me._Label4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_2.Size = New System.Drawing.Size(134, 19)
        Me._Label4_2.TabIndex = 27
        Me._Label4_2.Text = "righe"
        '
        '_Label4_1
        '
        Me._Label4_1.BackColor = System.Drawing.Color.Transparent
        Me._Label4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label4_1.Location = New System.Drawing.Point(8, 338)
        Me._Label4_1.Name = "_Label4_1"
        Me._Label4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_1.Size = New System.Drawing.Size(99, 19)
        Me._Label4_1.TabIndex = 25
        Me._Label4_1.Text = "visualizza prime"
        Me._Label4_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(24, 19)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(113, 19)
        Me._Label1_0.TabIndex = 21
        Me._Label1_0.Text = "Identificativo caso"
        Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_0
        '
        Me._Label2_0.BackColor = System.Drawing.Color.Transparent
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_0.Location = New System.Drawing.Point(40, 46)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(97, 19)
        Me._Label2_0.TabIndex = 20
        Me._Label2_0.Text = "Sesso"
        Me._Label2_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label3_0
        '
        Me._Label3_0.BackColor = System.Drawing.Color.Transparent
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_0.Location = New System.Drawing.Point(11, 72)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(126, 19)
        Me._Label3_0.TabIndex = 19
        Me._Label3_0.Text = "Data di nascita / Età"
        Me._Label3_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label4_0
        '
        Me._Label4_0.BackColor = System.Drawing.Color.Transparent
        Me._Label4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label4_0.Location = New System.Drawing.Point(27, 98)
        Me._Label4_0.Name = "_Label4_0"
        Me._Label4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_0.Size = New System.Drawing.Size(110, 19)
        Me._Label4_0.TabIndex = 18
        Me._Label4_0.Text = "Data di diagnosi"
        Me._Label4_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label5_0
        '
        Me._Label5_0.BackColor = System.Drawing.Color.Transparent
        Me._Label5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_0.Location = New System.Drawing.Point(14, 126)
        Me._Label5_0.Name = "_Label5_0"
        Me._Label5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_0.Size = New System.Drawing.Size(120, 19)
        Me._Label5_0.TabIndex = 17
        Me._Label5_0.Text = "Topografia ICD-O 3"
        Me._Label5_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label6_0
        '
        Me._Label6_0.BackColor = System.Drawing.Color.Transparent
        Me._Label6_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_0.Location = New System.Drawing.Point(413, 19)
        Me._Label6_0.Name = "_Label6_0"
        Me._Label6_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_0.Size = New System.Drawing.Size(127, 19)
        Me._Label6_0.TabIndex = 16
        Me._Label6_0.Text = "Morfologia ICD-O 3"
        Me._Label6_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label7_0
        '
        Me._Label7_0.BackColor = System.Drawing.Color.Transparent
        Me._Label7_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_0.Location = New System.Drawing.Point(413, 46)
        Me._Label7_0.Name = "_Label7_0"
        Me._Label7_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_0.Size = New System.Drawing.Size(127, 19)
        Me._Label7_0.TabIndex = 15
        Me._Label7_0.Text = "Base di diagnosi ENCR"
        Me._Label7_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Frame_0
        '
        Me._Frame_0.BackColor = System.Drawing.SystemColors.Control
        Me._Frame_0.Controls.Add(Me.lstTabella)
        Me._Frame_0.Controls.Add(Me.Label8)
        Me._Frame_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Frame_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame_0.Location = New System.Drawing.Point(0, 0)
        Me._Frame_0.Name = "_Frame_0"
        Me._Frame_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame_0.Size = New System.Drawing.Size(814, 414)
        Me._Frame_0.TabIndex = 22
        Me._Frame_0.Text = "Frame1"
        Me._Frame_0.Visible = False
        '
        'lstTabella
        '
        Me.lstTabella.BackColor = System.Drawing.SystemColors.Window
        Me.lstTabella.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstTabella.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstTabella.ItemHeight = 14
        Me.lstTabella.Location = New System.Drawing.Point(40, 42)
        Me.lstTabella.Name = "lstTabella"
        Me.lstTabella.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstTabella.Size = New System.Drawing.Size(225, 284)
        Me.lstTabella.TabIndex = 23
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(280, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(265, 78)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Selezionare la tabella dei casi da utilizzare. Selezionare ""avanti"" per continuar" & _
    "e. Selezionare ""esci"" per interrompere."
        '
        'frmImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(797, 444)
        Me.Controls.Add(Me.bIndietro)
        Me.Controls.Add(Me.bAvanti)
        Me.Controls.Add(Me.bFine)
        Me.Controls.Add(Me.bEsci)
        Me.Controls.Add(Me._Frame_0)
        Me.Controls.Add(Me._Frame_1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(-8, 56)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImport"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importazione file dei casi"
        Me._Frame_1.ResumeLayout(False)
        Me._Frame_1.PerformLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Frame_0.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents IDRTDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IDPZDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IDCASODataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SESSODataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GGNASCDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MMNASCDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AAAANASCDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DATANASCDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents COMNASCDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents COMRESDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GGINCIDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MMINCIDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AAAAINCIDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DATAINCIDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GGINSEDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MMINSEDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AAAAINSEDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DATAINSEDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ICDO1TDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ICDO1MDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GICDO1DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ICD9DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ICDO2TDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ICDO2MDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GICDO2DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ICDO2CODDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ICD10DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ICD10CODDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ICDO3TDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ICDO3MDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GICDO3DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ICDO3CODDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ICCCDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ICCCCODDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BASEDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents STATODataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GGFOLLODataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MMFOLLODataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AAAAFOLLODataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DATAFOLLODataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CAUSA9DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CAUSA10DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DCIDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CHECKDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VERIFICHEDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents DataGrid1 As System.Windows.Forms.DataGridView
    Public WithEvents _cmbImporta_9 As System.Windows.Forms.ComboBox
    Public WithEvents Label9 As System.Windows.Forms.Label
#End Region 
End Class
