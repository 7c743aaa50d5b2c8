''' <summary>
''' An options dialog that fills its controls from AppConfig when it loads and, on Apply, writes
''' them back before returning OK. Opacity is kept only in OpacityValue and is never stored in
''' AppConfig, so the caller sets it before showing the dialog and reads it back afterwards. Both
''' buttons hide the form rather than close it, so the property can still be read. The sound browse
''' buttons save their path as soon as a file is picked, so Cancel does not undo those.
''' </summary>
Public Class frmOption

    ''' <summary>
    ''' Backing field for OpacityValue, exchanged with the caller around the dialog.
    ''' </summary>
    Private t_opacityValue As Integer
    Private tmpOpacity As Integer

    Public Property OpacityValue() As Integer
        Get
            Return t_opacityValue
        End Get
        Set(ByVal value As Integer)
            t_opacityValue = value
        End Set
    End Property

    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Try
            ' Opacity goes only into the property, while every other value here is written to
            ' AppConfig.
            OpacityValue = ntxtOpacity.Value
            AppConfig.SetValue("Settings", "Port", ntxtPort.Value.ToString)
            AppConfig.SetValue("GamePlay", "DefaultName", txtDefaultName.Text)
            ' Stored as the text "1" or "0", which is what Load checks for.
            If chkAutoCheck.Checked Then
                AppConfig.SetValue("Settings", "AutoUpdateEnable", "1")
            Else
                AppConfig.SetValue("Settings", "AutoUpdateEnable", "0")
            End If
            AppConfig.SetValue("Sound", "MoveCommitted", txtSoundMove.Text)
            AppConfig.SetValue("Sound", "PawnPromotion", txtSoundPromotion.Text)
            AppConfig.SetValue("Sound", "PawnCut", txtSoundCut.Text)
        Catch ex As Exception
            MsgBox("Fail to set configuration file")

        End Try
        ' This runs even after a failed write, so the dialog still returns OK, and values written
        ' before the failure stay saved.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub frmOption_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any exception ends loading quietly, leaving the remaining controls at their designer
        ' defaults.
        Try
            ntxtOpacity.Value = OpacityValue
            ' A missing or non-numeric port, or one outside 0 to 65000, leaves the box at its
            ' default, so the later fields are still filled.
            Dim StoredPort As Integer
            If Integer.TryParse(AppConfig.GetValue("Settings", "Port"), StoredPort) AndAlso StoredPort <= ntxtPort.Maximum AndAlso StoredPort >= ntxtPort.Minimum Then ntxtPort.Value = StoredPort
            txtDefaultName.Text = AppConfig.GetValue("GamePlay", "DefaultName")
            ' Only the exact text "1" ticks the box; an empty value, "0" or any other number
            ' clears it.
            If IsNumeric(AppConfig.GetValue("Settings", "AutoUpdateEnable")) AndAlso AppConfig.GetValue("Settings", "AutoUpdateEnable") = "1" Then
                chkAutoCheck.Checked = True
            Else
                chkAutoCheck.Checked = False
            End If

            txtSoundMove.Text = AppConfig.GetValue("Sound", "MoveCommitted")
            txtSoundPromotion.Text = AppConfig.GetValue("Sound", "PawnPromotion")
            txtSoundCut.Text = AppConfig.GetValue("Sound", "PawnCut")
        Catch

        End Try
    End Sub

    Private Sub ntxtOpacity_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ntxtOpacity.ValueChanged
        tmpOpacity = ntxtOpacity.Value
    End Sub

    ''' <summary>
    ''' One handler serves all three browse buttons, and the sender's Name picks the text box and
    ''' config key.
    ''' </summary>
    Private Sub btnSoundMove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSoundMove.Click, btnSoundPromotion.Click, btnSoundCut.Click
        Dim pButton As Button
        ' Clearing the name first means a cancelled dialog leaves "", so the check below skips any
        ' change.
        odSound.FileName = ""
        odSound.ShowDialog()
        pButton = CType(sender, Button)
        If Trim(odSound.FileName) <> "" Then
            Select Case pButton.Name
                Case "btnSoundMove"
                    txtSoundMove.Text = odSound.FileName
                    ' Saved at once, so a later Cancel keeps this path.
                    AppConfig.SetValue("Sound", "MoveCommitted", txtSoundMove.Text)
                Case "btnSoundPromotion"
                    txtSoundPromotion.Text = odSound.FileName
                    AppConfig.SetValue("Sound", "PawnPromotion", txtSoundPromotion.Text)
                Case "btnSoundCut"
                    txtSoundCut.Text = odSound.FileName
                    AppConfig.SetValue("Sound", "PawnCut", txtSoundCut.Text)
            End Select
        End If
    End Sub
End Class
