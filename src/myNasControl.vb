Imports ListNetView

''' <summary>
''' A device page: lists the device's shares, opens a chosen share in the main form's file list
''' and copies paths dropped from that list onto a share.
''' </summary>
Public Class myNasControl

    Public HostName As String
    Public IP As String

    Private Sub myNasControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Refreshdata()
    End Sub

    ''' <summary>
    ''' Lists the device's shares again.
    ''' </summary>
    Public Sub Refreshdata()
        Try
            Dim reached As Boolean
            lstShares.Items.Clear()
            For Each row As DataRow In NetView.GetDomainList(IP, reached).Rows
                lstShares.Items.Add(row("ShareName").ToString)
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lstShares_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstShares.SelectedIndexChanged
        If lstShares.SelectedItems.Count > 0 Then
            CType(FindForm(), frmNewmain).Refreshdata("\\" & IP & "\" & lstShares.SelectedItems(0).Text)
        End If
    End Sub

    Private Function ShareAt(ByVal e As DragEventArgs) As ListViewItem
        Dim pt As Point = lstShares.PointToClient(New Point(e.X, e.Y))
        Return lstShares.GetItemAt(pt.X, pt.Y)
    End Function

    Private Sub lstShares_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles lstShares.DragEnter, lstShares.DragOver
        If e.Data.GetDataPresent(GetType(String())) AndAlso ShareAt(e) IsNot Nothing Then
            e.Effect = e.AllowedEffect
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Queues a copy of each dropped path into the share it was dropped on, as the paste does:
    ''' a folder goes into the share, a file to the share plus its name.
    ''' </summary>
    Private Sub lstShares_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles lstShares.DragDrop
        Dim share As ListViewItem = ShareAt(e)
        If share Is Nothing OrElse Not e.Data.GetDataPresent(GetType(String())) Then Exit Sub
        Dim main As frmNewmain = CType(FindForm(), frmNewmain)
        Dim target As String = "\\" & IP & "\" & share.Text
        For Each filepath As String In CType(e.Data.GetData(GetType(String())), String())
            Dim BIt As New BackupItem
            BIt.SourcePath = filepath
            BIt.DestinationPath = If(Directory.Exists(filepath), target, target & "\" & Path.GetFileName(filepath))
            BIt.cutstatus = False
            BIt.RunStatus = "Manual"
            BIt.CopyFlag_SameLoc = (String.Compare(target & "\" & Path.GetFileName(filepath), filepath, True) = 0)
            BIt.delegateUpdateStatus = AddressOf main.UpdateProgress
            Dim row() As String = {BIt.SourcePath, BIt.DestinationPath, 0, "", "", 0, "Advance Backup"}
            main.dtgbackupProcess.Rows.Add(row)
            transferringItemsADB.Add(BIt)
            BIt.StartManualbackup()
        Next
    End Sub
End Class
