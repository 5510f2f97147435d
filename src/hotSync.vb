Imports System.Threading

Public Enum SyncStatus
    TRANSFERRING
    COMPLETE
    [ERROR]
End Enum

Public Delegate Sub UpdateStatus(ByVal item As hotSync, ByVal status As SyncStatus)

''' <summary>
''' One run of a tbl_hotsync schedule: on a background thread, every file missing on the other
''' side or newer than its copy there is copied in the direction _Direction names ("Source to
''' Destination", "Destination to Source" or "Both"). Reports TRANSFERRING, then COMPLETE or ERROR
''' through up; nothing more once stopped.
''' </summary>
Public Class hotSync
    Public _id As String
    Public _source As String
    Public _Destination As String
    Public _Direction As String
    Public _action As String
    Public _FrequncyType As String
    Public _Daily As String
    Public _WeekDays As String
    Public _Monthly As String
    Public _AfterDay As String
    Public _SelectedDate As String
    Public _Rundate As String
    Public _RunTime As String
    Public _Suser As String
    Public _SPassword As String
    Public _Duser As String
    Public _DPassword As String
    Public up As UpdateStatus
    Private m_bStop As Boolean

    Public Sub Startbackup()
        Dim t As New Thread(AddressOf Synchronize)
        t.IsBackground = True
        t.Start()
    End Sub

    Public Sub stopbackup()
        m_bStop = True
    End Sub

    Private Sub Synchronize()
        Try
            up(Me, SyncStatus.TRANSFERRING)
            BackupItem.ConnectShare(_source, _Suser, _SPassword)
            BackupItem.ConnectShare(_Destination, _Duser, _DPassword)
            If _Direction = "Source to Destination" OrElse _Direction = "Both" Then CopyNewer(_source, _Destination)
            If _Direction = "Destination to Source" OrElse _Direction = "Both" Then CopyNewer(_Destination, _source)
            If Not m_bStop Then up(Me, SyncStatus.COMPLETE)
        Catch ex As Exception
            If Not m_bStop Then up(Me, SyncStatus.ERROR)
        End Try
    End Sub

    ''' <summary>
    ''' Copies each file under fromFolder that toFolder lacks or holds an older copy of.
    ''' </summary>
    Private Sub CopyNewer(ByVal fromFolder As String, ByVal toFolder As String)
        For Each sourceFile As String In Directory.GetFiles(fromFolder, "*", SearchOption.AllDirectories)
            If m_bStop Then Return
            Dim target As String = toFolder & sourceFile.Substring(fromFolder.Length)
            ' Newer by more than 2 s: file systems keep write times at different precisions.
            If Not File.Exists(target) OrElse (File.GetLastWriteTimeUtc(sourceFile) - File.GetLastWriteTimeUtc(target)).TotalSeconds > 2 Then
                ' Cut at the last separator: Mono's GetDirectoryName makes \\host\share\x/y into \\host/share/x, which it rejects.
                Directory.CreateDirectory(target.Substring(0, target.LastIndexOfAny({"\"c, "/"c})))
                BackupItem.CopyFile(sourceFile, target, Nothing, Function() m_bStop)
            End If
        Next
    End Sub
End Class
