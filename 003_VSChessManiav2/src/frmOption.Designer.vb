<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOption
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tbControl = New System.Windows.Forms.TabControl()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.lblOpacityPercent = New System.Windows.Forms.Label()
        Me.ntxtOpacity = New System.Windows.Forms.NumericUpDown()
        Me.lblOpacity = New System.Windows.Forms.Label()
        Me.txtDefaultName = New System.Windows.Forms.TextBox()
        Me.lblDefaultName = New System.Windows.Forms.Label()
        Me.ntxtPort = New System.Windows.Forms.NumericUpDown()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.chkAutoCheck = New System.Windows.Forms.CheckBox()
        Me.tpSound = New System.Windows.Forms.TabPage()
        Me.txtSoundPromotion = New System.Windows.Forms.TextBox()
        Me.btnSoundPromotion = New System.Windows.Forms.Button()
        Me.lblSoundPromote = New System.Windows.Forms.Label()
        Me.txtSoundCut = New System.Windows.Forms.TextBox()
        Me.btnSoundCut = New System.Windows.Forms.Button()
        Me.lblSoundCut = New System.Windows.Forms.Label()
        Me.txtSoundMove = New System.Windows.Forms.TextBox()
        Me.btnSoundMove = New System.Windows.Forms.Button()
        Me.lblMoveSound = New System.Windows.Forms.Label()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.odSound = New System.Windows.Forms.OpenFileDialog()
        Me.tbControl.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        CType(Me.ntxtOpacity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ntxtPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpSound.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbControl
        '
        Me.tbControl.Controls.Add(Me.tabGeneral)
        Me.tbControl.Controls.Add(Me.tpSound)
        Me.tbControl.Location = New System.Drawing.Point(0, 0)
        Me.tbControl.Name = "tbControl"
        Me.tbControl.SelectedIndex = 0
        Me.tbControl.Size = New System.Drawing.Size(368, 168)
        Me.tbControl.TabIndex = 0
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.lblOpacityPercent)
        Me.tabGeneral.Controls.Add(Me.ntxtOpacity)
        Me.tabGeneral.Controls.Add(Me.lblOpacity)
        Me.tabGeneral.Controls.Add(Me.txtDefaultName)
        Me.tabGeneral.Controls.Add(Me.lblDefaultName)
        Me.tabGeneral.Controls.Add(Me.ntxtPort)
        Me.tabGeneral.Controls.Add(Me.lblPort)
        Me.tabGeneral.Controls.Add(Me.chkAutoCheck)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Size = New System.Drawing.Size(360, 142)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "General"
        Me.tabGeneral.UseVisualStyleBackColor = True
        '
        'lblOpacityPercent
        '
        Me.lblOpacityPercent.AutoSize = True
        Me.lblOpacityPercent.Location = New System.Drawing.Point(208, 116)
        Me.lblOpacityPercent.Name = "lblOpacityPercent"
        Me.lblOpacityPercent.Size = New System.Drawing.Size(15, 13)
        Me.lblOpacityPercent.TabIndex = 8
        Me.lblOpacityPercent.Text = "%"
        '
        'ntxtOpacity
        '
        Me.ntxtOpacity.Location = New System.Drawing.Point(160, 112)
        Me.ntxtOpacity.Name = "ntxtOpacity"
        Me.ntxtOpacity.Size = New System.Drawing.Size(48, 20)
        Me.ntxtOpacity.TabIndex = 7
        '
        'lblOpacity
        '
        Me.lblOpacity.AutoSize = True
        Me.lblOpacity.Location = New System.Drawing.Point(24, 112)
        Me.lblOpacity.Name = "lblOpacity"
        Me.lblOpacity.Size = New System.Drawing.Size(72, 13)
        Me.lblOpacity.TabIndex = 6
        Me.lblOpacity.Text = "Transparency"
        '
        'txtDefaultName
        '
        Me.txtDefaultName.Location = New System.Drawing.Point(160, 80)
        Me.txtDefaultName.Name = "txtDefaultName"
        Me.txtDefaultName.Size = New System.Drawing.Size(136, 20)
        Me.txtDefaultName.TabIndex = 5
        '
        'lblDefaultName
        '
        Me.lblDefaultName.AutoSize = True
        Me.lblDefaultName.Location = New System.Drawing.Point(24, 80)
        Me.lblDefaultName.Name = "lblDefaultName"
        Me.lblDefaultName.Size = New System.Drawing.Size(104, 13)
        Me.lblDefaultName.TabIndex = 4
        Me.lblDefaultName.Text = "Default Player Name"
        '
        'ntxtPort
        '
        Me.ntxtPort.Location = New System.Drawing.Point(160, 44)
        Me.ntxtPort.Maximum = New Decimal(New Integer() {65000, 0, 0, 0})
        Me.ntxtPort.Name = "ntxtPort"
        Me.ntxtPort.Size = New System.Drawing.Size(80, 20)
        Me.ntxtPort.TabIndex = 3
        Me.ntxtPort.Value = New Decimal(New Integer() {1001, 0, 0, 0})
        '
        'lblPort
        '
        Me.lblPort.AutoSize = True
        Me.lblPort.Location = New System.Drawing.Point(24, 48)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(101, 13)
        Me.lblPort.TabIndex = 2
        Me.lblPort.Text = "Network Port to use"
        '
        'chkAutoCheck
        '
        Me.chkAutoCheck.Checked = True
        Me.chkAutoCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoCheck.Location = New System.Drawing.Point(29, 16)
        Me.chkAutoCheck.Name = "chkAutoCheck"
        Me.chkAutoCheck.Size = New System.Drawing.Size(192, 24)
        Me.chkAutoCheck.TabIndex = 1
        Me.chkAutoCheck.Text = "Allow Auto Version Check Online"
        '
        'tpSound
        '
        Me.tpSound.Controls.Add(Me.txtSoundPromotion)
        Me.tpSound.Controls.Add(Me.btnSoundPromotion)
        Me.tpSound.Controls.Add(Me.lblSoundPromote)
        Me.tpSound.Controls.Add(Me.txtSoundCut)
        Me.tpSound.Controls.Add(Me.btnSoundCut)
        Me.tpSound.Controls.Add(Me.lblSoundCut)
        Me.tpSound.Controls.Add(Me.txtSoundMove)
        Me.tpSound.Controls.Add(Me.btnSoundMove)
        Me.tpSound.Controls.Add(Me.lblMoveSound)
        Me.tpSound.Location = New System.Drawing.Point(4, 22)
        Me.tpSound.Name = "tpSound"
        Me.tpSound.Size = New System.Drawing.Size(360, 142)
        Me.tpSound.TabIndex = 1
        Me.tpSound.Text = "Sound"
        Me.tpSound.UseVisualStyleBackColor = True
        '
        'txtSoundPromotion
        '
        Me.txtSoundPromotion.Location = New System.Drawing.Point(150, 62)
        Me.txtSoundPromotion.Name = "txtSoundPromotion"
        Me.txtSoundPromotion.Size = New System.Drawing.Size(173, 20)
        Me.txtSoundPromotion.TabIndex = 8
        '
        'btnSoundPromotion
        '
        Me.btnSoundPromotion.Location = New System.Drawing.Point(328, 60)
        Me.btnSoundPromotion.Name = "btnSoundPromotion"
        Me.btnSoundPromotion.Size = New System.Drawing.Size(26, 23)
        Me.btnSoundPromotion.TabIndex = 7
        Me.btnSoundPromotion.Text = "..."
        Me.btnSoundPromotion.UseVisualStyleBackColor = True
        '
        'lblSoundPromote
        '
        Me.lblSoundPromote.AutoSize = True
        Me.lblSoundPromote.Location = New System.Drawing.Point(7, 66)
        Me.lblSoundPromote.Name = "lblSoundPromote"
        Me.lblSoundPromote.Size = New System.Drawing.Size(133, 13)
        Me.lblSoundPromote.TabIndex = 6
        Me.lblSoundPromote.Text = "Sound on Pawn Promotion"
        '
        'txtSoundCut
        '
        Me.txtSoundCut.Location = New System.Drawing.Point(151, 36)
        Me.txtSoundCut.Name = "txtSoundCut"
        Me.txtSoundCut.Size = New System.Drawing.Size(173, 20)
        Me.txtSoundCut.TabIndex = 5
        '
        'btnSoundCut
        '
        Me.btnSoundCut.Location = New System.Drawing.Point(329, 34)
        Me.btnSoundCut.Name = "btnSoundCut"
        Me.btnSoundCut.Size = New System.Drawing.Size(26, 23)
        Me.btnSoundCut.TabIndex = 4
        Me.btnSoundCut.Text = "..."
        Me.btnSoundCut.UseVisualStyleBackColor = True
        '
        'lblSoundCut
        '
        Me.lblSoundCut.AutoSize = True
        Me.lblSoundCut.Location = New System.Drawing.Point(8, 40)
        Me.lblSoundCut.Name = "lblSoundCut"
        Me.lblSoundCut.Size = New System.Drawing.Size(102, 13)
        Me.lblSoundCut.TabIndex = 3
        Me.lblSoundCut.Text = "Sound on Piece Cut"
        '
        'txtSoundMove
        '
        Me.txtSoundMove.Location = New System.Drawing.Point(151, 10)
        Me.txtSoundMove.Name = "txtSoundMove"
        Me.txtSoundMove.Size = New System.Drawing.Size(173, 20)
        Me.txtSoundMove.TabIndex = 2
        '
        'btnSoundMove
        '
        Me.btnSoundMove.Location = New System.Drawing.Point(329, 8)
        Me.btnSoundMove.Name = "btnSoundMove"
        Me.btnSoundMove.Size = New System.Drawing.Size(26, 23)
        Me.btnSoundMove.TabIndex = 1
        Me.btnSoundMove.Text = "..."
        Me.btnSoundMove.UseVisualStyleBackColor = True
        '
        'lblMoveSound
        '
        Me.lblMoveSound.AutoSize = True
        Me.lblMoveSound.Location = New System.Drawing.Point(8, 14)
        Me.lblMoveSound.Name = "lblMoveSound"
        Me.lblMoveSound.Size = New System.Drawing.Size(136, 13)
        Me.lblMoveSound.TabIndex = 0
        Me.lblMoveSound.Text = "Sound on Piece Movement"
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(272, 176)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(88, 32)
        Me.btnApply.TabIndex = 1
        Me.btnApply.Text = "&Apply"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(152, 176)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        '
        'odSound
        '
        Me.odSound.Filter = "Wave Files|*.wav|Mp3 Files|*.mp3"
        '
        'frmOption
        '
        Me.AcceptButton = Me.btnApply
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(368, 215)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.tbControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOption"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "VS ChessMania v2 Options"
        Me.tbControl.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabGeneral.PerformLayout()
        CType(Me.ntxtOpacity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ntxtPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpSound.ResumeLayout(False)
        Me.tpSound.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbControl As System.Windows.Forms.TabControl
    Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkAutoCheck As System.Windows.Forms.CheckBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents ntxtPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDefaultName As System.Windows.Forms.Label
    Friend WithEvents txtDefaultName As System.Windows.Forms.TextBox
    Friend WithEvents lblOpacity As System.Windows.Forms.Label
    Friend WithEvents ntxtOpacity As System.Windows.Forms.NumericUpDown
    Friend WithEvents tpSound As System.Windows.Forms.TabPage
    Friend WithEvents txtSoundMove As System.Windows.Forms.TextBox
    Friend WithEvents btnSoundMove As System.Windows.Forms.Button
    Friend WithEvents lblMoveSound As System.Windows.Forms.Label
    Friend WithEvents txtSoundPromotion As System.Windows.Forms.TextBox
    Friend WithEvents btnSoundPromotion As System.Windows.Forms.Button
    Friend WithEvents lblSoundPromote As System.Windows.Forms.Label
    Friend WithEvents txtSoundCut As System.Windows.Forms.TextBox
    Friend WithEvents btnSoundCut As System.Windows.Forms.Button
    Friend WithEvents lblSoundCut As System.Windows.Forms.Label
    Friend WithEvents odSound As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblOpacityPercent As System.Windows.Forms.Label
End Class
