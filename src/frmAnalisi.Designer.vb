Partial Class frmAnalisi
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAnalisi))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btsOk = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.cmbRT = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.cmbZona = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lbltsCommento = New System.Windows.Forms.ToolStripStatusLabel
        Me.pBar = New System.Windows.Forms.ToolStripProgressBar
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtAnno1 = New System.Windows.Forms.TextBox
        Me.txtAnno2 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtTrend1 = New System.Windows.Forms.TextBox
        Me.txtTrend2 = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me._chkTest_1 = New System.Windows.Forms.CheckBox
        Me._txtSi_1 = New System.Windows.Forms.TextBox
        Me._txtNO_1 = New System.Windows.Forms.TextBox
        Me._chkTest_2 = New System.Windows.Forms.CheckBox
        Me._txtSi_2 = New System.Windows.Forms.TextBox
        Me._txtNO_2 = New System.Windows.Forms.TextBox
        Me._chkTest_3 = New System.Windows.Forms.CheckBox
        Me._txtSi_3 = New System.Windows.Forms.TextBox
        Me._txtNO_3 = New System.Windows.Forms.TextBox
        Me._chkTest_4 = New System.Windows.Forms.CheckBox
        Me._txtSi_4 = New System.Windows.Forms.TextBox
        Me._txtNO_4 = New System.Windows.Forms.TextBox
        Me._chkTest_5 = New System.Windows.Forms.CheckBox
        Me._txtSi_5 = New System.Windows.Forms.TextBox
        Me._txtNO_5 = New System.Windows.Forms.TextBox
        Me._chkTest_6 = New System.Windows.Forms.CheckBox
        Me._txtSi_6 = New System.Windows.Forms.TextBox
        Me._txtNO_6 = New System.Windows.Forms.TextBox
        Me._chkTest_7 = New System.Windows.Forms.CheckBox
        Me._txtSi_7 = New System.Windows.Forms.TextBox
        Me._txtNO_7 = New System.Windows.Forms.TextBox
        Me._chkTest_8 = New System.Windows.Forms.CheckBox
        Me._txtSi_8 = New System.Windows.Forms.TextBox
        Me._txtNO_8 = New System.Windows.Forms.TextBox
        Me._chkTest_9 = New System.Windows.Forms.CheckBox
        Me._txtSi_9 = New System.Windows.Forms.TextBox
        Me._txtNO_9 = New System.Windows.Forms.TextBox
        Me._chkTest_10 = New System.Windows.Forms.CheckBox
        Me._txtSi_10 = New System.Windows.Forms.TextBox
        Me._txtNO_10 = New System.Windows.Forms.TextBox
        Me._chkTest_11 = New System.Windows.Forms.CheckBox
        Me._txtSi_11 = New System.Windows.Forms.TextBox
        Me._txtNO_11 = New System.Windows.Forms.TextBox
        Me._chkTest_12 = New System.Windows.Forms.CheckBox
        Me._txtSi_12 = New System.Windows.Forms.TextBox
        Me._txtNO_12 = New System.Windows.Forms.TextBox
        Me._chkTest_13 = New System.Windows.Forms.CheckBox
        Me._txtSi_13 = New System.Windows.Forms.TextBox
        Me._txtNO_13 = New System.Windows.Forms.TextBox
        Me._chkTest_14 = New System.Windows.Forms.CheckBox
        Me._txtSi_14 = New System.Windows.Forms.TextBox
        Me._txtNO_14 = New System.Windows.Forms.TextBox
        Me._chkTest_15 = New System.Windows.Forms.CheckBox
        Me._txtSi_15 = New System.Windows.Forms.TextBox
        Me._txtNO_15 = New System.Windows.Forms.TextBox
        Me._chkTest_16 = New System.Windows.Forms.CheckBox
        Me._txtSi_16 = New System.Windows.Forms.TextBox
        Me._txtNO_16 = New System.Windows.Forms.TextBox
        Me._chkTest_17 = New System.Windows.Forms.CheckBox
        Me._txtSi_17 = New System.Windows.Forms.TextBox
        Me._txtNO_17 = New System.Windows.Forms.TextBox
        Me._chkTest_18 = New System.Windows.Forms.CheckBox
        Me._txtSi_18 = New System.Windows.Forms.TextBox
        Me._txtNo_18 = New System.Windows.Forms.TextBox
        Me._chkTest_19 = New System.Windows.Forms.CheckBox
        Me._txtSi_19 = New System.Windows.Forms.TextBox
        Me._txtNo_19 = New System.Windows.Forms.TextBox
        Me.bSelAll = New System.Windows.Forms.Button
        Me.bDeselAll = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtSiTot = New System.Windows.Forms.TextBox
        Me.txtNoTot = New System.Windows.Forms.TextBox
        Me.FrameRis = New System.Windows.Forms.GroupBox
        Me.picTot = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTot = New System.Windows.Forms.Label
        Me.picAcc = New System.Windows.Forms.PictureBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblAcc = New System.Windows.Forms.Label
        Me.picCom = New System.Windows.Forms.PictureBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblCom = New System.Windows.Forms.Label
        Me.picErr = New System.Windows.Forms.PictureBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblErr = New System.Windows.Forms.Label
        Me.btsVisualizzaReport = New System.Windows.Forms.Button
        Me.bEsci = New System.Windows.Forms.Button
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.FrameRis.SuspendLayout()
        CType(Me.picTot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAcc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picErr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btsOk, Me.ToolStripSeparator1, Me.ToolStripLabel1, Me.cmbRT, Me.ToolStripSeparator6, Me.ToolStripLabel2, Me.cmbZona, Me.ToolStripSeparator4, Me.ToolStripButton1, Me.ToolStripSeparator5})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(760, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btsOk
        '
        Me.btsOk.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btsOk.Name = "btsOk"
        Me.btsOk.Text = "OK - Esegui i test"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Text = "Registro:"
        '
        'cmbRT
        '
        Me.cmbRT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRT.Name = "cmbRT"
        Me.cmbRT.Size = New System.Drawing.Size(200, 25)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Text = "Aggiustamento:"
        '
        'cmbZona
        '
        Me.cmbZona.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZona.Items.AddRange(New Object() {"Italia", "Nord", "Centro", "Sud"})
        Me.cmbZona.Name = "cmbZona"
        Me.cmbZona.Size = New System.Drawing.Size(90, 25)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Text = "Opzioni avanzate..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lbltsCommento, Me.pBar})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 678)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(760, 22)
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lbltsCommento
        '
        Me.lbltsCommento.Name = "lbltsCommento"
        Me.lbltsCommento.Size = New System.Drawing.Size(593, 17)
        Me.lbltsCommento.Spring = True
        Me.lbltsCommento.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pBar
        '
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(150, 16)
        Me.pBar.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtAnno1)
        Me.GroupBox1.Controls.Add(Me.txtAnno2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtTrend1)
        Me.GroupBox1.Controls.Add(Me.txtTrend2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(470, 78)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Periodo"
        '
        'Label3
        '
        Me.Label3.AutoSize = False
        Me.Label3.Location = New System.Drawing.Point(10, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(220, 17)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Anni di diagnosi (dal - al):"
        '
        'txtAnno1
        '
        Me.txtAnno1.MaxLength = 4
        Me.txtAnno1.Location = New System.Drawing.Point(240, 20)
        Me.txtAnno1.Name = "txtAnno1"
        Me.txtAnno1.Size = New System.Drawing.Size(50, 20)
        Me.txtAnno1.TabIndex = 1
        '
        'txtAnno2
        '
        Me.txtAnno2.MaxLength = 4
        Me.txtAnno2.Location = New System.Drawing.Point(300, 20)
        Me.txtAnno2.Name = "txtAnno2"
        Me.txtAnno2.Size = New System.Drawing.Size(50, 20)
        Me.txtAnno2.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = False
        Me.Label4.Location = New System.Drawing.Point(10, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(220, 17)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Anni per i trend (3-5 anni):"
        '
        'txtTrend1
        '
        Me.txtTrend1.MaxLength = 4
        Me.txtTrend1.Location = New System.Drawing.Point(240, 46)
        Me.txtTrend1.Name = "txtTrend1"
        Me.txtTrend1.Size = New System.Drawing.Size(50, 20)
        Me.txtTrend1.TabIndex = 4
        '
        'txtTrend2
        '
        Me.txtTrend2.MaxLength = 4
        Me.txtTrend2.Location = New System.Drawing.Point(300, 46)
        Me.txtTrend2.Name = "txtTrend2"
        Me.txtTrend2.Size = New System.Drawing.Size(50, 20)
        Me.txtTrend2.TabIndex = 5
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me._chkTest_1)
        Me.GroupBox2.Controls.Add(Me._txtSi_1)
        Me.GroupBox2.Controls.Add(Me._txtNO_1)
        Me.GroupBox2.Controls.Add(Me._chkTest_2)
        Me.GroupBox2.Controls.Add(Me._txtSi_2)
        Me.GroupBox2.Controls.Add(Me._txtNO_2)
        Me.GroupBox2.Controls.Add(Me._chkTest_3)
        Me.GroupBox2.Controls.Add(Me._txtSi_3)
        Me.GroupBox2.Controls.Add(Me._txtNO_3)
        Me.GroupBox2.Controls.Add(Me._chkTest_4)
        Me.GroupBox2.Controls.Add(Me._txtSi_4)
        Me.GroupBox2.Controls.Add(Me._txtNO_4)
        Me.GroupBox2.Controls.Add(Me._chkTest_5)
        Me.GroupBox2.Controls.Add(Me._txtSi_5)
        Me.GroupBox2.Controls.Add(Me._txtNO_5)
        Me.GroupBox2.Controls.Add(Me._chkTest_6)
        Me.GroupBox2.Controls.Add(Me._txtSi_6)
        Me.GroupBox2.Controls.Add(Me._txtNO_6)
        Me.GroupBox2.Controls.Add(Me._chkTest_7)
        Me.GroupBox2.Controls.Add(Me._txtSi_7)
        Me.GroupBox2.Controls.Add(Me._txtNO_7)
        Me.GroupBox2.Controls.Add(Me._chkTest_8)
        Me.GroupBox2.Controls.Add(Me._txtSi_8)
        Me.GroupBox2.Controls.Add(Me._txtNO_8)
        Me.GroupBox2.Controls.Add(Me._chkTest_9)
        Me.GroupBox2.Controls.Add(Me._txtSi_9)
        Me.GroupBox2.Controls.Add(Me._txtNO_9)
        Me.GroupBox2.Controls.Add(Me._chkTest_10)
        Me.GroupBox2.Controls.Add(Me._txtSi_10)
        Me.GroupBox2.Controls.Add(Me._txtNO_10)
        Me.GroupBox2.Controls.Add(Me._chkTest_11)
        Me.GroupBox2.Controls.Add(Me._txtSi_11)
        Me.GroupBox2.Controls.Add(Me._txtNO_11)
        Me.GroupBox2.Controls.Add(Me._chkTest_12)
        Me.GroupBox2.Controls.Add(Me._txtSi_12)
        Me.GroupBox2.Controls.Add(Me._txtNO_12)
        Me.GroupBox2.Controls.Add(Me._chkTest_13)
        Me.GroupBox2.Controls.Add(Me._txtSi_13)
        Me.GroupBox2.Controls.Add(Me._txtNO_13)
        Me.GroupBox2.Controls.Add(Me._chkTest_14)
        Me.GroupBox2.Controls.Add(Me._txtSi_14)
        Me.GroupBox2.Controls.Add(Me._txtNO_14)
        Me.GroupBox2.Controls.Add(Me._chkTest_15)
        Me.GroupBox2.Controls.Add(Me._txtSi_15)
        Me.GroupBox2.Controls.Add(Me._txtNO_15)
        Me.GroupBox2.Controls.Add(Me._chkTest_16)
        Me.GroupBox2.Controls.Add(Me._txtSi_16)
        Me.GroupBox2.Controls.Add(Me._txtNO_16)
        Me.GroupBox2.Controls.Add(Me._chkTest_17)
        Me.GroupBox2.Controls.Add(Me._txtSi_17)
        Me.GroupBox2.Controls.Add(Me._txtNO_17)
        Me.GroupBox2.Controls.Add(Me._chkTest_18)
        Me.GroupBox2.Controls.Add(Me._txtSi_18)
        Me.GroupBox2.Controls.Add(Me._txtNo_18)
        Me.GroupBox2.Controls.Add(Me._chkTest_19)
        Me.GroupBox2.Controls.Add(Me._txtSi_19)
        Me.GroupBox2.Controls.Add(Me._txtNo_19)
        Me.GroupBox2.Controls.Add(Me.bSelAll)
        Me.GroupBox2.Controls.Add(Me.bDeselAll)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtSiTot)
        Me.GroupBox2.Controls.Add(Me.txtNoTot)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 116)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(470, 555)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Test"
        '
        'Label2
        '
        Me.Label2.AutoSize = False
        Me.Label2.Location = New System.Drawing.Point(10, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(300, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Test da eseguire"
        '
        'Label5
        '
        Me.Label5.AutoSize = False
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Location = New System.Drawing.Point(330, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 17)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Superati"
        '
        'Label6
        '
        Me.Label6.AutoSize = False
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label6.Location = New System.Drawing.Point(390, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 17)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Non superati"
        '
        '_chkTest_1
        '
        Me._chkTest_1.Location = New System.Drawing.Point(10, 38)
        Me._chkTest_1.Name = "_chkTest_1"
        Me._chkTest_1.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_1.TabIndex = 3
        Me._chkTest_1.Text = "1. Topografia (IV cifra)"
        '
        '_txtSi_1
        '
        Me._txtSi_1.ReadOnly = True
        Me._txtSi_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_1.Location = New System.Drawing.Point(335, 38)
        Me._txtSi_1.Name = "_txtSi_1"
        Me._txtSi_1.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_1.TabIndex = 4
        '
        '_txtNO_1
        '
        Me._txtNO_1.ReadOnly = True
        Me._txtNO_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNO_1.Location = New System.Drawing.Point(395, 38)
        Me._txtNO_1.Name = "_txtNO_1"
        Me._txtNO_1.Size = New System.Drawing.Size(50, 20)
        Me._txtNO_1.TabIndex = 5
        '
        '_chkTest_2
        '
        Me._chkTest_2.Location = New System.Drawing.Point(10, 62)
        Me._chkTest_2.Name = "_chkTest_2"
        Me._chkTest_2.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_2.TabIndex = 6
        Me._chkTest_2.Text = "2. Sedi mal definite"
        '
        '_txtSi_2
        '
        Me._txtSi_2.ReadOnly = True
        Me._txtSi_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_2.Location = New System.Drawing.Point(335, 62)
        Me._txtSi_2.Name = "_txtSi_2"
        Me._txtSi_2.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_2.TabIndex = 7
        '
        '_txtNO_2
        '
        Me._txtNO_2.ReadOnly = True
        Me._txtNO_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNO_2.Location = New System.Drawing.Point(395, 62)
        Me._txtNO_2.Name = "_txtNO_2"
        Me._txtNO_2.Size = New System.Drawing.Size(50, 20)
        Me._txtNO_2.TabIndex = 8
        '
        '_chkTest_3
        '
        Me._chkTest_3.Location = New System.Drawing.Point(10, 86)
        Me._chkTest_3.Name = "_chkTest_3"
        Me._chkTest_3.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_3.TabIndex = 9
        Me._chkTest_3.Text = "3. Casi D.C.O."
        '
        '_txtSi_3
        '
        Me._txtSi_3.ReadOnly = True
        Me._txtSi_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_3.Location = New System.Drawing.Point(335, 86)
        Me._txtSi_3.Name = "_txtSi_3"
        Me._txtSi_3.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_3.TabIndex = 10
        '
        '_txtNO_3
        '
        Me._txtNO_3.ReadOnly = True
        Me._txtNO_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNO_3.Location = New System.Drawing.Point(395, 86)
        Me._txtNO_3.Name = "_txtNO_3"
        Me._txtNO_3.Size = New System.Drawing.Size(50, 20)
        Me._txtNO_3.TabIndex = 11
        '
        '_chkTest_4
        '
        Me._chkTest_4.Location = New System.Drawing.Point(10, 110)
        Me._chkTest_4.Name = "_chkTest_4"
        Me._chkTest_4.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_4.TabIndex = 12
        Me._chkTest_4.Text = "4. Casi con verifica microscopica"
        '
        '_txtSi_4
        '
        Me._txtSi_4.ReadOnly = True
        Me._txtSi_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_4.Location = New System.Drawing.Point(335, 110)
        Me._txtSi_4.Name = "_txtSi_4"
        Me._txtSi_4.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_4.TabIndex = 13
        '
        '_txtNO_4
        '
        Me._txtNO_4.ReadOnly = True
        Me._txtNO_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNO_4.Location = New System.Drawing.Point(395, 110)
        Me._txtNO_4.Name = "_txtNO_4"
        Me._txtNO_4.Size = New System.Drawing.Size(50, 20)
        Me._txtNO_4.TabIndex = 14
        '
        '_chkTest_5
        '
        Me._chkTest_5.Location = New System.Drawing.Point(10, 134)
        Me._chkTest_5.Name = "_chkTest_5"
        Me._chkTest_5.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_5.TabIndex = 15
        Me._chkTest_5.Text = "5. Distribuzione delle morfologie"
        '
        '_txtSi_5
        '
        Me._txtSi_5.ReadOnly = True
        Me._txtSi_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_5.Location = New System.Drawing.Point(335, 134)
        Me._txtSi_5.Name = "_txtSi_5"
        Me._txtSi_5.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_5.TabIndex = 16
        '
        '_txtNO_5
        '
        Me._txtNO_5.ReadOnly = True
        Me._txtNO_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNO_5.Location = New System.Drawing.Point(395, 134)
        Me._txtNO_5.Name = "_txtNO_5"
        Me._txtNO_5.Size = New System.Drawing.Size(50, 20)
        Me._txtNO_5.TabIndex = 17
        '
        '_chkTest_6
        '
        Me._chkTest_6.Location = New System.Drawing.Point(10, 158)
        Me._chkTest_6.Name = "_chkTest_6"
        Me._chkTest_6.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_6.TabIndex = 18
        Me._chkTest_6.Text = "6. Morfologie generiche"
        '
        '_txtSi_6
        '
        Me._txtSi_6.ReadOnly = True
        Me._txtSi_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_6.Location = New System.Drawing.Point(335, 158)
        Me._txtSi_6.Name = "_txtSi_6"
        Me._txtSi_6.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_6.TabIndex = 19
        '
        '_txtNO_6
        '
        Me._txtNO_6.ReadOnly = True
        Me._txtNO_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNO_6.Location = New System.Drawing.Point(395, 158)
        Me._txtNO_6.Name = "_txtNO_6"
        Me._txtNO_6.Size = New System.Drawing.Size(50, 20)
        Me._txtNO_6.TabIndex = 20
        '
        '_chkTest_7
        '
        Me._chkTest_7.Location = New System.Drawing.Point(10, 182)
        Me._chkTest_7.Name = "_chkTest_7"
        Me._chkTest_7.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_7.TabIndex = 21
        Me._chkTest_7.Text = "7. Valore del rapporto M/I"
        '
        '_txtSi_7
        '
        Me._txtSi_7.ReadOnly = True
        Me._txtSi_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_7.Location = New System.Drawing.Point(335, 182)
        Me._txtSi_7.Name = "_txtSi_7"
        Me._txtSi_7.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_7.TabIndex = 22
        '
        '_txtNO_7
        '
        Me._txtNO_7.ReadOnly = True
        Me._txtNO_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNO_7.Location = New System.Drawing.Point(395, 182)
        Me._txtNO_7.Name = "_txtNO_7"
        Me._txtNO_7.Size = New System.Drawing.Size(50, 20)
        Me._txtNO_7.TabIndex = 23
        '
        '_chkTest_8
        '
        Me._chkTest_8.Location = New System.Drawing.Point(10, 206)
        Me._chkTest_8.Name = "_chkTest_8"
        Me._chkTest_8.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_8.TabIndex = 24
        Me._chkTest_8.Text = "8. Trend del rapporto M/I"
        '
        '_txtSi_8
        '
        Me._txtSi_8.ReadOnly = True
        Me._txtSi_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_8.Location = New System.Drawing.Point(335, 206)
        Me._txtSi_8.Name = "_txtSi_8"
        Me._txtSi_8.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_8.TabIndex = 25
        '
        '_txtNO_8
        '
        Me._txtNO_8.ReadOnly = True
        Me._txtNO_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNO_8.Location = New System.Drawing.Point(395, 206)
        Me._txtNO_8.Name = "_txtNO_8"
        Me._txtNO_8.Size = New System.Drawing.Size(50, 20)
        Me._txtNO_8.TabIndex = 26
        '
        '_chkTest_9
        '
        Me._chkTest_9.Location = New System.Drawing.Point(10, 230)
        Me._chkTest_9.Name = "_chkTest_9"
        Me._chkTest_9.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_9.TabIndex = 27
        Me._chkTest_9.Text = "9. Stabilità del rapporto M/I"
        '
        '_txtSi_9
        '
        Me._txtSi_9.ReadOnly = True
        Me._txtSi_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_9.Location = New System.Drawing.Point(335, 230)
        Me._txtSi_9.Name = "_txtSi_9"
        Me._txtSi_9.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_9.TabIndex = 28
        '
        '_txtNO_9
        '
        Me._txtNO_9.ReadOnly = True
        Me._txtNO_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNO_9.Location = New System.Drawing.Point(395, 230)
        Me._txtNO_9.Name = "_txtNO_9"
        Me._txtNO_9.Size = New System.Drawing.Size(50, 20)
        Me._txtNO_9.TabIndex = 29
        '
        '_chkTest_10
        '
        Me._chkTest_10.Location = New System.Drawing.Point(10, 254)
        Me._chkTest_10.Name = "_chkTest_10"
        Me._chkTest_10.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_10.TabIndex = 30
        Me._chkTest_10.Text = "10. Tasso di incidenza standardizzato"
        '
        '_txtSi_10
        '
        Me._txtSi_10.ReadOnly = True
        Me._txtSi_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_10.Location = New System.Drawing.Point(335, 254)
        Me._txtSi_10.Name = "_txtSi_10"
        Me._txtSi_10.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_10.TabIndex = 31
        '
        '_txtNO_10
        '
        Me._txtNO_10.ReadOnly = True
        Me._txtNO_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNO_10.Location = New System.Drawing.Point(395, 254)
        Me._txtNO_10.Name = "_txtNO_10"
        Me._txtNO_10.Size = New System.Drawing.Size(50, 20)
        Me._txtNO_10.TabIndex = 32
        '
        '_chkTest_11
        '
        Me._chkTest_11.Location = New System.Drawing.Point(10, 278)
        Me._chkTest_11.Name = "_chkTest_11"
        Me._chkTest_11.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_11.TabIndex = 33
        Me._chkTest_11.Text = "11. Rapporto maschi/femmine"
        '
        '_txtSi_11
        '
        Me._txtSi_11.ReadOnly = True
        Me._txtSi_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_11.Location = New System.Drawing.Point(335, 278)
        Me._txtSi_11.Name = "_txtSi_11"
        Me._txtSi_11.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_11.TabIndex = 34
        '
        '_txtNO_11
        '
        Me._txtNO_11.ReadOnly = True
        Me._txtNO_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNO_11.Location = New System.Drawing.Point(395, 278)
        Me._txtNO_11.Name = "_txtNO_11"
        Me._txtNO_11.Size = New System.Drawing.Size(50, 20)
        Me._txtNO_11.TabIndex = 35
        '
        '_chkTest_12
        '
        Me._chkTest_12.Location = New System.Drawing.Point(10, 302)
        Me._chkTest_12.Name = "_chkTest_12"
        Me._chkTest_12.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_12.TabIndex = 36
        Me._chkTest_12.Text = "12. Tasso di incidenza età-specifico"
        '
        '_txtSi_12
        '
        Me._txtSi_12.ReadOnly = True
        Me._txtSi_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_12.Location = New System.Drawing.Point(335, 302)
        Me._txtSi_12.Name = "_txtSi_12"
        Me._txtSi_12.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_12.TabIndex = 37
        '
        '_txtNO_12
        '
        Me._txtNO_12.ReadOnly = True
        Me._txtNO_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNO_12.Location = New System.Drawing.Point(395, 302)
        Me._txtNO_12.Name = "_txtNO_12"
        Me._txtNO_12.Size = New System.Drawing.Size(50, 20)
        Me._txtNO_12.TabIndex = 38
        '
        '_chkTest_13
        '
        Me._chkTest_13.Location = New System.Drawing.Point(10, 326)
        Me._chkTest_13.Name = "_chkTest_13"
        Me._chkTest_13.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_13.TabIndex = 39
        Me._chkTest_13.Text = "13. Stabilità delle verifiche microscopiche"
        '
        '_txtSi_13
        '
        Me._txtSi_13.ReadOnly = True
        Me._txtSi_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_13.Location = New System.Drawing.Point(335, 326)
        Me._txtSi_13.Name = "_txtSi_13"
        Me._txtSi_13.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_13.TabIndex = 40
        '
        '_txtNO_13
        '
        Me._txtNO_13.ReadOnly = True
        Me._txtNO_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNO_13.Location = New System.Drawing.Point(395, 326)
        Me._txtNO_13.Name = "_txtNO_13"
        Me._txtNO_13.Size = New System.Drawing.Size(50, 20)
        Me._txtNO_13.TabIndex = 41
        '
        '_chkTest_14
        '
        Me._chkTest_14.Location = New System.Drawing.Point(10, 350)
        Me._chkTest_14.Name = "_chkTest_14"
        Me._chkTest_14.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_14.TabIndex = 42
        Me._chkTest_14.Text = "14. Incidenza dei tumori infantili"
        '
        '_txtSi_14
        '
        Me._txtSi_14.ReadOnly = True
        Me._txtSi_14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_14.Location = New System.Drawing.Point(335, 350)
        Me._txtSi_14.Name = "_txtSi_14"
        Me._txtSi_14.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_14.TabIndex = 43
        '
        '_txtNO_14
        '
        Me._txtNO_14.ReadOnly = True
        Me._txtNO_14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNO_14.Location = New System.Drawing.Point(395, 350)
        Me._txtNO_14.Name = "_txtNO_14"
        Me._txtNO_14.Size = New System.Drawing.Size(50, 20)
        Me._txtNO_14.TabIndex = 44
        '
        '_chkTest_15
        '
        Me._chkTest_15.Location = New System.Drawing.Point(10, 374)
        Me._chkTest_15.Name = "_chkTest_15"
        Me._chkTest_15.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_15.TabIndex = 45
        Me._chkTest_15.Text = "15. Sopravvivenza a 1 anno"
        '
        '_txtSi_15
        '
        Me._txtSi_15.ReadOnly = True
        Me._txtSi_15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_15.Location = New System.Drawing.Point(335, 374)
        Me._txtSi_15.Name = "_txtSi_15"
        Me._txtSi_15.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_15.TabIndex = 46
        '
        '_txtNO_15
        '
        Me._txtNO_15.ReadOnly = True
        Me._txtNO_15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNO_15.Location = New System.Drawing.Point(395, 374)
        Me._txtNO_15.Name = "_txtNO_15"
        Me._txtNO_15.Size = New System.Drawing.Size(50, 20)
        Me._txtNO_15.TabIndex = 47
        '
        '_chkTest_16
        '
        Me._chkTest_16.Location = New System.Drawing.Point(10, 398)
        Me._chkTest_16.Name = "_chkTest_16"
        Me._chkTest_16.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_16.TabIndex = 48
        Me._chkTest_16.Text = "16. Analisi dei S.I.R. per anno"
        '
        '_txtSi_16
        '
        Me._txtSi_16.ReadOnly = True
        Me._txtSi_16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_16.Location = New System.Drawing.Point(335, 398)
        Me._txtSi_16.Name = "_txtSi_16"
        Me._txtSi_16.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_16.TabIndex = 49
        '
        '_txtNO_16
        '
        Me._txtNO_16.ReadOnly = True
        Me._txtNO_16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNO_16.Location = New System.Drawing.Point(395, 398)
        Me._txtNO_16.Name = "_txtNO_16"
        Me._txtNO_16.Size = New System.Drawing.Size(50, 20)
        Me._txtNO_16.TabIndex = 50
        '
        '_chkTest_17
        '
        Me._chkTest_17.Location = New System.Drawing.Point(10, 422)
        Me._chkTest_17.Name = "_chkTest_17"
        Me._chkTest_17.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_17.TabIndex = 51
        Me._chkTest_17.Text = "17. Percentuale di incongruenze sede-morfologia"
        '
        '_txtSi_17
        '
        Me._txtSi_17.ReadOnly = True
        Me._txtSi_17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_17.Location = New System.Drawing.Point(335, 422)
        Me._txtSi_17.Name = "_txtSi_17"
        Me._txtSi_17.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_17.TabIndex = 52
        '
        '_txtNO_17
        '
        Me._txtNO_17.ReadOnly = True
        Me._txtNO_17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNO_17.Location = New System.Drawing.Point(395, 422)
        Me._txtNO_17.Name = "_txtNO_17"
        Me._txtNO_17.Size = New System.Drawing.Size(50, 20)
        Me._txtNO_17.TabIndex = 53
        '
        '_chkTest_18
        '
        Me._chkTest_18.Location = New System.Drawing.Point(10, 446)
        Me._chkTest_18.Name = "_chkTest_18"
        Me._chkTest_18.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_18.TabIndex = 54
        Me._chkTest_18.Text = "18. Percentuale grading non noto"
        '
        '_txtSi_18
        '
        Me._txtSi_18.ReadOnly = True
        Me._txtSi_18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_18.Location = New System.Drawing.Point(335, 446)
        Me._txtSi_18.Name = "_txtSi_18"
        Me._txtSi_18.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_18.TabIndex = 55
        '
        '_txtNo_18
        '
        Me._txtNo_18.ReadOnly = True
        Me._txtNo_18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNo_18.Location = New System.Drawing.Point(395, 446)
        Me._txtNo_18.Name = "_txtNo_18"
        Me._txtNo_18.Size = New System.Drawing.Size(50, 20)
        Me._txtNo_18.TabIndex = 56
        '
        '_chkTest_19
        '
        Me._chkTest_19.Location = New System.Drawing.Point(10, 470)
        Me._chkTest_19.Name = "_chkTest_19"
        Me._chkTest_19.Size = New System.Drawing.Size(315, 20)
        Me._chkTest_19.TabIndex = 57
        Me._chkTest_19.Text = "19. Percentuale follow-up non aggiornati"
        '
        '_txtSi_19
        '
        Me._txtSi_19.ReadOnly = True
        Me._txtSi_19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtSi_19.Location = New System.Drawing.Point(335, 470)
        Me._txtSi_19.Name = "_txtSi_19"
        Me._txtSi_19.Size = New System.Drawing.Size(50, 20)
        Me._txtSi_19.TabIndex = 58
        '
        '_txtNo_19
        '
        Me._txtNo_19.ReadOnly = True
        Me._txtNo_19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._txtNo_19.Location = New System.Drawing.Point(395, 470)
        Me._txtNo_19.Name = "_txtNo_19"
        Me._txtNo_19.Size = New System.Drawing.Size(50, 20)
        Me._txtNo_19.TabIndex = 59
        '
        'bSelAll
        '
        Me.bSelAll.Location = New System.Drawing.Point(10, 502)
        Me.bSelAll.Name = "bSelAll"
        Me.bSelAll.Size = New System.Drawing.Size(110, 25)
        Me.bSelAll.TabIndex = 60
        Me.bSelAll.Text = "Seleziona tutti"
        '
        'bDeselAll
        '
        Me.bDeselAll.Location = New System.Drawing.Point(126, 502)
        Me.bDeselAll.Name = "bDeselAll"
        Me.bDeselAll.Size = New System.Drawing.Size(110, 25)
        Me.bDeselAll.TabIndex = 61
        Me.bDeselAll.Text = "Deseleziona tutti"
        '
        'Label7
        '
        Me.Label7.AutoSize = False
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.Location = New System.Drawing.Point(260, 506)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 17)
        Me.Label7.TabIndex = 62
        Me.Label7.Text = "Totale:"
        '
        'txtSiTot
        '
        Me.txtSiTot.ReadOnly = True
        Me.txtSiTot.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSiTot.Location = New System.Drawing.Point(335, 504)
        Me.txtSiTot.Name = "txtSiTot"
        Me.txtSiTot.Size = New System.Drawing.Size(50, 20)
        Me.txtSiTot.TabIndex = 63
        '
        'txtNoTot
        '
        Me.txtNoTot.ReadOnly = True
        Me.txtNoTot.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtNoTot.Location = New System.Drawing.Point(395, 504)
        Me.txtNoTot.Name = "txtNoTot"
        Me.txtNoTot.Size = New System.Drawing.Size(50, 20)
        Me.txtNoTot.TabIndex = 64
        '
        'FrameRis
        '
        Me.FrameRis.Controls.Add(Me.picTot)
        Me.FrameRis.Controls.Add(Me.Label1)
        Me.FrameRis.Controls.Add(Me.lblTot)
        Me.FrameRis.Controls.Add(Me.picAcc)
        Me.FrameRis.Controls.Add(Me.Label10)
        Me.FrameRis.Controls.Add(Me.lblAcc)
        Me.FrameRis.Controls.Add(Me.picCom)
        Me.FrameRis.Controls.Add(Me.Label12)
        Me.FrameRis.Controls.Add(Me.lblCom)
        Me.FrameRis.Controls.Add(Me.picErr)
        Me.FrameRis.Controls.Add(Me.Label14)
        Me.FrameRis.Controls.Add(Me.lblErr)
        Me.FrameRis.Location = New System.Drawing.Point(494, 32)
        Me.FrameRis.Name = "FrameRis"
        Me.FrameRis.Size = New System.Drawing.Size(254, 200)
        Me.FrameRis.TabIndex = 3
        Me.FrameRis.TabStop = False
        Me.FrameRis.Text = "Risultati"
        '
        'picTot
        '
        Me.picTot.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picTot.TabStop = False
        Me.picTot.Location = New System.Drawing.Point(12, 22)
        Me.picTot.Name = "picTot"
        Me.picTot.Size = New System.Drawing.Size(32, 32)
        '
        'Label1
        '
        Me.Label1.AutoSize = False
        Me.Label1.Location = New System.Drawing.Point(54, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(190, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Benchmark totale"
        '
        'lblTot
        '
        Me.lblTot.AutoSize = False
        Me.lblTot.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTot.Location = New System.Drawing.Point(54, 38)
        Me.lblTot.Name = "lblTot"
        Me.lblTot.Size = New System.Drawing.Size(190, 16)
        Me.lblTot.TabIndex = 1
        Me.lblTot.Text = ""
        '
        'picAcc
        '
        Me.picAcc.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAcc.TabStop = False
        Me.picAcc.Location = New System.Drawing.Point(12, 66)
        Me.picAcc.Name = "picAcc"
        Me.picAcc.Size = New System.Drawing.Size(32, 32)
        '
        'Label10
        '
        Me.Label10.AutoSize = False
        Me.Label10.Location = New System.Drawing.Point(54, 66)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(190, 15)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Accuratezza"
        '
        'lblAcc
        '
        Me.lblAcc.AutoSize = False
        Me.lblAcc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblAcc.Location = New System.Drawing.Point(54, 82)
        Me.lblAcc.Name = "lblAcc"
        Me.lblAcc.Size = New System.Drawing.Size(190, 16)
        Me.lblAcc.TabIndex = 3
        Me.lblAcc.Text = ""
        '
        'picCom
        '
        Me.picCom.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picCom.TabStop = False
        Me.picCom.Location = New System.Drawing.Point(12, 110)
        Me.picCom.Name = "picCom"
        Me.picCom.Size = New System.Drawing.Size(32, 32)
        '
        'Label12
        '
        Me.Label12.AutoSize = False
        Me.Label12.Location = New System.Drawing.Point(54, 110)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(190, 15)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Completezza"
        '
        'lblCom
        '
        Me.lblCom.AutoSize = False
        Me.lblCom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblCom.Location = New System.Drawing.Point(54, 126)
        Me.lblCom.Name = "lblCom"
        Me.lblCom.Size = New System.Drawing.Size(190, 16)
        Me.lblCom.TabIndex = 5
        Me.lblCom.Text = ""
        '
        'picErr
        '
        Me.picErr.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picErr.TabStop = False
        Me.picErr.Location = New System.Drawing.Point(12, 154)
        Me.picErr.Name = "picErr"
        Me.picErr.Size = New System.Drawing.Size(32, 32)
        '
        'Label14
        '
        Me.Label14.AutoSize = False
        Me.Label14.Location = New System.Drawing.Point(54, 154)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(190, 15)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "Valori fuori limiti"
        '
        'lblErr
        '
        Me.lblErr.AutoSize = False
        Me.lblErr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblErr.Location = New System.Drawing.Point(54, 170)
        Me.lblErr.Name = "lblErr"
        Me.lblErr.Size = New System.Drawing.Size(190, 16)
        Me.lblErr.TabIndex = 7
        Me.lblErr.Text = ""
        '
        'btsVisualizzaReport
        '
        Me.btsVisualizzaReport.Location = New System.Drawing.Point(494, 600)
        Me.btsVisualizzaReport.Name = "btsVisualizzaReport"
        Me.btsVisualizzaReport.Size = New System.Drawing.Size(254, 28)
        Me.btsVisualizzaReport.TabIndex = 4
        Me.btsVisualizzaReport.Text = "Visualizza report"
        '
        'bEsci
        '
        Me.bEsci.Location = New System.Drawing.Point(494, 640)
        Me.bEsci.Name = "bEsci"
        Me.bEsci.Size = New System.Drawing.Size(254, 28)
        Me.bEsci.TabIndex = 5
        Me.bEsci.Text = "Esci"
        '
        'imgList
        '
        Me.imgList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgList.ImageSize = New System.Drawing.Size(32, 32)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.Add(CType(resources.GetObject("imgList.Images0"), System.Drawing.Image))
        Me.imgList.Images.Add(CType(resources.GetObject("imgList.Images1"), System.Drawing.Image))
        Me.imgList.Images.Add(CType(resources.GetObject("imgList.Images2"), System.Drawing.Image))
        '
        'frmAnalisi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 700)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.FrameRis)
        Me.Controls.Add(Me.btsVisualizzaReport)
        Me.Controls.Add(Me.bEsci)
        Me.Controls.Add(Me.StatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmAnalisi"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Esegui l'analisi"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.FrameRis.ResumeLayout(False)
        Me.FrameRis.PerformLayout()
        CType(Me.picTot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAcc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picErr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblErr As System.Windows.Forms.Label
    Friend WithEvents lblAcc As System.Windows.Forms.Label
    Friend WithEvents lblCom As System.Windows.Forms.Label
    Public WithEvents _txtNo_19 As System.Windows.Forms.TextBox
    Friend WithEvents lblTot As System.Windows.Forms.Label
    Public WithEvents _txtSi_19 As System.Windows.Forms.TextBox
    Public WithEvents _chkTest_19 As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents _txtNo_18 As System.Windows.Forms.TextBox
    Public WithEvents _txtSi_18 As System.Windows.Forms.TextBox
    Public WithEvents _chkTest_18 As System.Windows.Forms.CheckBox
    Public WithEvents _txtNO_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtSi_1 As System.Windows.Forms.TextBox
    Friend WithEvents FrameRis As System.Windows.Forms.GroupBox
    Friend WithEvents btsVisualizzaReport As System.Windows.Forms.Button
    Friend WithEvents picErr As System.Windows.Forms.PictureBox
    Friend WithEvents picAcc As System.Windows.Forms.PictureBox
    Friend WithEvents picCom As System.Windows.Forms.PictureBox
    Friend WithEvents picTot As System.Windows.Forms.PictureBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents _txtNO_2 As System.Windows.Forms.TextBox
    Public WithEvents _txtSi_2 As System.Windows.Forms.TextBox
    Public WithEvents _txtNO_3 As System.Windows.Forms.TextBox
    Public WithEvents _txtSi_3 As System.Windows.Forms.TextBox
    Public WithEvents _txtNO_4 As System.Windows.Forms.TextBox
    Public WithEvents _txtSi_4 As System.Windows.Forms.TextBox
    Public WithEvents _txtNO_5 As System.Windows.Forms.TextBox
    Public WithEvents _txtSi_5 As System.Windows.Forms.TextBox
    Public WithEvents _txtNO_6 As System.Windows.Forms.TextBox
    Public WithEvents _txtSi_6 As System.Windows.Forms.TextBox
    Public WithEvents _txtNO_7 As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lbltsCommento As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btsOk As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Public WithEvents _txtSi_7 As System.Windows.Forms.TextBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents cmbRT As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cmbZona As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents pBar As System.Windows.Forms.ToolStripProgressBar
    Public WithEvents _txtNO_8 As System.Windows.Forms.TextBox
    Public WithEvents _txtSi_8 As System.Windows.Forms.TextBox
    Public WithEvents _txtNO_10 As System.Windows.Forms.TextBox
    Public WithEvents _txtSi_10 As System.Windows.Forms.TextBox
    Public WithEvents _txtNO_11 As System.Windows.Forms.TextBox
    Public WithEvents _txtSi_11 As System.Windows.Forms.TextBox
    Public WithEvents _txtSi_12 As System.Windows.Forms.TextBox
    Public WithEvents _txtNO_12 As System.Windows.Forms.TextBox
    Public WithEvents _txtNO_13 As System.Windows.Forms.TextBox
    Public WithEvents _txtSi_13 As System.Windows.Forms.TextBox
    Friend WithEvents bEsci As System.Windows.Forms.Button
    Public WithEvents _txtSi_14 As System.Windows.Forms.TextBox
    Public WithEvents _txtNO_14 As System.Windows.Forms.TextBox
    Public WithEvents _txtNO_15 As System.Windows.Forms.TextBox
    Public WithEvents _txtSi_15 As System.Windows.Forms.TextBox
    Public WithEvents _txtSi_9 As System.Windows.Forms.TextBox
    Public WithEvents _txtNO_9 As System.Windows.Forms.TextBox
    Public WithEvents _txtSi_16 As System.Windows.Forms.TextBox
    Public WithEvents _txtNO_16 As System.Windows.Forms.TextBox
    Public WithEvents txtTrend2 As System.Windows.Forms.TextBox
    Public WithEvents txtTrend1 As System.Windows.Forms.TextBox
    Public WithEvents _txtNO_17 As System.Windows.Forms.TextBox
    Public WithEvents _txtSi_17 As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents _chkTest_17 As System.Windows.Forms.CheckBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents _chkTest_16 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTest_9 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTest_15 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTest_6 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTest_14 As System.Windows.Forms.CheckBox
    Public WithEvents bDeselAll As System.Windows.Forms.Button
    Public WithEvents bSelAll As System.Windows.Forms.Button
    Public WithEvents _chkTest_13 As System.Windows.Forms.CheckBox
    Public WithEvents txtSiTot As System.Windows.Forms.TextBox
    Public WithEvents txtNoTot As System.Windows.Forms.TextBox
    Public WithEvents _chkTest_11 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTest_12 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTest_10 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTest_8 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTest_7 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTest_5 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTest_4 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTest_3 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTest_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTest_1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents txtAnno2 As System.Windows.Forms.TextBox
    Public WithEvents txtAnno1 As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
End Class
