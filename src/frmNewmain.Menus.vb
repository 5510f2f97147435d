Imports System.Management
Imports System.ComponentModel
Imports System.IO
Imports System.io.Directory
Imports System.Text
Imports NxO
Imports System.IO.DriveInfo
Imports System.Net.NetworkInformation
Imports System.Environment

Partial Public Class frmNewmain
    Inherits System.Windows.Forms.Form

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Deletes every selected entry after a Yes/No confirmation. With nothing selected the
        ' handler does nothing.
        If dgvResult.SelectedItems.Count > 0 Then
            If MessageBox.Show(resources1.GetString("s0016"), resources1.GetString("s0050"), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            Try

                For i As Integer = 0 To dgvResult.SelectedItems.Count - 1
                    ' A path that is a folder is removed with all of its contents, and a path that
                    ' is a file is removed on its own. A path that no longer exists matches
                    ' neither branch and is skipped.
                    If Directory.Exists(dgvResult.SelectedItems.Item(i).SubItems(1).Text) Then
                        My.Computer.FileSystem.DeleteDirectory(dgvResult.SelectedItems.Item(i).SubItems(1).Text, FileIO.DeleteDirectoryOption.DeleteAllContents)
                    ElseIf File.Exists(dgvResult.SelectedItems.Item(i).SubItems(1).Text) Then
                        My.Computer.FileSystem.DeleteFile(dgvResult.SelectedItems.Item(i).SubItems(1).Text)
                    End If

                Next
            Catch ex As Exception
                ' An exception stops the loop, so items after the failing one stay in place. The
                ' listing is still refreshed below.
                MessageBox.Show(ex.Message)
            Finally
                ' Runs on success and on failure, so the listing shows what was actually deleted.
                ' An empty Tag means no folder is open, so there is nothing to reload.
                If dgvResult.Tag <> "" Then
                    Refreshdata(dgvResult.Tag)
                End If
            End Try
        End If
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        ' Cut and copy both go through CopyToClipboard; True marks the entries as cut, and
        ' PasteToolStripMenuItem_Click later reads that mark back from the clipboard.
        If dgvResult.SelectedItems.Count > 0 Then
            CopyToClipboard(True)
        End If

    End Sub
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        Try
            ' Repaints the form first, so it is not left half-drawn while the paste confirmations
            ' and job set-up run.
            Me.Refresh()
            Dim dataObj As IDataObject = System.Windows.Forms.Clipboard.GetDataObject()
            If Not dataObj.GetDataPresent(DataFormats.FileDrop) Then Exit Sub
            Dim files() As String = dataObj.GetData(DataFormats.FileDrop)
            ' The drop-effect stream tells a cut from a copy. If the clipboard holds no such
            ' entry, ms is Nothing, ReadByte throws, and the outer Catch ends the paste without
            ' any message.
            Dim ms As System.IO.MemoryStream = CType(dataObj.GetData("Preferred DropEffect", True), System.IO.MemoryStream)
            ms.Position = 0
            Dim flag As Integer = ms.ReadByte
            ' Only 2, which the code treats as cut, and 5, treated as copy, are handled. Any other
            ' value ends the paste with nothing queued.
            If flag <> 2 And flag <> 5 Then Exit Sub
            Dim Cutstatus As Boolean = (flag = 2)
            Dim DesPath As String
            Dim sourcePath As String
            For Each filepath As String In files

                If Directory.Exists(filepath) Then
                    ' The paste target is the selected item when that item is a folder; otherwise
                    ' it is the open folder held in Tag. For folders, sourcePath ends up holding
                    ' this target folder, and DesPath is the target plus the pasted folder's name.
                    If dgvResult.SelectedItems.Count > 0 Then 'Please sort this area
                        If Directory.Exists(dgvResult.SelectedItems(0).SubItems(1).Text) Then
                            sourcePath = dgvResult.SelectedItems(0).SubItems(1).Text
                            DesPath = dgvResult.SelectedItems(0).SubItems(1).Text & "\" & Path.GetFileName(filepath)
                        Else
                            sourcePath = dgvResult.Tag
                            DesPath = dgvResult.Tag + "\" & Path.GetFileName(filepath)
                        End If

                    Else
                        sourcePath = dgvResult.Tag
                        DesPath = dgvResult.Tag + "\" & Path.GetFileName(filepath)
                    End If
                    Dim SameLocCopyFlag As Boolean = False
                    ' A clash is possible only when the target already has a folder of the same
                    ' name. Example: copying C:\a\docs while C:\a is open gives DesPath C:\a\docs,
                    ' which equals the source, so the copy is flagged as being made into the same
                    ' location.
                    If Directory.Exists(DesPath) Then
                        Dim di As New IO.DirectoryInfo(filepath)
                        ' Cutting a folder onto itself would change nothing, so the clipboard is
                        ' cleared and the whole paste stops, including any remaining entries.
                        If di.FullName = DesPath And Cutstatus = True Then
                            My.Computer.Clipboard.Clear()
                            Exit Sub
                        ElseIf di.FullName = DesPath And Cutstatus = False Then
                            SameLocCopyFlag = True
                        ElseIf MessageBox.Show(resources1.GetString("s0013"), resources1.GetString("s0050"), MessageBoxButtons.YesNo) = DialogResult.No Then
                            Exit Sub
                        End If

                    End If

                    ' For a folder, the job's destination is the target folder itself, not the
                    ' target plus the folder's name.
                    If Cutstatus = True Then
                        Dim di As New IO.DirectoryInfo(filepath)

                        Dim BIt As New BackupItem
                        BIt.SourcePath = di.FullName
                        BIt.DestinationPath = sourcePath
                        BIt.cutstatus = True
                        BIt.RunStatus = "Manual"
                        BIt.CopyFlag_SameLoc = SameLocCopyFlag
                        ' The progress callback is attached before the job starts. The grid row
                        ' and the transferringItemsADB entry are also added before the start,
                        ' because the Stop handler needs both to find and cancel a running job.
                        BIt.delegateUpdateStatus = AddressOf UpdateProgress
                        ' Row cells follow the grid layout: source, destination, two zero-progress
                        ' cells, two empty cells and the job kind "Advance Backup".
                        Dim row() As String = {BIt.SourcePath, BIt.DestinationPath, 0, "", "", 0, "Advance Backup"}
                        dtgbackupProcess.Rows.Add(row)
                        transferringItemsADB.Add(BIt)
                        BIt.StartManualbackup()

                    Else
                        Dim BIt As New BackupItem
                        BIt.SourcePath = filepath
                        BIt.DestinationPath = sourcePath
                        BIt.cutstatus = False
                        BIt.RunStatus = "Manual"
                        BIt.CopyFlag_SameLoc = SameLocCopyFlag
                        BIt.delegateUpdateStatus = AddressOf UpdateProgress
                        Dim row() As String = {BIt.SourcePath, BIt.DestinationPath, 0, "", "", 0, "Advance Backup"}
                        dtgbackupProcess.Rows.Add(row)
                        transferringItemsADB.Add(BIt)
                        BIt.StartManualbackup()
                    End If

                Else

                    Dim SameLocCopyFlag As Boolean = False
                    ' Files use the same target rule as folders, but here the job's destination is
                    ' the full target file path.
                    If dgvResult.SelectedItems.Count > 0 Then 'Please sort this area
                        If Directory.Exists(dgvResult.SelectedItems(0).SubItems(1).Text) Then
                            DesPath = dgvResult.SelectedItems(0).SubItems(1).Text & "\" & Path.GetFileName(filepath)
                        Else
                            DesPath = dgvResult.Tag + "\" & Path.GetFileName(filepath)
                        End If

                    Else
                        DesPath = dgvResult.Tag + "\" & Path.GetFileName(filepath)
                    End If
                    ' Same clash rules as for folders, but here the paths are compared as plain
                    ' strings rather than through DirectoryInfo.FullName.
                    If File.Exists(DesPath) Then
                        If filepath = DesPath And Cutstatus = True Then
                            My.Computer.Clipboard.Clear()
                            Exit Sub
                        ElseIf filepath = DesPath And Cutstatus = False Then
                            SameLocCopyFlag = True
                        ElseIf MessageBox.Show(resources1.GetString("s0014"), resources1.GetString("s0050"), MessageBoxButtons.YesNo) = DialogResult.No Then
                            Exit Sub
                        End If

                    End If
                    ' Only an IOException raised while queueing or starting this file's job is
                    ' reported here, and the loop then moves on to the next file.
                    Try
                        If Cutstatus = True Then
                            Dim BIt As New BackupItem
                            BIt.SourcePath = filepath
                            BIt.DestinationPath = DesPath
                            BIt.cutstatus = True
                            BIt.RunStatus = "Manual"
                            BIt.CopyFlag_SameLoc = SameLocCopyFlag
                            BIt.delegateUpdateStatus = AddressOf UpdateProgress
                            Dim row() As String = {BIt.SourcePath, BIt.DestinationPath, 0, "", "", 0, "Advance Backup"}
                            dtgbackupProcess.Rows.Add(row)
                            transferringItemsADB.Add(BIt)
                            BIt.StartManualbackup()
                        Else
                            Dim BIt As New BackupItem
                            BIt.SourcePath = filepath
                            BIt.DestinationPath = DesPath
                            BIt.cutstatus = False
                            BIt.RunStatus = "Manual"
                            BIt.CopyFlag_SameLoc = SameLocCopyFlag
                            BIt.delegateUpdateStatus = AddressOf UpdateProgress
                            Dim row() As String = {BIt.SourcePath, BIt.DestinationPath, 0, "", "", 0, "Advance Backup"}
                            dtgbackupProcess.Rows.Add(row)
                            transferringItemsADB.Add(BIt)
                            BIt.StartManualbackup()
                        End If
                    Catch ex As IO.IOException

                        MessageBox.Show(Me, resources1.GetString("s0017") & _
                                        resources1.GetString("s0018") & ControlChars.Lf & ControlChars.Lf & _
                                        ex.Message, resources1.GetString("s0019"), _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try

                End If
            Next
        Catch ex As Exception
        Finally
        End Try
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        ' Nothing is put on the clipboard unless at least one entry is selected.
        If dgvResult.SelectedItems.Count > 0 Then
            CopyToClipboard(False)
        End If
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub


    Private Sub frmNewmain_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Minimizing hides the form completely. ShowToolStripMenuItem_Click is the path that makes
        ' it visible again.
        If WindowState = FormWindowState.Minimized Then
            Me.Visible = False
        ElseIf WindowState = FormWindowState.Maximized Then


        End If

    End Sub

    Private Sub RefreshToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshToolStripMenuItem.Click

        ' An empty Tag means no folder has been opened yet, so there is nothing to reload.
        If dgvResult.Tag <> "" Then
            Refreshdata(dgvResult.Tag)
        End If
    End Sub


    Private Sub ConnectAsDifferentUserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectAsDifferentUserToolStripMenuItem.Click
        ' Drops every open device page and every network connection, then connects to the selected
        ' device again, giving the user a chance to log in under another account.
        If MessageBox.Show(resources1.GetString("s0020"), resources1.GetString("s0050"), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        If lstdevice.SelectedItems.Count > 0 Then

            Dim i As Integer
            ' Each pass closes whichever page is currently first. After the loop, i equals the old
            ' PageCount: with three pages, i ends at 3 and PageCount becomes 0; with none, the
            ' loop never runs and i stays 0.
            For i = 0 To PageCount - 1
                Try
                    Dim TP As TabPages.TabPage = ctlTabPages(0)
                    TP.Close()
                Catch ex As Exception

                End Try
            Next

            PageCount -= i
            ' The selection was checked above, and DisconnectAllShares reads the host name and IP
            ' from it.
            DisconnectAllShares()
            Dim frm As New frmMessage(resources1.GetString("s0050"), resources1.GetString("s0061"))
            frm.ShowDialog()

            If lstdevice.SelectedItems.Count > 0 Then
                ' If any page survived the closing loop, the reconnect is refused.
                If ctlTabPages.Count >= 1 Then
                    MessageBox.Show(resources1.GetString("s0006"), resources1.GetString("s0050"))
                    Exit Sub
                End If
                Dim pingsender As Ping = New Ping()

                Try


                    ' The IP address is pinged first, then the host name, so the user is told
                    ' which of the two cannot be reached. Any exception thrown by Ping is caught
                    ' below, and the connect continues anyway.
                    Dim Pr As PingReply = pingsender.Send(lstdevice.SelectedItems(0).SubItems(1).Text)
                    If Pr.Status = IPStatus.Success Then
                        Dim Pr2 As PingReply = pingsender.Send(lstdevice.SelectedItems(0).SubItems(0).Text)
                        If Pr2.Status = IPStatus.Success Then

                        Else
                            MessageBox.Show(resources1.GetString("s0007") & lstdevice.SelectedItems(0).SubItems(0).Text & " " & Pr2.Status.ToString, resources1.GetString("s0050"))
                            Exit Sub
                        End If

                    Else
                        MessageBox.Show(resources1.GetString("s0008") & lstdevice.SelectedItems(0).SubItems(1).Text & " " & Pr.Status.ToString, resources1.GetString("s0050"))
                        Exit Sub
                    End If

                Catch ex As Exception

                End Try
                ' A device already open in a page is not opened a second time; pages are matched
                ' by host name. Pages whose control is not a myNasControl throw here and are
                ' skipped.
                For j As Integer = 0 To ctlTabPages.Count - 1
                    Try
                        Dim c As myNasControl = ctlTabPages(j).Control
                        If c.HostName = lstdevice.SelectedItems(0).SubItems(0).Text Then
                            MessageBox.Show(resources1.GetString("s0009"), resources1.GetString("s0050"))
                            Exit Sub
                        End If
                    Catch ex As Exception

                    End Try
                Next
                Dim DomainExists As Boolean
                ' After this call, DomainExists is read to decide whether a login is needed. The
                ' login form is shown only when no rows came back and DomainExists is False.
                Dim result As DataTable = NetView.GetDomainList(lstdevice.SelectedItems(0).SubItems(0).Text, DomainExists)
                If result.Rows.Count = 0 Then
                    If Not DomainExists Then

                        Dim login As New frmLogin
                        login.share = lstdevice.SelectedItems(0).SubItems(0).Text
                        login.IP = lstdevice.SelectedItems(0).SubItems(1).Text
                        login.hostname = lstdevice.SelectedItems(0).SubItems(0).Text
                        login.ShowDialog()
                        ' After the login form closes, the lookup is repeated. If DomainExists is
                        ' still False, the connect is abandoned.
                        result = NetView.GetDomainList(lstdevice.SelectedItems(0).SubItems(0).Text, DomainExists)
                        If Not DomainExists Then
                            MessageBox.Show(resources1.GetString("s0012"), resources1.GetString("s0050"), MessageBoxButtons.OK)
                            Exit Sub
                        End If
                    End If
                End If

                Dim nas As New myNasControl
                nas.Name = "c1"
                ' PageCount tracks the open pages, so the closing loop in this handler knows how
                ' many to close next time.
                PageCount += 1
                nas.Dock = DockStyle.Fill
                ' The tab shows the trimmed host name, hosts the new control and is also given the
                ' IP address.
                Dim tb1 As New TabPages.TabPage(lstdevice.SelectedItems(0).SubItems(0).Text.Trim, nas, lstdevice.SelectedItems(0).SubItems(1).Text)
                nas.HostName = lstdevice.SelectedItems(0).SubItems(0).Text
                nas.IP = lstdevice.SelectedItems(0).SubItems(1).Text
                ctlTabPages.Add(tb1)

                ' Only the Samba panel stays visible while the new page is open.
                pnlSearch.Visible = False

                pnlSamba.Visible = True
                pnlFTP.Visible = False

                ctlTabPages.CurrentPage = tb1
            End If

        End If
    End Sub

    ''' <summary>
    ''' Removes connections with three runs of net.exe: one to the host name, one to the IP and
    ''' finally all connections. It needs a selected device in lstdevice.
    ''' </summary>
    Private Sub DisconnectAllShares()
        Dim p As New Process
        Dim HostName As String = lstdevice.SelectedItems(0).SubItems(0).Text.Trim
        Dim IP As String = lstdevice.SelectedItems(0).SubItems(1).Text.Trim
        p.StartInfo.FileName = "net.exe"
        ' Any double quotes are stripped from the host name, so it cannot break out of the quoted
        ' UNC argument.
        p.StartInfo.Arguments = "use" + " ""\\" & HostName.Replace("""", "") & """ /delete"
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.UseShellExecute = False
        p.StartInfo.CreateNoWindow = True
        p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        p.Start()
        ' The per-host commands get only 100 ms, so they may still be running when the next
        ' command starts.
        p.WaitForExit(100)

        Dim p2 As New Process
        p2.StartInfo.FileName = "net.exe"
        p2.StartInfo.Arguments = "use" + " ""\\" & IP.Replace("""", "") & """ /delete"
        p2.StartInfo.RedirectStandardOutput = True
        p2.StartInfo.UseShellExecute = False
        p2.StartInfo.CreateNoWindow = True
        p2.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        p2.Start()
        p2.WaitForExit(100)

        Dim p3 As New Process
        p3.StartInfo.FileName = "net.exe"
        ' The /y switch answers net.exe's confirmation prompt, so the hidden process does not wait
        ' for input that can never come.
        p3.StartInfo.Arguments = "use * /delete /y"
        p3.StartInfo.RedirectStandardOutput = True
        p3.StartInfo.UseShellExecute = False
        p3.StartInfo.CreateNoWindow = True
        p3.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

        ' Execute the process.
        p3.Start()
        ' Waits up to 20 seconds for the process to end. Its output is then read in full, but the
        ' text is not used.
        p3.WaitForExit(20000)
        Dim Output As String = p3.StandardOutput.ReadToEnd
    End Sub

   
    Private Sub StopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopToolStripMenuItem.Click
        If dtgbackupProcess.SelectedRows.Count > 0 Then
            ' Cell 6 says which job list owns the row. A job is matched when both its source and
            ' its destination equal the row's first two cells.
            If dtgbackupProcess.SelectedRows.Item(0).Cells(6).Value = "Advance Backup" Then

                For i As Integer = 0 To transferringItemsADB.Count - 1
                    Try
                        Dim item As BackupItem = transferringItemsADB.Item(i)
                        If item.SourcePath = dtgbackupProcess.SelectedRows.Item(0).Cells(0).Value.ToString And _
                            item.DestinationPath = dtgbackupProcess.SelectedRows.Item(0).Cells(1).Value.ToString Then
                            Try
                                item.StopBackup()
                                ' The job is stopped, removed from the list and its row deleted.
                                ' Exit For is needed because the list has just shrunk, while the
                                ' loop's upper bound was fixed when the loop began.
                                transferringItemsADB.Remove(item)
                                dtgbackupProcess.Rows.RemoveAt(dtgbackupProcess.SelectedRows.Item(0).Index)
                                Exit For
                            Catch ex As Exception
                                ' When stopping fails, the job stays in the list and its row stays
                                ' in the grid.
                                MessageBox.Show(ex.Message, resources1.GetString("s0050"))
                            End Try
                        End If
                    Catch ex As Exception

                    End Try
                Next
            ElseIf dtgbackupProcess.SelectedRows.Item(0).Cells(6).Value = "Hot Sync" Then

                ' Hot Sync jobs are looked up the same way, but in transferringItemsHOT, using
                ' their _source and _Destination fields.
                For i As Integer = 0 To transferringItemsHOT.Count - 1
                    Try
                        Dim item As hotSync = transferringItemsHOT.Item(i)
                        If item._source = dtgbackupProcess.SelectedRows.Item(0).Cells(0).Value.ToString And _
                            item._Destination = dtgbackupProcess.SelectedRows.Item(0).Cells(1).Value.ToString Then
                            Try
                                item.stopbackup()
                                transferringItemsHOT.Remove(item)
                                dtgbackupProcess.Rows.RemoveAt(dtgbackupProcess.SelectedRows.Item(0).Index)
                                Exit For
                            Catch ex As Exception
                                MessageBox.Show(ex.Message, resources1.GetString("s0050"))
                            End Try
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If


        End If
        ' Called whether or not a job was found or stopped.
        RefreshRemote()
    End Sub

    Private Sub NewFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewFolderToolStripMenuItem.Click
        btnNew_Click(sender, e)
    End Sub

    Private Sub ContextMenuStrip3_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip3.Opening
        ' Stop is offered only while a job row is selected.
        If dtgbackupProcess.SelectedRows.Count > 0 Then
            StopToolStripMenuItem.Visible = True

        Else
            StopToolStripMenuItem.Visible = False
        End If
    End Sub

    Private Sub UploadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' The device commands are shown only while a device is selected. ContextMenuStrip1_Closing
        ' hides them again.
        If lstdevice.SelectedItems.Count > 0 Then
            ConnectToNASToolStripMenuItem.Visible = True
            ConnectAsDifferentUserToolStripMenuItem.Visible = True
            OpenNASControlPageToolStripMenuItem.Visible = True
        Else
            ConnectToNASToolStripMenuItem.Visible = False
            ConnectAsDifferentUserToolStripMenuItem.Visible = False
            OpenNASControlPageToolStripMenuItem.Visible = False
        End If
    End Sub


    Private Sub lstdevice_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstdevice.ColumnClick
        ' Determine whether the column is the same as the last column clicked.
        If e.Column = lvwColumnSorter.SortColumn Then

            ' Clicking the column that is already sorted reverses its direction; clicking another
            ' column sorts it ascending.
            If lvwColumnSorter.Order = SortOrder.Ascending Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        lstdevice.Sort()
    End Sub

    Private Sub lstdevice_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstdevice.DoubleClick

        ' Double-clicking a device runs the same code as the Connect menu item.
        Call ConnectToNASToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub lstdevice_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstdevice.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right-click refreshes the visibility of the menu items. The opening handler
            ' ignores its arguments, so passing Nothing is harmless.
            Call ContextMenuStrip1_Opening(Nothing, Nothing)
        End If
    End Sub

    Private Sub lstdevice_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstdevice.MouseDown

    End Sub

    Private Sub lstdevice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstdevice.SelectedIndexChanged

    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ' The shutdown flag is set before Application.Exit, so it is already True while the forms
        ' are being closed.
        shutdown = True
        Application.Exit()
    End Sub

   
    Private Sub ShowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowToolStripMenuItem.Click
        ' Undoes the hiding done by frmNewmain_SizeChanged and opens the window maximized.
        Opacity = 100
        Me.Visible = True
        Me.WindowState = FormWindowState.Maximized
        ' A pending error is shown once the window is visible again, then cleared, so it is not
        ' shown a second time.
        If Errmsg <> "" Then
            MessageBox.Show(Errmsg, resources1.GetString("s0050"), MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Errmsg = ""
        End If
    End Sub


    Private Sub dgvResult_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvResult.SelectedIndexChanged


    End Sub

    Private Sub SplitContainer4_Panel2_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles SplitContainer4.GiveFeedback
        ' Each GiveFeedback handler in this form turns off the default drag cursors for its
        ' control. None of them sets a cursor of its own.
        e.UseDefaultCursors = False
    End Sub


    Private Sub ctlTabPages_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles ctlTabPages.GiveFeedback
        e.UseDefaultCursors = False
    End Sub

    Private Sub SplitContainer4_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles SplitContainer4.GiveFeedback
        e.UseDefaultCursors = False

    End Sub

    Private Sub SplitContainer3_Panel1_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles SplitContainer3.GiveFeedback
        e.UseDefaultCursors = False
    End Sub

    Private Sub GroupBox3_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles GroupBox3.GiveFeedback
        e.UseDefaultCursors = False
    End Sub

    Private Sub SplitContainer2_Panel2_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles SplitContainer2.GiveFeedback
        e.UseDefaultCursors = False
    End Sub

    Private Sub frmNewmain_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
    End Sub

    Private Sub SplitContainer4_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer4.SplitterMoved

    End Sub

    Private Sub SplitContainer4_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles SplitContainer4.DragOver
    End Sub

    Private Sub SplitContainer4_Panel1_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles SplitContainer4.GiveFeedback
        e.UseDefaultCursors = False
    End Sub

    Private Sub pnlSamba_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles pnlSamba.GiveFeedback
    End Sub

    Private Sub SplitContainer4_Panel2_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles SplitContainer4.DragOver

    End Sub

    Private Sub SplitContainer3_Panel1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles SplitContainer3.DragOver

    End Sub

    Private Sub ContextMenuStrip1_Closing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles ContextMenuStrip1.Closing
        ' The device commands are hidden whenever the menu closes, so the next opening always
        ' decides afresh whether to show them.
        ConnectToNASToolStripMenuItem.Visible = False
        ConnectAsDifferentUserToolStripMenuItem.Visible = False
        OpenNASControlPageToolStripMenuItem.Visible = False
    End Sub

    Private Sub btnUpOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpOne.Click
        ' From a drive's root, or with nothing loaded, the list goes back to the drives.
        If dgvResult.Tag = "" Then Exit Sub
        Dim parent As DirectoryInfo = New DirectoryInfo(dgvResult.Tag).Parent
        If parent Is Nothing Then
            fillDrive()
        Else
            Refreshdata(parent.FullName)
        End If
    End Sub
    Private Sub mnuList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuTiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuThumbnails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub mnuDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class
