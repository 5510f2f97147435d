' Stands in for the outside IPTB library (IPTextBox): a small replacement written from the callers in src/.
Namespace IPTB

    Public Class IPTextBox
        Inherits TextBox

        Private mTip As New ToolTip
        Private mToolTipText As String = ""

        Public Property ToolTipText() As String
            Get
                Return mToolTipText
            End Get
            Set(ByVal value As String)
                mToolTipText = value
                mTip.SetToolTip(Me, value)
            End Set
        End Property

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then mTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
