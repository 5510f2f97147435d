Imports System
Imports System.Data.SQLite

Public Class frmProperty
    ''' <summary>
    ''' Set only by the second constructor; with the parameterless one it stays Nothing.
    ''' </summary>
    Dim host As String
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub New(ByVal _host As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        host = _host
    End Sub


    Private Sub frmProperty_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no host given, the title reads just "Property of:".
        Me.Text = "Property of:" & host


    End Sub
End Class
