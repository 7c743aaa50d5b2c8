Public Class frmLanHost

    Private _Port As Integer
#Region "Properties"
    Public Property Port() As Integer
        Get
            Return _Port
        End Get
        Set(ByVal Value As Integer)
            _Port = Value
        End Set
    End Property
#End Region
    Private Sub chkServerCustomPort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkServerCustomPort.CheckedChanged
        If chkServerCustomPort.Checked = True Then
            txtPort.Enabled = True
        Else
            txtPort.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The port box's value is held to 1000 to 32000, even when its text is cleared. When the custom
    ''' port is unchecked, the disabled box's value, 1000 unless changed, is still returned.
    ''' </summary>
    Private Sub btnHost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHost.Click
        Port = CInt(txtPort.Value)
        DialogResult = DialogResult.OK
        Me.Hide()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Hide()
    End Sub
End Class
