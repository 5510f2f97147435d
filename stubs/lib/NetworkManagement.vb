' Stands in for the outside NetworkManagement library (ServerComboBox, ServerType): a small replacement written from the callers in src/.
Namespace NetworkManagement

    Public Enum ServerType As Long
        None = 0
    End Enum

    Public Class ServerComboBox
        Inherits ComboBox

        Public Property AutoRefresh() As Boolean
        Public Property DomainName() As String
        Public Property ServerType() As ServerType
    End Class

End Namespace
