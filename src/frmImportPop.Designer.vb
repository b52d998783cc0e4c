<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportPop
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
    Public WithEvents bIndietro As System.Windows.Forms.Button
    Public WithEvents bAvanti As System.Windows.Forms.Button
    Public WithEvents bFine As System.Windows.Forms.Button
    Public WithEvents bEsci As System.Windows.Forms.Button
    Public WithEvents _cmbImporta_0 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbImporta_1 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbImporta_2 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbImporta_3 As System.Windows.Forms.ComboBox
    Public WithEvents _Label_0 As System.Windows.Forms.Label
    Public WithEvents _Label_1 As System.Windows.Forms.Label
    Public WithEvents _Label_2 As System.Windows.Forms.Label
    Public WithEvents _Label_3 As System.Windows.Forms.Label
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents txtSQL As System.Windows.Forms.TextBox
    Public WithEvents pBar As System.Windows.Forms.ProgressBar
    Public WithEvents lblComment As System.Windows.Forms.Label
    Public WithEvents _Frame_1 As System.Windows.Forms.Panel
    Public WithEvents lstTabella As System.Windows.Forms.ListBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents _Frame_0 As System.Windows.Forms.Panel
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla all'interno dell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.bIndietro = New System.Windows.Forms.Button()
        Me.bAvanti = New System.Windows.Forms.Button()
        Me.bFine = New System.Windows.Forms.Button()
        Me.bEsci = New System.Windows.Forms.Button()
        Me._Frame_1 = New System.Windows.Forms.Panel()
        Me._cmbImporta_0 = New System.Windows.Forms.ComboBox()
        Me._cmbImporta_1 = New System.Windows.Forms.ComboBox()
        Me._cmbImporta_2 = New System.Windows.Forms.ComboBox()
        Me._cmbImporta_3 = New System.Windows.Forms.ComboBox()
        Me._Label_0 = New System.Windows.Forms.Label()
        Me._Label_1 = New System.Windows.Forms.Label()
        Me._Label_2 = New System.Windows.Forms.Label()
        Me._Label_3 = New System.Windows.Forms.Label()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.txtSQL = New System.Windows.Forms.TextBox()
        Me.pBar = New System.Windows.Forms.ProgressBar()
        Me.lblComment = New System.Windows.Forms.Label()
        Me._Frame_0 = New System.Windows.Forms.Panel()
        Me.lstTabella = New System.Windows.Forms.ListBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me._Frame_1.SuspendLayout()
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
        Me.bIndietro.Location = New System.Drawing.Point(474, 189)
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
        Me.bAvanti.Location = New System.Drawing.Point(563, 189)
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
        Me.bFine.Location = New System.Drawing.Point(652, 189)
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
        Me.bEsci.Location = New System.Drawing.Point(725, 189)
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
        Me._Frame_1.Controls.Add(Me._cmbImporta_0)
        Me._Frame_1.Controls.Add(Me._cmbImporta_1)
        Me._Frame_1.Controls.Add(Me._cmbImporta_2)
        Me._Frame_1.Controls.Add(Me._cmbImporta_3)
        Me._Frame_1.Controls.Add(Me._Label_0)
        Me._Frame_1.Controls.Add(Me._Label_1)
        Me._Frame_1.Controls.Add(Me._Label_2)
        Me._Frame_1.Controls.Add(Me._Label_3)
        Me._Frame_1.Controls.Add(Me.Command2)
        Me._Frame_1.Controls.Add(Me.txtSQL)
        Me._Frame_1.Controls.Add(Me.pBar)
        Me._Frame_1.Controls.Add(Me.lblComment)
        Me._Frame_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Frame_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame_1.Location = New System.Drawing.Point(0, 3)
        Me._Frame_1.Name = "_Frame_1"
        Me._Frame_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame_1.Size = New System.Drawing.Size(801, 181)
        Me._Frame_1.TabIndex = 13
        Me._Frame_1.Text = "Frame1"
        Me._Frame_1.Visible = False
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
        Me._cmbImporta_2.Location = New System.Drawing.Point(553, 16)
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
        Me._cmbImporta_3.Location = New System.Drawing.Point(553, 43)
        Me._cmbImporta_3.Name = "_cmbImporta_3"
        Me._cmbImporta_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbImporta_3.Size = New System.Drawing.Size(232, 22)
        Me._cmbImporta_3.TabIndex = 3
        '
        '_Label_0
        '
        Me._Label_0.BackColor = System.Drawing.Color.Transparent
        Me._Label_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_0.Location = New System.Drawing.Point(0, 19)
        Me._Label_0.Name = "_Label_0"
        Me._Label_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_0.Size = New System.Drawing.Size(137, 19)
        Me._Label_0.TabIndex = 20
        Me._Label_0.Text = "Anno"
        Me._Label_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label_1
        '
        Me._Label_1.BackColor = System.Drawing.Color.Transparent
        Me._Label_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_1.Location = New System.Drawing.Point(0, 46)
        Me._Label_1.Name = "_Label_1"
        Me._Label_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_1.Size = New System.Drawing.Size(137, 19)
        Me._Label_1.TabIndex = 21
        Me._Label_1.Text = "Sesso"
        Me._Label_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label_2
        '
        Me._Label_2.BackColor = System.Drawing.Color.Transparent
        Me._Label_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_2.Location = New System.Drawing.Point(403, 19)
        Me._Label_2.Name = "_Label_2"
        Me._Label_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_2.Size = New System.Drawing.Size(137, 19)
        Me._Label_2.TabIndex = 22
        Me._Label_2.Text = "Età / classe di età"
        Me._Label_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label_3
        '
        Me._Label_3.BackColor = System.Drawing.Color.Transparent
        Me._Label_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label_3.Location = New System.Drawing.Point(403, 46)
        Me._Label_3.Name = "_Label_3"
        Me._Label_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label_3.Size = New System.Drawing.Size(137, 19)
        Me._Label_3.TabIndex = 23
        Me._Label_3.Text = "Numero di residenti"
        Me._Label_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(413, 78)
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
        Me.txtSQL.Location = New System.Drawing.Point(553, 78)
        Me.txtSQL.MaxLength = 0
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSQL.Size = New System.Drawing.Size(232, 20)
        Me.txtSQL.TabIndex = 32
        Me.txtSQL.Visible = False
        '
        'pBar
        '
        Me.pBar.Location = New System.Drawing.Point(7, 160)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(783, 10)
        Me.pBar.TabIndex = 29
        Me.pBar.Visible = False
        '
        'lblComment
        '
        Me.lblComment.BackColor = System.Drawing.Color.Transparent
        Me.lblComment.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblComment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblComment.Location = New System.Drawing.Point(7, 138)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblComment.Size = New System.Drawing.Size(554, 19)
        Me.lblComment.TabIndex = 30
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
        Me._Frame_0.Size = New System.Drawing.Size(814, 184)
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
        Me.lstTabella.Location = New System.Drawing.Point(40, 16)
        Me.lstTabella.Name = "lstTabella"
        Me.lstTabella.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstTabella.Size = New System.Drawing.Size(225, 158)
        Me.lstTabella.TabIndex = 23
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(280, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(265, 78)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Selezionare la tabella della popolazione da utilizzare. Selezionare ""avanti"" per continuar" & _
    "e. Selezionare ""esci"" per interrompere."
        '
        'frmImportPop
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(797, 216)
        Me.Controls.Add(Me.bIndietro)
        Me.Controls.Add(Me.bAvanti)
        Me.Controls.Add(Me.bFine)
        Me.Controls.Add(Me.bEsci)
        Me.Controls.Add(Me._Frame_0)
        Me.Controls.Add(Me._Frame_1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportPop"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importazione file della popolazione"
        Me._Frame_1.ResumeLayout(False)
        Me._Frame_1.PerformLayout()
        Me._Frame_0.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
