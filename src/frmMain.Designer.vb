<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me.lstFile = New System.Windows.Forms.ListBox
        Me.Shape4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.mFile = New System.Windows.Forms.ToolStripMenuItem
        Me.FisherExactTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mEsci = New System.Windows.Forms.ToolStripMenuItem
        Me.mInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.mGuida = New System.Windows.Forms.ToolStripMenuItem
        Me.mInfCheckRT = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.bEsegui = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.bImpC = New System.Windows.Forms.ToolStripButton
        Me.bImpM = New System.Windows.Forms.ToolStripButton
        Me.bImpP = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ConFinDiaOpen = New System.Windows.Forms.OpenFileDialog
        Me.ConFinDiaSave = New System.Windows.Forms.SaveFileDialog
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainMenu1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.SteelBlue
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture1.Image = CType(resources.GetObject("Picture1.Image"), System.Drawing.Image)
        Me.Picture1.Location = New System.Drawing.Point(305, 71)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Padding = New System.Windows.Forms.Padding(1)
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(66, 66)
        Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Picture1.TabIndex = 27
        Me.Picture1.TabStop = False
        '
        'lstFile
        '
        Me.lstFile.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lstFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstFile.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstFile.ForeColor = System.Drawing.Color.SteelBlue
        Me.lstFile.FormattingEnabled = True
        Me.lstFile.HorizontalScrollbar = True
        Me.lstFile.ItemHeight = 16
        Me.lstFile.Location = New System.Drawing.Point(22, 144)
        Me.lstFile.Margin = New System.Windows.Forms.Padding(4)
        Me.lstFile.Name = "lstFile"
        Me.lstFile.Size = New System.Drawing.Size(356, 82)
        Me.lstFile.TabIndex = 30
        '
        'Shape4
        '
        Me.Shape4.BackColor = System.Drawing.Color.SteelBlue
        Me.Shape4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape4.Location = New System.Drawing.Point(363, 92)
        Me.Shape4.Name = "Shape4"
        Me.Shape4.Size = New System.Drawing.Size(29, 24)
        Me.Shape4.TabIndex = 29
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.SteelBlue
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(9, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(299, 24)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "  Consorzio Nazionale Esempio"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mFile, Me.mInfo})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(399, 24)
        Me.MainMenu1.TabIndex = 31
        '
        'mFile
        '
        Me.mFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FisherExactTestToolStripMenuItem, Me.mEsci})
        Me.mFile.Name = "mFile"
        Me.mFile.Size = New System.Drawing.Size(37, 20)
        Me.mFile.Text = "File"
        '
        'FisherExactTestToolStripMenuItem
        '
        Me.FisherExactTestToolStripMenuItem.Name = "FisherExactTestToolStripMenuItem"
        Me.FisherExactTestToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.FisherExactTestToolStripMenuItem.Text = "Fisher Exact Test"
        '
        'mEsci
        '
        Me.mEsci.Name = "mEsci"
        Me.mEsci.Size = New System.Drawing.Size(160, 22)
        Me.mEsci.Text = "Esci"
        '
        'mInfo
        '
        Me.mInfo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mGuida, Me.mInfCheckRT})
        Me.mInfo.Name = "mInfo"
        Me.mInfo.Size = New System.Drawing.Size(24, 20)
        Me.mInfo.Text = "?"
        '
        'mGuida
        '
        Me.mGuida.Name = "mGuida"
        Me.mGuida.Size = New System.Drawing.Size(245, 22)
        Me.mGuida.Text = "Guida in linea"
        '
        'mInfCheckRT
        '
        Me.mInfCheckRT.Name = "mInfCheckRT"
        Me.mInfCheckRT.Size = New System.Drawing.Size(245, 22)
        Me.mInfCheckRT.Text = "Informazioni su CheckSOLVOLIN..."
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.bEsegui, Me.ToolStripSeparator2, Me.bImpC, Me.bImpM, Me.bImpP, Me.ToolStripSeparator1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(399, 39)
        Me.ToolStrip1.TabIndex = 32
        '
        'bEsegui
        '
        Me.bEsegui.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.bEsegui.Image = CType(resources.GetObject("bEsegui.Image"), System.Drawing.Image)
        Me.bEsegui.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.bEsegui.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bEsegui.Name = "bEsegui"
        Me.bEsegui.Size = New System.Drawing.Size(36, 36)
        Me.bEsegui.Text = "ToolStripButton4"
        Me.bEsegui.ToolTipText = "Esegui l'analisi dei dati"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'bImpC
        '
        Me.bImpC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.bImpC.Image = CType(resources.GetObject("bImpC.Image"), System.Drawing.Image)
        Me.bImpC.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.bImpC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bImpC.Name = "bImpC"
        Me.bImpC.Size = New System.Drawing.Size(36, 36)
        Me.bImpC.Text = "ToolStripButton1"
        Me.bImpC.ToolTipText = "Importa i CASI"
        '
        'bImpM
        '
        Me.bImpM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.bImpM.Image = CType(resources.GetObject("bImpM.Image"), System.Drawing.Image)
        Me.bImpM.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.bImpM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bImpM.Name = "bImpM"
        Me.bImpM.Size = New System.Drawing.Size(36, 36)
        Me.bImpM.Text = "ToolStripButton2"
        Me.bImpM.ToolTipText = "Importa la MORTALITA'"
        '
        'bImpP
        '
        Me.bImpP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.bImpP.Image = CType(resources.GetObject("bImpP.Image"), System.Drawing.Image)
        Me.bImpP.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.bImpP.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bImpP.Name = "bImpP"
        Me.bImpP.Size = New System.Drawing.Size(36, 36)
        Me.bImpP.Text = "ToolStripButton3"
        Me.bImpP.ToolTipText = "Importa la POPOLAZIONE"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(399, 250)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.lstFile)
        Me.Controls.Add(Me.Shape4)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CheckSOLVOLIN"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Friend WithEvents lstFile As System.Windows.Forms.ListBox
	Public WithEvents Shape4 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents mFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FisherExactTestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mEsci As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mInfo As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mGuida As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mInfCheckRT As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
	Friend WithEvents bEsegui As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents bImpC As System.Windows.Forms.ToolStripButton
	Friend WithEvents bImpM As System.Windows.Forms.ToolStripButton
	Friend WithEvents bImpP As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConFinDiaOpen As System.Windows.Forms.OpenFileDialog
	Friend WithEvents ConFinDiaSave As System.Windows.Forms.SaveFileDialog
#End Region 
End Class
