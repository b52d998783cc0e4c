<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvanzate
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Per modificarla è possibile utilizzare Progettazione Windows Form.  
    'Non utilizzare l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvanzate))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkOttPred = New System.Windows.Forms.RadioButton
        Me.cmbCorrV1 = New System.Windows.Forms.ComboBox
        Me.chkCorr1 = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtAnnoF = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmbRTS = New System.Windows.Forms.ComboBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.chkAuto = New System.Windows.Forms.RadioButton
        Me.chkManuale = New System.Windows.Forms.RadioButton
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.chkEsclM = New System.Windows.Forms.CheckBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.bEsci = New System.Windows.Forms.Button
        Me.chkEsclC = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkInterpreta = New System.Windows.Forms.CheckBox
        Me.chkEsclE = New System.Windows.Forms.CheckBox
        Me.chkEsclV = New System.Windows.Forms.CheckBox
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.chkOttPred)
        Me.GroupBox3.Controls.Add(Me.cmbCorrV1)
        Me.GroupBox3.Controls.Add(Me.chkCorr1)
        Me.GroupBox3.Location = New System.Drawing.Point(297, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(263, 81)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Adattamento FET (a,b)/(c,d)"
        '
        'chkOttPred
        '
        Me.chkOttPred.AutoSize = True
        Me.chkOttPred.Location = New System.Drawing.Point(9, 20)
        Me.chkOttPred.Name = "chkOttPred"
        Me.chkOttPred.Size = New System.Drawing.Size(144, 17)
        Me.chkOttPred.TabIndex = 6
        Me.chkOttPred.Text = "Ottimizzazione predefinita"
        Me.chkOttPred.UseVisualStyleBackColor = True
        '
        'cmbCorrV1
        '
        Me.cmbCorrV1.Enabled = False
        Me.cmbCorrV1.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbCorrV1.Location = New System.Drawing.Point(150, 42)
        Me.cmbCorrV1.Name = "cmbCorrV1"
        Me.cmbCorrV1.Size = New System.Drawing.Size(50, 21)
        Me.cmbCorrV1.TabIndex = 3
        Me.cmbCorrV1.Text = "1"
        '
        'chkCorr1
        '
        Me.chkCorr1.AutoSize = True
        Me.chkCorr1.Location = New System.Drawing.Point(9, 43)
        Me.chkCorr1.Name = "chkCorr1"
        Me.chkCorr1.Size = New System.Drawing.Size(128, 17)
        Me.chkCorr1.TabIndex = 2
        Me.chkCorr1.Text = "(c+d)=k*(a+b)  con k="
        Me.chkCorr1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(9, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 18)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Verifica follow-up al 31/12/"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(429, 256)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "= opzioni non consigliate"
        '
        'txtAnnoF
        '
        Me.txtAnnoF.Location = New System.Drawing.Point(154, 28)
        Me.txtAnnoF.Name = "txtAnnoF"
        Me.txtAnnoF.Size = New System.Drawing.Size(38, 20)
        Me.txtAnnoF.TabIndex = 9
        Me.txtAnnoF.Text = "2007"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.cmbRTS)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Controls.Add(Me.chkAuto)
        Me.GroupBox1.Controls.Add(Me.chkManuale)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(263, 119)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tipo registro"
        '
        'cmbRTS
        '
        Me.cmbRTS.Enabled = False
        Me.cmbRTS.FormattingEnabled = True
        Me.cmbRTS.Items.AddRange(New Object() {"Colon-retto", "Mammella"})
        Me.cmbRTS.Location = New System.Drawing.Point(27, 84)
        Me.cmbRTS.Name = "cmbRTS"
        Me.cmbRTS.Size = New System.Drawing.Size(168, 21)
        Me.cmbRTS.TabIndex = 3
        Me.cmbRTS.Text = "Mammella"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(9, 64)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(127, 17)
        Me.RadioButton1.TabIndex = 2
        Me.RadioButton1.Text = "Registro specializzato"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'chkAuto
        '
        Me.chkAuto.AutoSize = True
        Me.chkAuto.Location = New System.Drawing.Point(9, 41)
        Me.chkAuto.Name = "chkAuto"
        Me.chkAuto.Size = New System.Drawing.Size(176, 17)
        Me.chkAuto.TabIndex = 1
        Me.chkAuto.Text = "Registro generale automatizzato"
        Me.chkAuto.UseVisualStyleBackColor = True
        '
        'chkManuale
        '
        Me.chkManuale.AutoSize = True
        Me.chkManuale.Location = New System.Drawing.Point(9, 18)
        Me.chkManuale.Name = "chkManuale"
        Me.chkManuale.Size = New System.Drawing.Size(197, 17)
        Me.chkManuale.TabIndex = 0
        Me.chkManuale.Text = "Registro generale non automatizzato"
        Me.chkManuale.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(285, 67)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 7
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(285, 46)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 6
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(285, 88)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'chkEsclM
        '
        Me.chkEsclM.AutoSize = True
        Me.chkEsclM.Location = New System.Drawing.Point(307, 68)
        Me.chkEsclM.Name = "chkEsclM"
        Me.chkEsclM.Size = New System.Drawing.Size(148, 17)
        Me.chkEsclM.TabIndex = 3
        Me.chkEsclM.Text = "Escludi codifiche M9950+"
        Me.chkEsclM.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.SystemColors.Control
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(414, 254)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 14
        Me.PictureBox4.TabStop = False
        '
        'bEsci
        '
        Me.bEsci.BackColor = System.Drawing.SystemColors.Control
        Me.bEsci.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bEsci.Location = New System.Drawing.Point(257, 256)
        Me.bEsci.Margin = New System.Windows.Forms.Padding(1)
        Me.bEsci.Name = "bEsci"
        Me.bEsci.Size = New System.Drawing.Size(58, 22)
        Me.bEsci.TabIndex = 11
        Me.bEsci.Text = "OK"
        Me.bEsci.UseVisualStyleBackColor = False
        '
        'chkEsclC
        '
        Me.chkEsclC.AutoSize = True
        Me.chkEsclC.Location = New System.Drawing.Point(307, 24)
        Me.chkEsclC.Name = "chkEsclC"
        Me.chkEsclC.Size = New System.Drawing.Size(192, 17)
        Me.chkEsclC.TabIndex = 0
        Me.chkEsclC.Text = "Escludi tumori cutanei M8051-8131"
        Me.chkEsclC.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.chkInterpreta)
        Me.GroupBox2.Controls.Add(Me.txtAnnoF)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.PictureBox3)
        Me.GroupBox2.Controls.Add(Me.PictureBox2)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Controls.Add(Me.chkEsclM)
        Me.GroupBox2.Controls.Add(Me.chkEsclE)
        Me.GroupBox2.Controls.Add(Me.chkEsclV)
        Me.GroupBox2.Controls.Add(Me.chkEsclC)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 137)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(548, 111)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Altre opzioni"
        '
        'chkInterpreta
        '
        Me.chkInterpreta.AutoSize = True
        Me.chkInterpreta.Location = New System.Drawing.Point(25, 66)
        Me.chkInterpreta.Name = "chkInterpreta"
        Me.chkInterpreta.Size = New System.Drawing.Size(135, 17)
        Me.chkInterpreta.TabIndex = 10
        Me.chkInterpreta.Text = "Genera chiavi di lettura"
        Me.chkInterpreta.UseVisualStyleBackColor = True
        '
        'chkEsclE
        '
        Me.chkEsclE.AutoSize = True
        Me.chkEsclE.Location = New System.Drawing.Point(307, 47)
        Me.chkEsclE.Name = "chkEsclE"
        Me.chkEsclE.Size = New System.Drawing.Size(178, 17)
        Me.chkEsclE.TabIndex = 2
        Me.chkEsclE.Text = "Escludi tumori SNC non infiltranti"
        Me.chkEsclE.UseVisualStyleBackColor = True
        '
        'chkEsclV
        '
        Me.chkEsclV.AutoSize = True
        Me.chkEsclV.Location = New System.Drawing.Point(307, 89)
        Me.chkEsclV.Name = "chkEsclV"
        Me.chkEsclV.Size = New System.Drawing.Size(197, 17)
        Me.chkEsclV.TabIndex = 1
        Me.chkEsclV.Text = "Escludi tumori vescicali non infiltranti"
        Me.chkEsclV.UseVisualStyleBackColor = True
        '
        'frmAvanzate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(572, 286)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.bEsci)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmAvanzate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Opzioni avanzate"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkOttPred As System.Windows.Forms.RadioButton
    Friend WithEvents cmbCorrV1 As System.Windows.Forms.ComboBox
    Friend WithEvents chkCorr1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtAnnoF As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbRTS As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents chkAuto As System.Windows.Forms.RadioButton
    Friend WithEvents chkManuale As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkEsclM As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Public WithEvents bEsci As System.Windows.Forms.Button
    Friend WithEvents chkEsclC As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkEsclE As System.Windows.Forms.CheckBox
    Friend WithEvents chkEsclV As System.Windows.Forms.CheckBox
    Friend WithEvents chkInterpreta As System.Windows.Forms.CheckBox
End Class
