''' <summary>
''' The same message box as myMessagebox, taking the title first.
''' </summary>
Public Class frmMessage
    Inherits myMessagebox

    Public Sub New(ByVal title As String, ByVal text As String)
        MyBase.New(text, title)
    End Sub
End Class
