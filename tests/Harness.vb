Imports System.Data.SQLite
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs frmNewmain as the program does, on a fresh database, and answers the dialogs it shows:
''' message boxes are recorded in Messages and answered with Answer; other modal forms go to
''' OnDialog.
''' </summary>
Public Class Harness
    Implements IDisposable

    ''' <summary>The NAS stand-in's share folders; \\10.77.0.2\public is the public one.</summary>
    Public Shared ReadOnly Shares As String = If(Environment.GetEnvironmentVariable("SYBEREX_SHARES"), "/tmp/syberex-nas/shares")
    Public ReadOnly Form As frmNewmain
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly DbPath As String
    Public Answer As DialogResult = DialogResult.Yes
    Public OnDialog As Action(Of Form)
    Private ReadOnly watcher As New System.Windows.Forms.Timer With {.Interval = 50}
    Private offThreadLayouts As Integer

    Public Sub New(Optional ByVal show As Boolean = True, Optional ByVal setup As String = Nothing, Optional ByVal dbPath As String = Nothing)
        Me.DbPath = If(dbPath, Path.Combine(Path.GetTempPath(), "syberex-test-" & Guid.NewGuid.ToString("N") & ".db"))
        Assert.True(StartDatabase(Me.DbPath))
        If setup IsNot Nothing Then Sql(setup)
        AddHandler watcher.Tick, AddressOf AnswerDialogs
        watcher.Start()
        Form = New frmNewmain
        If show Then
            Form.Show()
            Pump(0.3)
        End If
    End Sub

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f))
                f.DialogResult = Answer
            ElseIf TypeOf f Is myMessagebox Then
                Messages.Add(CType(f, myMessagebox).lblMessage.Text)
                f.Close()
            ElseIf f.Modal AndAlso OnDialog IsNot Nothing Then
                OnDialog(f)
            End If
        Next
    End Sub

    ''' <summary>Pumps the form's messages for the given time.</summary>
    Public Shared Sub Pump(ByVal seconds As Double)
        WaitFor(Function() False, seconds)
    End Sub

    ''' <summary>Pumps until the condition holds; False when it did not within the time.</summary>
    Public Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 20) As Boolean
        Dim until As Date = Date.Now.AddSeconds(seconds)
        While Date.Now < until
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(10)
        End While
        Return condition()
    End Function

    ''' <summary>
    ''' Counts the dialog's layouts off the UI thread: the finalizer of a closed dialog laying it out
    ''' after its font is finalized ends the program.
    ''' </summary>
    Public Sub WatchLayout(ByVal dialog As Form)
        Dim ui As Thread = Thread.CurrentThread
        AddHandler dialog.Layout, Sub(sender, e) If Thread.CurrentThread IsNot ui Then Interlocked.Increment(offThreadLayouts)
    End Sub

    ''' <summary>
    ''' Collects garbage and runs the finalizers a few times, as the program's idle minutes would;
    ''' returns how often the watched dialogs were laid out off the UI thread.
    ''' </summary>
    Public Function CollectGarbage() As Integer
        For i As Integer = 1 To 5
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Pump(0.1)
        Next
        Return offThreadLayouts
    End Function

    Public Shared Function NewFolder(ByVal parent As String) As String
        Return Directory.CreateDirectory(Path.Combine(parent, "test-" & Guid.NewGuid.ToString("N"))).FullName
    End Function

    ''' <summary>A fresh folder in the public share; returns its local path.</summary>
    Public Shared Function NewShareFolder() As String
        Return NewFolder(Path.Combine(Shares, "public"))
    End Function

    ''' <summary>The path the program uses for a folder of the public share.</summary>
    Public Shared Function Unc(ByVal folder As String) As String
        Return "\\10.77.0.2\public\" & Path.GetFileName(folder)
    End Function

    ''' <summary>The form's resource text for key.</summary>
    Public Function Text(ByVal key As String) As String
        Return Form.resources1.GetString(key)
    End Function

    ''' <summary>Calls one of the form's private methods or handlers.</summary>
    Public Function CallPrivate(ByVal name As String, ParamArray args() As Object) As Object
        Return GetType(frmNewmain).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(Form, args)
    End Function

    Public Function Field(ByVal name As String) As Object
        Dim member As MemberInfo = GetType(frmNewmain).GetMember(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)(0)
        If TypeOf member Is PropertyInfo Then Return CType(member, PropertyInfo).GetValue(Form)
        Return CType(member, FieldInfo).GetValue(Form)
    End Function

    ''' <summary>Runs SQL on the test database; a query returns its rows.</summary>
    Public Shared Function Sql(ByVal text As String) As DataTable
        Dim table As New DataTable
        Using da As New SQLiteDataAdapter(text, cn)
            da.Fill(table)
        End Using
        If cn.State = ConnectionState.Open Then cn.Close()
        Return table
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        watcher.Stop()
        For Each name As String In {"udpRDC", "udp", "udpStorlink"}
            Dim client As Net.Sockets.UdpClient = Field(name)
            If client IsNot Nothing Then client.Close()
        Next
        For Each t As System.Windows.Forms.Timer In {Form.tmrAutoshut, Form.tmrmail, Form.tnrHotSync, Form.tmrAdvancebackup, Form.tmrCheckMaximize}
            t.Stop()
        Next
        Form.Dispose()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            f.Dispose()
        Next
        cn.Dispose()
    End Sub
End Class
