''' <summary>
''' Lets the user choose an opacity percentage on a track bar and returns it through OpacityValue.
''' The caller sets OpacityValue before the form loads, so Load can start the slider there.
''' Scrolling and OK copy the slider value back, and OK sets DialogResult before hiding the form.
''' </summary>
Public Class frmOpacityBar

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Properties "

    Private t_opacityValue As Integer

#End Region

    Private Sub frmOpacityBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Application.ProductName

        ' A stored value outside the track bar's Minimum to Maximum range makes this assignment
        ' throw.
        Me.tbOpacity.Value = Me.OpacityValue
        Me.btnOk.Text = "Set Opacity as " & Me.tbOpacity.Value & "%"
    End Sub

    Private Sub tbOpacity_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbOpacity.Scroll
        Me.btnOk.Text = "Set Opacity as " & Me.tbOpacity.Value & "%"
        t_opacityValue = Me.tbOpacity.Value
    End Sub

    Public Property OpacityValue() As Integer
        Get
            Return t_opacityValue
        End Get
        Set(ByVal Value As Integer)
            t_opacityValue = Value
        End Set
    End Property

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Me.OpacityValue = Me.tbOpacity.Value

        Me.DialogResult = DialogResult.OK

        Me.Hide()
    End Sub
End Class
