Imports System.Threading

Public Enum BackupStatus
    TRANSFERRING
    COMPLETE
    BakupERROR
End Enum

Public Delegate Sub updateStatusAdvance(ByVal item As BackupItem, ByVal status As BackupStatus, ByVal msg As String)

''' <summary>
''' One copy of a file or a whole folder, from a paste or a tbl_Backup schedule, made on a
''' background thread. It reports TRANSFERRING after each chunk, then COMPLETE, or BakupERROR with
''' the error's text; nothing more once stopped. A cut's source is deleted by the receiver of
''' COMPLETE.
''' </summary>
Public Class BackupItem
    Public slno As Integer
    Public SourcePath As String
    ''' <summary>
    ''' For a folder the folder the copy goes into; for a file the full target path, or the folder
    ''' it goes into when that folder exists.
    ''' </summary>
    Public DestinationPath As String
    Public FrequncyType As String
    Public Daily As String
    Public WeekDays As String
    Public Monthly As String
    Public AfterDay As String
    Public SelectedDate As String
    Public Rundate As String
    Public RunTime As String
    Public Suser As String
    Public SPassword As String
    Public Duser As String
    Public DPassword As String
    Public RunStatus As String
    Public cutstatus As Boolean
    ''' <summary>
    ''' The copy goes beside the source under a free name ("Copy of x", "Copy (2) of x", …).
    ''' </summary>
    Public CopyFlag_SameLoc As Boolean
    Public delegateUpdateStatus As updateStatusAdvance
    ''' <summary>
    ''' Bytes copied so far, and bytes in all (at least 1, so the grid can divide by it).
    ''' </summary>
    Public transferedsize As Long
    Public size As Long = 1
    Private m_bStop As Boolean

    Public Sub StartManualbackup()
        Dim t As New Thread(AddressOf CopyAll)
        t.IsBackground = True
        t.Start()
    End Sub

    ''' <summary>
    ''' A scheduled run: first connects the shares that have a user set, then copies.
    ''' </summary>
    Public Sub Startbackup()
        Dim t As New Thread(Sub()
                                ConnectShare(SourcePath, Suser, SPassword)
                                ConnectShare(DestinationPath, Duser, DPassword)
                                CopyAll()
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    Public Sub StopBackup()
        m_bStop = True
    End Sub

    Private Sub CopyAll()
        Try
            Dim files() As String
            Dim folders() As String = {}
            Dim target As String
            If File.Exists(SourcePath) Then
                files = {SourcePath}
                target = If(Directory.Exists(DestinationPath), DestinationPath & "\" & Path.GetFileName(SourcePath), DestinationPath)
            Else
                files = Directory.GetFiles(SourcePath, "*", SearchOption.AllDirectories)
                folders = {SourcePath}.Concat(Directory.GetDirectories(SourcePath, "*", SearchOption.AllDirectories)).ToArray
                target = DestinationPath & "\" & Path.GetFileName(SourcePath)
            End If
            ' A copy onto the source itself (the paste cannot always tell) becomes a copy beside it;
            ' a cut onto itself would lose the source when it is deleted.
            If CopyFlag_SameLoc OrElse Path.GetFullPath(target).TrimEnd("\"c, "/"c) = Path.GetFullPath(SourcePath).TrimEnd("\"c, "/"c) Then
                If cutstatus Then Throw New IOException("The source and the destination are the same.")
                target = FreeName(SourcePath)
            End If
            size = Math.Max(1, files.Sum(Function(f) New FileInfo(f).Length))
            For Each folder As String In folders
                Directory.CreateDirectory(target & folder.Substring(SourcePath.Length))
            Next
            For Each sourceFile As String In files
                If Not CopyFile(sourceFile, target & sourceFile.Substring(SourcePath.Length), AddressOf Transferred, Function() m_bStop) Then Return
            Next
            delegateUpdateStatus(Me, BackupStatus.COMPLETE, "")
        Catch ex As Exception
            Try
                If Not m_bStop Then delegateUpdateStatus(Me, BackupStatus.BakupERROR, ex.Message)
            Catch
            End Try
        End Try
    End Sub

    Private Sub Transferred(ByVal bytes As Integer)
        transferedsize += bytes
        delegateUpdateStatus(Me, BackupStatus.TRANSFERRING, "")
    End Sub

    ''' <summary>
    ''' The first of "Copy of name", "Copy (2) of name", … that is free beside itemPath.
    ''' </summary>
    Private Shared Function FreeName(ByVal itemPath As String) As String
        Dim prefix As String = Path.GetDirectoryName(itemPath) & "\"
        Dim candidate As String = prefix & "Copy of " & Path.GetFileName(itemPath)
        Dim n As Integer = 1
        While File.Exists(candidate) OrElse Directory.Exists(candidate)
            n += 1
            candidate = prefix & "Copy (" & n & ") of " & Path.GetFileName(itemPath)
        End While
        Return candidate
    End Function

    ''' <summary>
    ''' Copies one file in 1 MB chunks and gives the copy the source's write time; progress, when
    ''' given, gets each chunk's byte count. Once stopped() is True the unfinished copy is deleted
    ''' and the result is False.
    ''' </summary>
    Friend Shared Function CopyFile(ByVal source As String, ByVal target As String, ByVal progress As Action(Of Integer), ByVal stopped As Func(Of Boolean)) As Boolean
        Dim buffer(1048575) As Byte
        Dim finished As Boolean = False
        Using input As New FileStream(source, FileMode.Open, FileAccess.Read), output As New FileStream(target, FileMode.Create, FileAccess.Write)
            Do Until stopped()
                Dim count As Integer = input.Read(buffer, 0, buffer.Length)
                If count = 0 Then
                    finished = True
                    Exit Do
                End If
                output.Write(buffer, 0, count)
                progress?.Invoke(count)
            Loop
        End Using
        If finished Then
            File.SetLastWriteTimeUtc(target, File.GetLastWriteTimeUtc(source))
        Else
            File.Delete(target)
        End If
        Return finished
    End Function

    ''' <summary>
    ''' Connects the share of a \\host\share\… path with net use when a user is given.
    ''' </summary>
    Friend Shared Sub ConnectShare(ByVal sharePath As String, ByVal user As String, ByVal password As String)
        If user = "" OrElse Not sharePath.StartsWith("\\") Then Return
        Dim parts() As String = sharePath.Substring(2).Split("\"c)
        If parts.Length < 2 Then Return
        frmLogin.RunNet("use ""\\" & parts(0) & "\" & parts(1) & """ """ & password.Replace("""", "") & """ /user:""" & user.Replace("""", "") & """", "")
    End Sub
End Class
