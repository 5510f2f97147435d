' Stands in for the outside MyLocalisation library (CultureManager): a small replacement written from the callers in src/.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Threading

Namespace MyLocalisation

    Public Class CultureManager
        Inherits Component

        Public Property ManagedControl() As Control

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        ' Sets the UI culture and re-applies the managed form's localized texts (not sizes or positions).
        Public Property UICulture() As CultureInfo
            Get
                Return Thread.CurrentThread.CurrentUICulture
            End Get
            Set(ByVal value As CultureInfo)
                Thread.CurrentThread.CurrentUICulture = value
                If ManagedControl Is Nothing Then Exit Property
                Dim res As New ComponentResourceManager(ManagedControl.GetType())
                ApplyTexts(res, ManagedControl, "$this", value)
                For Each f As FieldInfo In ManagedControl.GetType().GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                    Dim a As AccessedThroughPropertyAttribute = CType(Attribute.GetCustomAttribute(f, GetType(AccessedThroughPropertyAttribute)), AccessedThroughPropertyAttribute)
                    Dim o As Object = f.GetValue(ManagedControl)
                    If o IsNot Nothing Then ApplyTexts(res, o, If(a Is Nothing, f.Name, a.PropertyName), value)
                Next
            End Set
        End Property

        Private Shared Sub ApplyTexts(ByVal res As ComponentResourceManager, ByVal o As Object, ByVal name As String, ByVal culture As CultureInfo)
            For Each prop As String In New String() {"Text", "ToolTipText", "HeaderText"}
                Try
                    Dim s As String = TryCast(res.GetObject(name & "." & prop, culture), String)
                    If s Is Nothing Then Continue For
                    Dim p As PropertyInfo = o.GetType().GetProperty(prop, GetType(String))
                    If p IsNot Nothing AndAlso p.CanWrite Then p.SetValue(o, s, Nothing)
                    ' Mono repaints a grid's header only on a direct refresh.
                    If TypeOf o Is DataGridViewColumn AndAlso CType(o, DataGridViewColumn).DataGridView IsNot Nothing Then CType(o, DataGridViewColumn).DataGridView.Refresh()
                Catch ex As Exception

                End Try
            Next
        End Sub
    End Class

End Namespace
