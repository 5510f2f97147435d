''' <summary>
''' A small message box with the text and an OK button, shown with Show or ShowDialog.
''' </summary>
Public Class myMessagebox

    Public Sub New(ByVal text As String, ByVal title As String)
        InitializeComponent()
        lblMessage.Text = text
        Me.Text = title
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Close()
    End Sub
End Class
