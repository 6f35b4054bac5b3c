<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.cmbSeriale = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdSearh = New System.Windows.Forms.Button
        Me.btnSearchCont = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkBalloon = New System.Windows.Forms.CheckBox
        Me.chkTranslateCode = New System.Windows.Forms.CheckBox
        Me.mSystray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.mMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.trHide = New System.Windows.Forms.Timer(Me.components)
        Me.nudDebounce = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkDown = New System.Windows.Forms.CheckBox
        Me.chkCRLF = New System.Windows.Forms.CheckBox
        Me.cmdSet = New System.Windows.Forms.Button
        Me.mMenu.SuspendLayout()
        CType(Me.nudDebounce, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbSeriale
        '
        Me.cmbSeriale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeriale.FormattingEnabled = True
        Me.cmbSeriale.Location = New System.Drawing.Point(12, 40)
        Me.cmbSeriale.Name = "cmbSeriale"
        Me.cmbSeriale.Size = New System.Drawing.Size(72, 21)
        Me.cmbSeriale.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Serial Ports"
        '
        'cmdSearh
        '
        Me.cmdSearh.Location = New System.Drawing.Point(114, 36)
        Me.cmdSearh.Name = "cmdSearh"
        Me.cmdSearh.Size = New System.Drawing.Size(138, 25)
        Me.cmdSearh.TabIndex = 2
        Me.cmdSearh.Text = "Search availabe"
        Me.ToolTip1.SetToolTip(Me.cmdSearh, "Get the list the available serial ports")
        Me.cmdSearh.UseVisualStyleBackColor = True
        '
        'btnSearchCont
        '
        Me.btnSearchCont.Location = New System.Drawing.Point(57, 107)
        Me.btnSearchCont.Name = "btnSearchCont"
        Me.btnSearchCont.Size = New System.Drawing.Size(138, 25)
        Me.btnSearchCont.TabIndex = 3
        Me.btnSearchCont.Text = "Search cont Connection"
        Me.ToolTip1.SetToolTip(Me.btnSearchCont, "Search the device throug the available serial ports")
        Me.btnSearchCont.UseVisualStyleBackColor = True
        '
        'chkBalloon
        '
        Me.chkBalloon.AutoSize = True
        Me.chkBalloon.Location = New System.Drawing.Point(15, 171)
        Me.chkBalloon.Name = "chkBalloon"
        Me.chkBalloon.Size = New System.Drawing.Size(156, 17)
        Me.chkBalloon.TabIndex = 4
        Me.chkBalloon.Text = "Show balloon on read code"
        Me.chkBalloon.UseVisualStyleBackColor = True
        '
        'chkTranslateCode
        '
        Me.chkTranslateCode.AutoSize = True
        Me.chkTranslateCode.Location = New System.Drawing.Point(15, 194)
        Me.chkTranslateCode.Name = "chkTranslateCode"
        Me.chkTranslateCode.Size = New System.Drawing.Size(97, 17)
        Me.chkTranslateCode.TabIndex = 5
        Me.chkTranslateCode.Text = "Translate code"
        Me.chkTranslateCode.UseVisualStyleBackColor = True
        '
        'mSystray
        '
        Me.mSystray.ContextMenuStrip = Me.mMenu
        Me.mSystray.Icon = CType(resources.GetObject("mSystray.Icon"), System.Drawing.Icon)
        Me.mSystray.Text = "MultitagClip"
        Me.mSystray.Visible = True
        '
        'mMenu
        '
        Me.mMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.mMenu.Name = "ContextMenuStrip1"
        Me.mMenu.Size = New System.Drawing.Size(117, 48)
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'trHide
        '
        Me.trHide.Interval = 5
        '
        'nudDebounce
        '
        Me.nudDebounce.Location = New System.Drawing.Point(15, 145)
        Me.nudDebounce.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.nudDebounce.Name = "nudDebounce"
        Me.nudDebounce.Size = New System.Drawing.Size(57, 20)
        Me.nudDebounce.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(89, 147)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Debounce time in millisecond"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkDown)
        Me.GroupBox1.Controls.Add(Me.chkCRLF)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 228)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(244, 66)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Keyboard option"
        '
        'chkDown
        '
        Me.chkDown.AutoSize = True
        Me.chkDown.Location = New System.Drawing.Point(113, 29)
        Me.chkDown.Name = "chkDown"
        Me.chkDown.Size = New System.Drawing.Size(112, 17)
        Me.chkDown.TabIndex = 1
        Me.chkDown.Text = "Send Down Arrow"
        Me.chkDown.UseVisualStyleBackColor = True
        '
        'chkCRLF
        '
        Me.chkCRLF.AutoSize = True
        Me.chkCRLF.Location = New System.Drawing.Point(7, 29)
        Me.chkCRLF.Name = "chkCRLF"
        Me.chkCRLF.Size = New System.Drawing.Size(81, 17)
        Me.chkCRLF.TabIndex = 0
        Me.chkCRLF.Text = "Send CRLF"
        Me.chkCRLF.UseVisualStyleBackColor = True
        '
        'cmdSet
        '
        Me.cmdSet.Location = New System.Drawing.Point(57, 76)
        Me.cmdSet.Name = "cmdSet"
        Me.cmdSet.Size = New System.Drawing.Size(138, 25)
        Me.cmdSet.TabIndex = 9
        Me.cmdSet.Text = "Set Port"
        Me.cmdSet.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(265, 330)
        Me.Controls.Add(Me.cmdSet)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nudDebounce)
        Me.Controls.Add(Me.chkTranslateCode)
        Me.Controls.Add(Me.chkBalloon)
        Me.Controls.Add(Me.btnSearchCont)
        Me.Controls.Add(Me.cmdSearh)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbSeriale)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.Text = "MultitagClip - Opzioni"
        Me.mMenu.ResumeLayout(False)
        CType(Me.nudDebounce, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbSeriale As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSearh As System.Windows.Forms.Button
    Friend WithEvents btnSearchCont As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkBalloon As System.Windows.Forms.CheckBox
    Friend WithEvents chkTranslateCode As System.Windows.Forms.CheckBox
    Friend WithEvents mSystray As System.Windows.Forms.NotifyIcon
    Friend WithEvents trHide As System.Windows.Forms.Timer
    Friend WithEvents nudDebounce As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents mMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDown As System.Windows.Forms.CheckBox
    Friend WithEvents chkCRLF As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSet As System.Windows.Forms.Button

End Class
