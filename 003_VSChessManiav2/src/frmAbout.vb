''' <summary>
''' Fills the About dialog when it loads with the product name and version and the chess engine
''' version. OK sets the dialog result and hides the form rather than closing it.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " & Application.ProductName
        lblProduct.Text = Application.ProductName & " Version " & Application.ProductVersion
        lblEngine.Text = "Chess Engine Version " & ChessVersion
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub
End Class
