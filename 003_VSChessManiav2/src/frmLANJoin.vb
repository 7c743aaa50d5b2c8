''' <summary>
''' Collects an IPv4 address and a port from numeric input fields and exposes them through read-only
''' properties; the caller checks DialogResult before reading IPAddr and IPPort, which are only
''' filled from user input on Accept.
''' </summary>
Public Class frmLANJoin

    Private _Port As Integer
    Private _IPAddr As String
#Region "Properties"
    Public ReadOnly Property IPAddr() As String
        Get
            Return _IPAddr
        End Get
    End Property
    Public ReadOnly Property IPPort() As Integer
        Get
            Return _Port
        End Get
    End Property
#End Region
    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        _IPAddr = ntxtIP1.Value.ToString & "." & ntxtIP2.Value.ToString & "." & ntxtIP3.Value.ToString & "." & ntxtIP4.Value.ToString
        _Port = CInt(ntxtPort.Value)

        DialogResult = DialogResult.OK
        ' Hiding instead of closing keeps the form instance, so the caller can still read its
        ' properties.
        Me.Hide()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel stores these fixed values rather than the user's input.
        _IPAddr = "0.0.0.0"
        _Port = 1000
        DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub
End Class
