' Shows a text message on a form. Setting Message stores the text and puts it in the label at
' once, while MessageNo is only stored. Pressing Escape hides the form, so the same instance can
' be shown again.
Option Explicit On 
Option Strict On

Public Class frmMessage

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private _message As String
    Private _messageNo As String

#Region " Properties "

    Public Property Message() As String
        Get
            Return _message
        End Get

        Set(ByVal Value As String)
            _message = Value
            ' The label is set here, not at load, so a new message shows even while the form is
            ' already visible.
            Me.lblMessage.Text = _message
        End Set
    End Property


    Public Property MessageNo() As String
        Get
            Return _messageNo
        End Get

        Set(ByVal Value As String)
            _messageNo = Value
        End Set
    End Property

#End Region

    Private Sub frmMessage_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            'close form if ESC is pressed.
            Me.Hide()
        End If
    End Sub
End Class
