Imports Microsoft.Win32
Imports System.IO

Partial Public Class frmNewmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the selected device in a new tab page after checking it answers ping and exposes
    ''' shares, asking for a login when the share list comes back empty.
    ''' </summary>
    Private Sub ConnectToNASToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectToNASToolStripMenuItem.Click
        If lstdevice.SelectedItems.Count > 0 Then
            ' Only one device page may be open at a time, so a second connect is refused while any
            ' page exists.
            If ctlTabPages.Count >= 1 Then
                MessageBox.Show(resources1.GetString("s0006"), resources1.GetString("s0050"))
                Exit Sub
            End If
            Dim pHostname As Net.NetworkInformation.PingReply
            Dim pIP As Net.NetworkInformation.PingReply
            Dim pdevice As New Net.NetworkInformation.Ping
            Try
                ' Pings the IP address first and then the host name, so a device that answers by
                ' address but fails name resolution is reported separately; the IPStatus is shown
                ' as its number.
                pIP = pdevice.Send(lstdevice.SelectedItems(0).SubItems(1).Text)
                If pIP.Status = Net.NetworkInformation.IPStatus.Success Then
                    pHostname = pdevice.Send(lstdevice.SelectedItems(0).SubItems(0).Text)
                    If pHostname.Status = Net.NetworkInformation.IPStatus.Success Then
                    Else
                        MessageBox.Show(resources1.GetString("s0007") & lstdevice.SelectedItems(0).SubItems(0).Text & " " & pHostname.Status, resources1.GetString("s0050"))
                        Exit Sub
                    End If
                Else
                    MessageBox.Show(resources1.GetString("s0008") & lstdevice.SelectedItems(0).SubItems(1).Text & " " & pIP.Status, resources1.GetString("s0050"))
                    Exit Sub
                End If

            Catch ex As Exception

            End Try

            Dim c As myNasControl
            For i As Integer = 0 To ctlTabPages.Count - 1
                Try
                    c = ctlTabPages.Item(i).Control
                    If c.HostName = lstdevice.SelectedItems(0).SubItems(0).Text Then
                        MessageBox.Show(resources1.GetString("s0009"), resources1.GetString("s0050"))
                        Exit Sub
                    End If
                Catch ee As Exception

                End Try
            Next
            Dim DomainExists As Boolean
            ' Queries the share list by IP address; DomainExists reports separately whether the
            ' device could be reached at all.
            Dim tabl As DataTable = NetView.GetDomainList(lstdevice.SelectedItems(0).SubItems(1).Text, DomainExists)
            If tabl.Rows.Count = 0 Then
                ' Login is offered only when there are no shares and the device was not reached;
                ' an empty list from a reachable device still opens the page.
                If DomainExists = False Then
                    If MessageBox.Show(resources1.GetString("s0010") & vbCrLf & resources1.GetString("s0011"), resources1.GetString("s0050"), MessageBoxButtons.YesNo) = DialogResult.Yes Then
                        Dim login As New frmLogin

                        login.share = lstdevice.SelectedItems(0).SubItems(0).Text
                        login.IP = lstdevice.SelectedItems(0).SubItems(1).Text
                        login.hostname = lstdevice.SelectedItems(0).SubItems(0).Text
                        login.ShowDialog()
                        ' After the login dialog the lookup is repeated with the host name rather
                        ' than the IP, and the connect stops if the device is still not reached.
                        tabl = NetView.GetDomainList(lstdevice.SelectedItems(0).SubItems(0).Text, DomainExists)

                        If DomainExists = False Then
                            MessageBox.Show(resources1.GetString("s0012"), resources1.GetString("s0050"), MessageBoxButtons.OK)
                            Exit Sub
                        End If

                    End If
                End If
            End If

            Dim nas As New SybeRex.myNasControl
            nas.Name = "c1"
            PageCount += 1
            nas.Dock = DockStyle.Fill
            ' The tab shows the trimmed host name and carries the IP address, while the control
            ' keeps both values for later use by the schedule button.
            Dim tb1 As New TabPages.TabPage(lstdevice.SelectedItems(0).SubItems(0).Text.Trim, nas, lstdevice.SelectedItems(0).SubItems(1).Text)
            nas.HostName = lstdevice.SelectedItems(0).SubItems(0).Text
            nas.IP = lstdevice.SelectedItems(0).SubItems(1).Text

            ctlTabPages.Add(tb1)

            ' Switches the form to the Samba panel so the new device page is the visible view.
            pnlSearch.Visible = False
            pnlSamba.Visible = True
            pnlFTP.Visible = False
            ctlTabPages.CurrentPage = tb1
        End If
    End Sub


    ''' <summary>
    ''' Renames Oldname, set when the edit began, to the new label inside the listed folder. An
    ''' empty or unchanged label, or a failed rename, cancels the edit.
    ''' </summary>
    Private Sub dgvResult_AfterLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles dgvResult.AfterLabelEdit
        Try
            If e.Label = "" Or e.Label = Oldname Then
                e.CancelEdit = True
            ElseIf Directory.Exists(dgvResult.Tag & "\" & Oldname) Then
                Directory.Move(dgvResult.Tag & "\" & Oldname, dgvResult.Tag & "\" & e.Label)
            Else
                File.Move(dgvResult.Tag & "\" & Oldname, dgvResult.Tag & "\" & e.Label)
            End If
        Catch ex As Exception
            e.CancelEdit = True
            MessageBox.Show(ex.Message, resources1.GetString("s0050"))
        End Try
        dgvResult.LabelEdit = False
        Refreshdata(dgvResult.Tag)
    End Sub

    ''' <summary>
    ''' Requests are dropped while a listing is still running, so a quick second navigation does not
    ''' start a parallel listing.
    ''' </summary>
    Public Sub Refreshdata(ByVal pathname As String)

        If BackgroundWorker1.IsBusy <> True Then
            ' Start the asynchronous operation.
            BackgroundWorker1.RunWorkerAsync(pathname)
        End If

    End Sub

    ''' <summary>
    ''' Runs on the worker thread and passes the path given to RunWorkerAsync straight to the
    ''' listing routine.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        RefreshDataThread(e.Argument)
    End Sub

    ''' <summary>
    ''' Fills dgvResult with the folders of pathname first and then its files, one AddRow call per
    ''' entry, pumping messages after each so the form keeps repainting.
    ''' </summary>
    Public Sub RefreshDataThread(ByVal pathname As String)
        Try
            Dim dir As DirectoryInfo
            Dim dirs() As DirectoryInfo
            Dim dirN As DirectoryInfo
            Dim fils() As FileInfo
            Dim filN As FileInfo
            Dim rw() As String
            Dim rw1() As String
            Dim ff As Boolean
            Dim extension As String
            Try

                ' The controls belong to the UI thread, so this worker changes them there through
                ' Invoke.
                Me.Invoke(New MethodInvoker(
                    Sub()
                        Cursor = Cursors.WaitCursor
                        If btnNew.Enabled = False Then

                            btnNew.Enabled = True
                        End If

                        If btnUpOne.Enabled = False Then

                            btnUpOne.Enabled = True
                        End If

                        ' Both navigation buttons stay disabled for the whole listing and are turned
                        ' back on in the Finally block, even when listing fails.
                        btnNew.Enabled = False
                        btnUpOne.Enabled = False

                        dgvResult.Items.Clear()
                    End Sub))
                dir = New DirectoryInfo(pathname)
                ' Records the listed path on the list view.
                Me.Invoke(New MethodInvoker(Sub() dgvResult.Tag = dir.FullName))
                ff = False
                dirs = dir.GetDirectories
                For Each dirN In dirs
                    ' Only folders whose attribute value is exactly Directory are listed, so a
                    ' folder that also carries Hidden, ReadOnly or other flags is left out.
                    If dirN.Attributes = FileAttributes.Directory Then
                        ' Row layout shared with AddRow: name, parent path, size, type and
                        ' modified time; folders have empty size and time and the type "Folder".
                        rw = New String(4) {dirN.Name, dirN.FullName.Substring(0, dirN.FullName.LastIndexOf(Path.DirectorySeparatorChar)), "", "Folder", ""}
                        AddRow(rw)
                        Application.DoEvents()
                    End If

                Next

                fils = dir.GetFiles
                For Each filN In fils
                    ' When no content type matches, GetMIMEType returns Nothing, which VB treats
                    ' as equal to "", so the type column falls back to "File" just as it does for
                    ' files without an extension.
                    extension = GetMIMEType(filN.FullName)
                    If extension = "" Then extension = "File"
                    rw1 = New String(4) {filN.Name, filN.FullName.Substring(0, filN.FullName.LastIndexOf(Path.DirectorySeparatorChar)), filN.Length, extension, filN.LastWriteTime.ToString}
                    AddRow(rw1)
                    Application.DoEvents()


                Next
            Catch e As UnauthorizedAccessException
                ' Access errors are shown to the user; any other error ends the listing silently
                ' with the rows added so far.
                MessageBox.Show(e.Message)
            Catch ex As Exception

            End Try


        Finally
            Me.Invoke(New MethodInvoker(
                Sub()
                    Cursor = Cursors.Default
                    btnNew.Enabled = True

                    btnUpOne.Enabled = True
                End Sub))
        End Try

    End Sub

    ''' <summary>
    ''' Returns the registered content type for the file's extension by scanning every key under
    ''' MIME\Database\Content Type in HKEY_CLASSES_ROOT and comparing its Extension value
    ''' case-insensitively; for example, "Report.PDF" matches whichever key lists ".pdf" and that
    ''' key's name is returned.
    ''' </summary>
    Public Function GetMIMEType(ByVal filepath As String) As String

            Dim reg As New Security.Permissions.RegistryPermission(Security.Permissions.RegistryPermissionAccess.Read, "\\HKEY_CLASSES_ROOT")
            Dim regKey As Microsoft.Win32.RegistryKey = Registry.ClassesRoot
            Dim fi As New FileInfo(filepath)
            Dim ext As String = LCase(fi.Extension)
            Dim keys As Microsoft.Win32.RegistryKey = Nothing
            Dim subkey As Microsoft.Win32.RegistryKey = Nothing
            Dim subkeyvalue As String
            ' Files without an extension return "" at once and skip the registry scan.
            If ext = "" Then Return ""
            keys = regKey.OpenSubKey("MIME\Database\Content Type")
            ' The first matching key wins; when nothing matches, the function ends without a
            ' Return and yields Nothing.
            For Each subkeyvalue In keys.GetSubKeyNames
                subkey = regKey.OpenSubKey("MIME\Database\Content Type\" & subkeyvalue)
                If LCase(subkey.GetValue("Extension")) = ext Then
                    Return subkeyvalue
                End If
            Next

    End Function

    ''' <summary>
    ''' Adds one row built by RefreshDataThread to dgvResult, marshalling itself onto the UI thread
    ''' through Invoke when called from the worker.
    ''' </summary>
    Public Sub AddRow(objects() As String)
        Try
            If dgvResult.InvokeRequired Then
                Dim d As New SetCallbackAddRow(AddressOf AddRow)
                Me.Invoke(d, New Object() {objects})
            Else
                Dim strNames() As String
                ' Folders use image 0 and display only the last segment of a name that contains
                ' backslashes.
                If objects(3).ToString = "Folder" Then
                    Dim folderName As String = ""
                    Dim ln As ListViewItem
                    If objects(0).ToString.Contains("\") Then
                        strNames = objects(0).ToString.Split("\")
                        folderName = strNames(strNames.Length - 1)
                    Else
                        folderName = objects(0).ToString
                    End If
                    ln = New ListViewItem(folderName, 0)

                    ' The second column holds the full path, rebuilt as parent path plus backslash
                    ' plus name.
                    ln.SubItems.Add(objects(1).ToString & "\" & objects(0).ToString)
                    ln.SubItems.Add(objects(2).ToString)
                    ln.SubItems.Add(objects(3).ToString)
                    ln.SubItems.Add(objects(4).ToString)
                    dgvResult.Items.Add(ln)
                Else
                    Dim extension As String = ""
                    Try
                        ' Takes the text from the last dot to the end, so "backup.tar.gz" gives
                        ' ".gz"; a name without a dot makes Substring fail, and the catch leaves
                        ' extension empty.
                        extension = objects(0).ToString.Substring(objects(0).ToString.LastIndexOf("."), objects(0).ToString.Length - (objects(0).ToString.LastIndexOf(".")))

                    Catch ee As Exception

                    End Try
                    ' An empty extension falls back to the ".exe" icon.
                    If extension = "" Then
                        extension = ".exe"
                    Else

                    End If
                    Dim FileIcon As Icon = clsIcon.GetDefaultIcon(extension, clsIcon.IconSize.SmallIcon, "")
                    ' The new icon is appended at index Count, and the item below points to Count
                    ' - 1, which is that same image.
                    imgREmoteImage.Images.Add(imgREmoteImage.Images.Count, FileIcon.ToBitmap)
                    Dim i As New ListViewItem(objects(0).ToString, imgREmoteImage.Images.Count - 1)
                    i.SubItems.Add(objects(1).ToString & "\" & objects(0).ToString)
                    ' Turns the raw byte count from RefreshDataThread into the readable size shown
                    ' in the list.
                    i.SubItems.Add(SetBytes(objects(2).ToString))
                    i.SubItems.Add(objects(3).ToString)
                    i.SubItems.Add(objects(4).ToString)
                    dgvResult.Items.Add(i)

                End If
            End If
        Catch e As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Formats a byte count with binary units and two decimals: 1536 gives "1.50 KB", 5242880 gives
    ''' "5.00 MB", and 500 gives "500 BT".
    ''' </summary>
    Public Function SetBytes(ByVal Bytes) As String
        ' ***** Set the number of bytes 
        On Error GoTo Processerror
        If Bytes >= 1073741824 Then
            Return Format((Bytes / 1024) / 1024 / 1024, "#0.00") & " GB"
        ElseIf Bytes >= 1048576 Then
            Return Format((Bytes / 1024) / 1024, "#0.00") & " MB"
        ElseIf Bytes >= 1024 Then
            Return Format(Bytes / 1024, "#0.00") & " KB"
        ElseIf Bytes < 1024 Then
            Return Fix(Bytes) & " BT"
        End If
        Exit Function

Processerror:

        Return "0 BT"

    End Function
    ''' <summary>
    ''' Copies a directory tree depth-first: it creates the destination if needed, copies this
    ''' level's files and then recurses into each subfolder under the same name.
    ''' </summary>
    Public Sub CopyDirectory(ByVal DirectoryToCopy As DirectoryInfo, _
ByVal DestinationPath As String)

        Dim di As DirectoryInfo
        Dim fi As FileInfo
        If Not Directory.Exists(DestinationPath) Then
            Directory.CreateDirectory(DestinationPath)
        End If

        For Each fi In DirectoryToCopy.GetFiles
            ' Each file is copied through FileCopy, so a file that fails to copy is skipped
            ' without stopping the rest of the tree.
            FileCopy(fi.FullName, DestinationPath & Path.DirectorySeparatorChar & fi.Name)
        Next

        For Each di In DirectoryToCopy.GetDirectories
            CopyDirectory(di, DestinationPath & Path.DirectorySeparatorChar & di.Name)
        Next

    End Sub

    ''' <summary>
    ''' Streams one file to outputPath in chunks of up to 1 MiB, overwriting any existing target; a
    ''' Read result of 0 marks the end of the source.
    ''' </summary>
    Private Sub FileCopy(ByVal inputPath As String, ByVal outputPath As String)

        Try
            Dim SourceF As New FileStream(inputPath, FileMode.Open, FileAccess.Read)
            Dim TargetF As New FileStream(outputPath, FileMode.Create, FileAccess.Write)
            Dim bfsize As Integer = 1048576
            Dim ByteB(0 To bfsize - 1) As Byte

            bfsize = SourceF.Read(ByteB, 0, bfsize)
            Do While bfsize <> 0
                TargetF.Write(ByteB, 0, bfsize)
                bfsize = SourceF.Read(ByteB, 0, bfsize)
            Loop

            SourceF.Close()
            TargetF.Close()
        Catch ex As Exception

        End Try

    End Sub


    Private Sub ShowProgress1()

        lblPG.Visible = True

    End Sub


    Private Sub dgvResult_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgvResult.DragEnter
        ' A drag is accepted, as a move, only when it carries a string array.
        If e.Data.GetDataPresent(GetType(String())) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    Private Sub dgvResult_DragLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvResult.DragLeave
        Cursor = Cursors.Arrow
    End Sub

    Private Sub dgvResult_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgvResult.DragOver
        Cursor = Cursors.Hand
    End Sub

    Private Sub dgvResult_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles dgvResult.GiveFeedback
        ' Custom cursor feedback: the default drag cursors are turned off and the hand cursor is
        ' shown instead.
        e.UseDefaultCursors = False
        Cursor = Cursors.Hand
    End Sub

    ''' <summary>
    ''' Drags the full paths of the selected rows as a String(); a device page takes the drop.
    ''' </summary>
    Private Sub dgvResult_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles dgvResult.ItemDrag
        Dim paths(dgvResult.SelectedItems.Count - 1) As String
        For i As Integer = 0 To dgvResult.SelectedItems.Count - 1
            paths(i) = dgvResult.SelectedItems(i).SubItems(1).Text
        Next
        dgvResult.DoDragDrop(paths, DragDropEffects.Move)
    End Sub

    Private Sub ctlTabPages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctlTabPages.Click

    End Sub

    ''' <summary>
    ''' Removes the selected device from the saved device table, matching name, IP and MAC together,
    ''' and then from the list.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If lstdevice.SelectedItems.Count > 0 Then
            Try
                Dim CMd As New Data.SQLite.SQLiteCommand
                CMd.CommandType = Data.CommandType.Text

                CMd.Connection = cn

                CMd.CommandText = "delete from tbl_SearchedDevice where DeviceName=@DeviceName and IPAddress=@IPAddress and MacAdd=@MacAdd"
                CMd.Parameters.AddWithValue("@DeviceName", lstdevice.SelectedItems(0).SubItems(0).Text)
                CMd.Parameters.AddWithValue("@IPAddress", lstdevice.SelectedItems(0).SubItems(1).Text)
                CMd.Parameters.AddWithValue("@MacAdd", lstdevice.SelectedItems(0).SubItems(2).Text)

                If cn.State = ConnectionState.Closed Then
                    cn.Open()
                End If
                CMd.ExecuteNonQuery()
                ' The list item is removed only after the delete succeeds; on failure it stays and
                ' the error is swallowed.
                lstdevice.Items.RemoveAt(lstdevice.SelectedItems(0).Index)
            Catch ex As Exception

            Finally
                ' The shared connection is closed here whether or not the delete ran.
                If cn.State = ConnectionState.Open Then
                    cn.Close()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the backup settings for the device in the first tab page, then reloads the task list
    ''' and the hot-sync schedule so new or changed entries are picked up.
    ''' </summary>
    Private Sub btnSchdule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchdule.Click
        If ctlTabPages.Count = 0 Then
            MessageBox.Show(resources1.GetString("s0015"), resources1.GetString("s0050"))
            Exit Sub
        End If
        Dim C As myNasControl = ctlTabPages.Item(0).Control
        Dim B As New BackupSettings
        B._IP = C.IP
        B._Host = C.HostName
        B.ShowDialog()
        FillTask()
        FillHotSyncList()
    End Sub

    ''' <summary>
    ''' Checks the schedule once a minute: a row starts when its run date equals today's short date
    ''' string and its run time equals the current time as "H:mm".
    ''' </summary>
    Private Sub tnrHotSync_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tnrHotSync.Tick
        ' The interval runs to the start of the next minute on every tick, so a tick that comes
        ' late never skips a minute.
        tnrHotSync.Interval = 60000 - CInt(DateTime.Now.TimeOfDay.TotalMilliseconds) Mod 60000
        If dshotsync.Tables.Count > 0 Then
            If dshotsync.Tables(0).Rows.Count > 0 Then

                For j As Integer = 0 To dshotsync.Tables(0).Rows.Count - 1
                    Dim dd As New DateTimePicker
                    ' The time text uses the new picker's default value, the current time, with
                    ' unpadded hours and padded minutes; for example 9:05 gives "9:05" and 14:30
                    ' gives "14:30".
                    Dim str_time As String = dd.Value.TimeOfDay.Minutes.ToString
                    If Val(str_time) < 10 Then
                        str_time = dd.Value.TimeOfDay.Hours.ToString & ":0" & dd.Value.TimeOfDay.Minutes.ToString
                    Else
                        str_time = dd.Value.TimeOfDay.Hours.ToString & ":" & dd.Value.TimeOfDay.Minutes.ToString
                    End If
                    dd.Dispose()
                    ' This plain string comparison relies on the stored run date using the same
                    ' short date format that UpdateHotSyncSchedule writes.
                    If DateTime.Now.ToShortDateString = dshotsync.Tables(0).Rows(j).Item(10).ToString Then
                        If dshotsync.Tables(0).Rows(j).Item(11).ToString = str_time Then
                            Dim item As hotSync = CreatehotSyncItem(dshotsync.Tables(0).Rows(j))
                            ' The stored action is replaced with "Scheduled" for runs started by
                            ' the timer.
                            item._action = "Scheduled"
                            ' The progress grid row is source, destination, 0, run date, run time,
                            ' ID and the label "Hot Sync".
                            Dim data() As String = New String(6) {dshotsync.Tables(0).Rows(j).Item(0).ToString, dshotsync.Tables(0).Rows(j).Item(1).ToString, 0, dshotsync.Tables(0).Rows(j).Item(10).ToString, dshotsync.Tables(0).Rows(j).Item(11).ToString, dshotsync.Tables(0).Rows(j).Item(13).ToString, "Hot Sync"}
                            dtgbackupProcess.Rows.Add(data)
                            ' The started item is kept in transferringItemsHOT for the rest of the
                            ' run.
                            transferringItemsHOT.Add(item)

                            item.Startbackup()
                        End If
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Maps a schedule row onto a hotSync item by column position; column 12 is not read, the user
    ''' names and passwords come from columns 14 to 17, and up is wired to UpdateHotSyncStatus.
    ''' </summary>
    Private Function CreatehotSyncItem(ByVal dr As DataRow) As hotSync

        Dim item As New hotSync
        item._id = dr(13).ToString
        item._source = dr(0).ToString
        item._Destination = dr(1).ToString
        item._Direction = dr(2).ToString
        item._action = dr(3).ToString
        item._FrequncyType = dr(4).ToString
        item._Daily = dr(5).ToString
        item._WeekDays = dr(6).ToString
        item._Monthly = dr(7).ToString
        item._AfterDay = dr(8).ToString
        item._SelectedDate = dr(9).ToString
        item._Rundate = dr(10).ToString
        item._RunTime = dr(11).ToString
        item._Suser = dr(14).ToString
        item._SPassword = dr(15).ToString
        item._Duser = dr(16).ToString
        item._DPassword = dr(17).ToString
        item.up = AddressOf UpdateHotSyncStatus
        Return item

    End Function

    ''' <summary>
    ''' Moves an active schedule (status 'Y') to its next run date based on the frequency type in
    ''' column 4, then reloads the hot-sync list.
    ''' </summary>
    Private Sub UpdateHotSyncSchedule(ByVal Slno As Integer)

        Dim C As New Data.SQLite.SQLiteCommand
        C.Connection = cn
        C.CommandType = Data.CommandType.Text

        C.CommandText = "select * from tbl_HotSync where status='Y' and ID=@ID "
        C.Parameters.AddWithValue("@ID", Slno)
        Dim SDA As New Data.SQLite.SQLiteDataAdapter
        SDA.SelectCommand = C
        Dim DS As New Data.DataSet
        SDA.Fill(DS)
        Dim NextDate As String = ""
        If DS.Tables(0).Rows.Count > 0 Then
            Dim freq As String = DS.Tables(0).Rows(0).Item(4).ToString
            If freq = "Daily" Then
                ' Assigning a midnight Date to a String gives only the short date text, which is
                ' the form the timer compares against.
                NextDate = Date.Now.Date.AddDays(1)
            ElseIf freq = "Week" Then
                ' Weekly runs move exactly seven days ahead.
                Dim cnt As Integer = Val(DS.Tables(0).Rows(0).Item(6).ToString)
                NextDate = Date.Now.Date.AddDays(7)
            ElseIf freq = "Month" Then
                NextDate = Date.Now.Date.AddMonths(1)
            ElseIf freq = "SelDay" Then
                ' SelDay uses the day count stored in column 8; for example, 3 sets the run date
                ' three days from today, and a non-numeric value gives 0, which means today.
                Dim cnt As Integer = Val(DS.Tables(0).Rows(0).Item(8).ToString)

                NextDate = Date.Now.Date.AddDays(cnt)
            ElseIf freq = "Selected Date" Then
                NextDate = Date.Now.Date
            Else

                ' For an unknown frequency type, the update below still runs, writing an empty run
                ' date.
                freq = ""
            End If
            Dim CT As New Data.SQLite.SQLiteCommand
            CT.Connection = cn
            CT.CommandType = Data.CommandType.Text
            If freq = "Selected Date" Then

                CT.CommandText = "update tbl_HotSync set rundate=@rundate,status='N' where ID=@ID"
            Else
                CT.CommandText = "update tbl_HotSync set rundate=@rundate where ID=@ID"
            End If
            CT.Parameters.AddWithValue("@rundate", NextDate)
            CT.Parameters.AddWithValue("@ID", Slno)

            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            CT.ExecuteNonQuery()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
            FillHotSyncList()
        End If
    End Sub
End Class
