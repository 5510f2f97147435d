Imports System.Data.SQLite
Imports System.Threading
Imports System.IO
Imports System.Text
Imports System.Security.AccessControl
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Partial Public Class frmNewmain
    Inherits System.Windows.Forms.Form

#Region "Global Declearation"
#End Region

#Region "Hot Sync Code"
    ''' <summary>
    ''' Update the Status of the hot Sync
    ''' </summary>
    ''' <param name="item"></param>
    ''' <param name="status"></param>
    ''' <remarks></remarks>
    Private Sub UpdateHotSyncStatus(ByVal item As hotSync, ByVal status As SyncStatus)
        ' Any exception in this handler is swallowed. If a grid or database step fails, the rest
        ' of that status update is lost with no notice.
        Try
            ' Transfer threads call this method. Off the UI thread it sends itself back through
            ' Invoke, so every change to controls and lists happens on the UI thread.
            If InvokeRequired = False Then
                ' TRANSFERRING goes to the ID overload of UpdateDatagrid, which leaves hot sync
                ' rows unchanged for that status. Hot sync rows never show progress.
                If status = SyncStatus.TRANSFERRING Then
                    'Update status in datagridview
                    UpdateDatagrid(item._id, "TRANSFERRING", "Hot Sync")

                ElseIf status = SyncStatus.COMPLETE Then
                    'Transfer Completed
                    If item._action = "Manual" Then
                        'update the tbl_hotsync table 
                        DeleteFromHotSyncList(item._id)
                        'If form is hidden from view it is shown
                        'and a msgbox popup is shown
                        If Me.Visible = False Or Me.WindowState = FormWindowState.Minimized Then
                            ' The window is brought back from the tray or taskbar before the
                            ' pop-up, so the user sees the result even while the app is hidden.
                            Me.Visible = True
                            Me.WindowState = FormWindowState.Maximized
                        End If
                        ' myMessagebox is shown with Show, not ShowDialog, so this handler returns
                        ' without waiting for the user to close it.
                        Dim sf As New myMessagebox(resources1.GetString("s0027"), resources1.GetString("s0050"))
                        sf.Show()
                    End If
                    ' Scheduled runs take this order: remove the grid row, write the next run
                    ' date, drop the job from transferringItemsHOT, then reload every remote view.
                    If item._action = "Scheduled" Then
                        'Update datagrid view with completed status
                        UpdateDatagrid(item._id, "COMPLETE", "Hot Sync")
                        'update the new run date in the list
                        UpdateHotSyncSchedule(item._id)
                        'remove from the active list
                        transferringItemsHOT.Remove(item)
                        'refresh the remote data from source
                        RefreshRemote()
                        ' An empty Tag means the list view has nothing loaded. Otherwise the same
                        ' Tag is passed to Refreshdata to reload what is shown.
                        If dgvResult.Tag = "" Then
                        Else
                            Refreshdata(dgvResult.Tag)
                        End If
                        'If form is hidden from view it is shown
                        'and a msgbox popup is shown that the Sync Completed
                        If Me.Visible = False Or Me.WindowState = FormWindowState.Minimized Then
                            Me.Visible = True
                            Me.WindowState = FormWindowState.Maximized
                        End If
                        Dim sf1 As New myMessagebox(resources1.GetString("s0027"), resources1.GetString("s0050"))
                        sf1.Show()
                    End If
                ElseIf status = SyncStatus.ERROR Then
                    'update the datagridview with Error Info
                    UpdateDatagrid(item._id, "ERROR", "Hot Sync")
                    'remove from the active list
                    transferringItemsHOT.Remove(item)
                    'refresh the remote data from source
                    RefreshRemote()
                    ' Same reload rule as on completion. An empty Tag skips Refreshdata.
                    If dgvResult.Tag = "" Then
                    Else
                        Refreshdata(dgvResult.Tag)
                    End If
                    'If form is hidden from view it is shown
                    'and a msgbox popup is shown that an ERROR occured
                    If Me.Visible = False Or Me.WindowState = FormWindowState.Minimized Then
                        Me.Visible = True
                        Me.WindowState = FormWindowState.Maximized

                    End If

                    ' The error pop-up uses resource key s0028, while both success paths use
                    ' s0027. The title key s0050 is shared.
                    Dim sf2 As New myMessagebox(resources1.GetString("s0028"), resources1.GetString("s0050"))
                    sf2.Show()
                End If

            Else
                ' Invoke is synchronous. The calling worker thread waits until the UI thread has
                ' finished this method.
                Dim d As New UpdateStatus(AddressOf Me.UpdateHotSyncStatus)
                Me.Invoke(d, New Object() {item, status})
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fill the datagridview
    ''' </summary>
    ''' <remarks>Advanced backup and Hot sync Fill</remarks>
    Private Sub FillDataGrid()
        ' Rebuilds the grid from the two datasets, so FillTask and FillHotSyncList must have
        ' filled them first. Progress shown in existing rows is lost.
        dtgbackupProcess.Rows.Clear()
        If dsTask.Tables.Count > 0 Then
            For i As Integer = 0 To dsTask.Tables(0).Rows.Count - 1
                ' Grid cells are 0 source, 1 destination, 2 progress percent (starting at 0), 3
                ' run date, 4 run time, 5 ID and 6 job type. Both UpdateDatagrid overloads find
                ' rows by cells 0, 1, 5 and 6, so this layout must stay in step with them.
                Dim row1 As String() = {dsTask.Tables(0).Rows(i)(0).ToString(), dsTask.Tables(0).Rows(i)(1).ToString(), 0, dsTask.Tables(0).Rows(i)(8).ToString(), dsTask.Tables(0).Rows(i)(9).ToString(), dsTask.Tables(0).Rows(i)(11).ToString(), "Advance Backup"}
                dtgbackupProcess.Rows.Add(row1)
            Next
        End If
        If dshotsync.Tables.Count > 0 Then
            For i As Integer = 0 To dshotsync.Tables(0).Rows.Count - 1
                ' In tbl_hotsync the date, time and ID sit in columns 10, 11 and 13, not in
                ' columns 8, 9 and 11 as in tbl_Backup.
                Dim row1 As String() = {dshotsync.Tables(0).Rows(i)(0).ToString(), dshotsync.Tables(0).Rows(i)(1).ToString(), 0, dshotsync.Tables(0).Rows(i)(10).ToString(), dshotsync.Tables(0).Rows(i)(11).ToString(), dshotsync.Tables(0).Rows(i)(13).ToString(), "Hot Sync"}
                dtgbackupProcess.Rows.Add(row1)
            Next
        End If
    End Sub


    ''' <summary>
    ''' Removes the Hot sync from the list
    ''' </summary>
    ''' <param name="id">ID of the Hot sync transfer</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DeleteFromHotSyncList(ByVal id As Integer) As Boolean
        ' Soft delete. Setting status to 'N' takes the row out of FillHotSyncList's status='Y'
        ' query. Any failure returns False and leaves the dataset unchanged.
        Try
            ' A Broken connection cannot be reused, so it is closed and opened again.
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            ElseIf cn.State = ConnectionState.Broken Then
                cn.Close()
                cn.Open()
            End If
            Dim cmd As New SQLiteCommand("update tbl_hotsync set status='N' where id=" & id & "", cn)
            cmd.ExecuteNonQuery()
            ' The connection is closed before FillHotSyncList runs. The data adapter then opens
            ' and closes it by itself during Fill.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
            FillHotSyncList()
            Return True
        Catch ex As Exception
            Return False
        Finally
            ' Runs on both paths, so the connection is closed even if the update or the reload
            ' threw while it was open.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Function
#End Region
#Region "Control Advanced backup"
    ''' <summary>
    ''' Timer tick to update backup
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tmrAdvancebackup_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAdvancebackup.Tick
        ' The interval runs to the start of the next minute on every tick. Run times are matched
        ' to the minute, so a tick that came late by a few milliseconds each minute would in time
        ' pass a whole scheduled minute without a check.
        tmrAdvancebackup.Interval = 60000 - CInt(DateTime.Now.TimeOfDay.TotalMilliseconds) Mod 60000
        If dsTask.Tables.Count > 0 Then
            'update all tasks
            If dsTask.Tables(0).Rows.Count > 0 Then
                For i As Integer = 0 To dsTask.Tables(0).Rows.Count - 1
                    'check if task is scheduled for this time
                    Dim str As String
                    ' The picker is only used to read the current time, because its Value starts
                    ' as the present moment. One is built and disposed for each row.
                    Dim dtp As New DateTimePicker
                    str = dtp.Value.TimeOfDay.Minutes.ToString()
                    ' Minutes are padded to two digits, but hours are not. For example, 9:05 gives
                    ' "9:05" and 14:30 gives "14:30". Column 9 must be stored in exactly this form
                    ' to match.
                    If Val(str) < 10 Then
                        str = dtp.Value.TimeOfDay.Hours.ToString() & ":0" & dtp.Value.TimeOfDay.Minutes.ToString()
                    Else
                        str = dtp.Value.TimeOfDay.Hours.ToString() & ":" & dtp.Value.TimeOfDay.Minutes.ToString()
                    End If
                    dtp.Dispose()


                    'Schedule matches with current time
                    If Date.Now.ToShortDateString = dsTask.Tables(0).Rows(i)(8).ToString Then
                        If dsTask.Tables(0).Rows(i)(9).ToString = str Then
                            'schedule matches the transfer current
                            'create new backupitem and starts the task
                            Dim item = CreateBackupItem(dsTask.Tables(0).Rows(i))
                            item.RunStatus = "Scheduled"
                            'add to the datagridview
                            Dim row1 As String() = {dsTask.Tables(0).Rows(i)(0).ToString(), dsTask.Tables(0).Rows(i)(1).ToString(), 0, dsTask.Tables(0).Rows(i)(8).ToString(), dsTask.Tables(0).Rows(i)(9).ToString(), dsTask.Tables(0).Rows(i)(11).ToString(), "Advance Backup"}
                            ' The grid row and the active-list entry are added before the backup
                            ' starts, so the first progress callback already finds its row.
                            dtgbackupProcess.Rows.Add(row1)
                            transferringItemsADB.Add(item)
                            item.Startbackup()
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a BackupItem from a tbl_Backup row by position. 0 and 1 are the paths, 2 is the
    ''' frequency type, 3 to 7 are the schedule settings, 8 and 9 are the run date and time, 11 is
    ''' the ID, and 12 to 15 are the source and destination user and password.
    ''' </summary>
    Private Function CreateBackupItem(ByVal dr As DataRow) As BackupItem
        'initialize a new backupitem from the data row
        Dim item = New BackupItem()
        item.slno = dr(11).ToString()
        item.SourcePath = dr(0).ToString()
        item.DestinationPath = dr(1).ToString()
        item.FrequncyType = dr(2).ToString()
        item.Daily = dr(3).ToString()
        item.WeekDays = dr(4).ToString()
        item.Monthly = dr(5).ToString()
        item.AfterDay = dr(6).ToString()
        item.SelectedDate = dr(7).ToString()
        item.Rundate = dr(8).ToString()
        item.RunTime = dr(9).ToString()
        item.Suser = dr(12).ToString()
        item.SPassword = dr(13).ToString()
        item.Duser = dr(14).ToString()
        item.DPassword = dr(15).ToString()
        ' Every status report from the item comes back through this delegate to UpdateProgress.
        item.delegateUpdateStatus = New updateStatusAdvance(AddressOf UpdateProgress)
        Return item
    End Function
    ''' <summary>
    ''' update datagrid for the current transfer with the custom status
    ''' </summary>
    ''' <param name="item">Current Transfer</param>
    ''' <param name="status">status transferring,completed,error</param>
    ''' <remarks></remarks>
    Private Sub UpdateDatagrid(ByVal item As BackupItem, ByVal status As String, ByVal type As String)
        ' Runs two passes. The first needs source, destination, ID and type to match. The second
        ' runs only if nothing matched, and drops the ID. Exceptions are swallowed.
        Try
            Dim bl = False
            Dim i As Integer = 0
            For i = 0 To dtgbackupProcess.RowCount - 1

                If dtgbackupProcess.Rows(i).Cells(0).Value = item.SourcePath And dtgbackupProcess.Rows(i).Cells(1).Value = item.DestinationPath And dtgbackupProcess.Rows(i).Cells(5).Value.ToString() = item.slno And dtgbackupProcess.Rows(i).Cells(6).Value = type Then
                    bl = True
                    If status = "TRANSFERRING" Then
                        ' Progress percent is transferred size times 100 divided by total size.
                        ' For example, 250 of 1000 gives 25. Every matching row is updated,
                        ' because this branch does not leave the loop.
                        dtgbackupProcess.Rows(i).Cells(2).Value = (item.transferedsize * 100) / item.size
                    Else
                        ' Exit For is required after RemoveAt. The loop's upper bound was fixed at
                        ' the start, and removing a row shifts the later indexes. Only the first
                        ' matching row is removed.
                        dtgbackupProcess.Rows.RemoveAt(i)
                        Exit For
                    End If
                End If

            Next
            ' Second pass for rows whose ID cell does not match the item. On completion or error,
            ' the first row with the same paths and type is still removed.
            If bl = False Then
                For i = 0 To dtgbackupProcess.RowCount - 1
                    If dtgbackupProcess.Rows(i).Cells(0).Value = item.SourcePath And dtgbackupProcess.Rows(i).Cells(1).Value = item.DestinationPath And dtgbackupProcess.Rows(i).Cells(6).Value = type Then
                        bl = True
                        If status = "TRANSFERRING" Then
                            If dtgbackupProcess.Rows(i).Cells(2).Value > 95 Then

                            Else

                            End If
                        Else
                            dtgbackupProcess.Rows.RemoveAt(i)
                            Exit For
                        End If
                    End If
                Next
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' UPDATE Datagrid for HOT Sync only 
    ''' a simple remove and update datagrid option not available 
    ''' </summary>
    ''' <param name="slno">Tranfer ID</param>
    ''' <param name="status">TRANSFERRING /COMPLETE/Nill</param>
    ''' <remarks></remarks>
    Private Sub UpdateDatagrid(ByVal slno As Integer, ByVal status As String, ByVal type As String)
        ' Hot sync rows are found by ID in cell 5 and by type. Cell 5 holds text, so the test
        ' relies on VB's loose comparison of that text with the number. Any status other than
        ' TRANSFERRING removes the first match.
        Try
            Dim bl = False
            Dim i As Integer = 0
            For i = 0 To dtgbackupProcess.RowCount - 1
                If dtgbackupProcess.Rows(i).Cells(5).Value = slno And dtgbackupProcess.Rows(i).Cells(6).Value = type Then
                    If status = "TRANSFERRING" Then
                        'do nothing
                    Else
                        dtgbackupProcess.Rows.RemoveAt(i)
                        Exit For
                    End If
                    bl = True
                End If
            Next
        Catch

        End Try
    End Sub


    ''' <summary>
    ''' status update and closing of the backup item
    ''' </summary>
    ''' <param name="Item">BackupItem</param>
    ''' <param name="status">Transferring Complete ERROR</param>
    ''' <param name="msg"> MSG for error if error </param>
    ''' <remarks></remarks>
    Public Sub UpdateProgress(ByVal Item As BackupItem, ByVal status As BackupStatus, ByVal msg As String)
        'invoke required if different thread
        If InvokeRequired = False Then
            ' Branches first on status and then on RunStatus. "Manual" jobs are tracked only by
            ' grid and list. Every other run also moves its schedule forward through
            ' UpdateSchedule.
            If status = BackupStatus.TRANSFERRING Then
                'update data in datagridview
                UpdateDatagrid(Item, "TRANSFERRING", "Advance Backup")

            ElseIf status = BackupStatus.COMPLETE Then
                'transfer completed
                If Item.RunStatus = "Manual" Then
                    'remove from datagridview
                    UpdateDatagrid(Item, "COMPLETE", "Advance Backup")
                    'remove from active backup items list
                    transferringItemsADB.Remove(Item)
                    'delete from source if cut
                    If Item.cutstatus = True Then
                        ' For a cut, the source is deleted only after a COMPLETE report.
                        ' File.Exists is checked first, so a folder path falls through to a
                        ' recursive Directory.Delete. Exceptions here are not caught and reach the
                        ' caller of Invoke.
                        If System.IO.File.Exists(Item.SourcePath) Then
                            System.IO.File.Delete(Item.SourcePath)
                        ElseIf System.IO.Directory.Exists(Item.SourcePath) Then
                            System.IO.Directory.Delete(Item.SourcePath, True)
                        End If
                    End If
                    'refresh all tabs remote data
                    RefreshRemote()
                    'refresh data in currently viewed tab if Source is from Nas
                    If dgvResult.Tag = "" Then
                    Else
                        Refreshdata(dgvResult.Tag)
                    End If
                    'If form is hidden from view it is shown
                    'and a msgbox popup is shown
                    If Me.Visible = False Or Me.WindowState = FormWindowState.Minimized Then
                        Me.Visible = True
                        Me.WindowState = FormWindowState.Maximized
                    End If
                    ' A completion pop-up is shown for every manual run, whether or not the window
                    ' was hidden.
                    Dim sf1 As New myMessagebox(resources1.GetString("s0022"), resources1.GetString("s0050"))
                    sf1.Show()

                Else
                    'Advanced Backup based on schedule
                    ' update the new time and date in schedule
                    'update datagridview
                    ' remove from active backup list
                    ' if cut delete the source
                    'refresh all remote data
                    'if current list data is from source then refresh
                    'show the form and msgbox
                    UpdateSchedule(Item.slno)
                    ' The run date was moved forward just above, before the grid row is removed.
                    ' UpdateSchedule also reloads dsTask through FillTask, so the next timer tick
                    ' no longer sees today's date for this job.
                    UpdateDatagrid(Item, "COMPLETE", "Advance Backup")
                    transferringItemsADB.Remove(Item)
                    If Item.cutstatus = True Then
                        If System.IO.File.Exists(Item.SourcePath) Then
                            System.IO.File.Delete(Item.SourcePath)
                        ElseIf System.IO.Directory.Exists(Item.SourcePath) Then
                            System.IO.Directory.Delete(Item.SourcePath, True)
                        End If
                    End If
                    RefreshRemote()
                    If dgvResult.Tag = "" Then
                    Else
                        Refreshdata(dgvResult.Tag)
                    End If
                    'If form is hidden from view it is shown
                    'and a msgbox popup is shown that the Advanced backup is Successfully completed
                    If Me.Visible = False Or Me.WindowState = FormWindowState.Minimized Then
                        Me.Visible = True
                        Me.WindowState = FormWindowState.Maximized
                    End If
                    Dim sf1 As New myMessagebox(resources1.GetString("s0022"), resources1.GetString("s0050"))
                    sf1.Show()
                End If
            ElseIf status = BackupStatus.BakupERROR Then
                ' error during transfer
                If Item.RunStatus = "Manual" Then

                    'remove from active backup list
                    'update datagrid
                    ' notify icon baloon, then show the form and error msgbox
                    transferringItemsADB.Remove(Item)

                    ' A failed manual run keeps its source even when it was a cut, because only
                    ' the COMPLETE branches delete it.
                    UpdateDatagrid(Item, "BakupERROR", "Advance Backup")
                    ' The error text is added after the resource string. The 60 passed to
                    ' ShowBalloonTip is a timeout in milliseconds.
                    NotifyIcon1.BalloonTipText = resources1.GetString("s0023") & msg
                    NotifyIcon1.BalloonTipIcon = ToolTipIcon.Error
                    NotifyIcon1.ShowBalloonTip(60)

                    If Me.Visible = False Or Me.WindowState = FormWindowState.Minimized Then
                        Me.Visible = True
                        Me.WindowState = FormWindowState.Maximized
                    End If
                    Dim sf3 As New myMessagebox(resources1.GetString("s0023") & msg, resources1.GetString("s0050"))
                    sf3.Show()
                Else

                    'Advanced error Schedule
                    'update datagrid
                    'update the new time and date in schedule
                    'remove from active backup list
                    'refresh all remote data
                    'notify icon baloon, then msgbox if form is visible else keep the error
                    UpdateDatagrid(Item, "BakupERROR", "Advance Backup")
                    ' A failed scheduled run still has its run date moved forward. It is not
                    ' retried at once and waits for the next computed date.
                    UpdateSchedule(Item.slno)
                    transferringItemsADB.Remove(Item)
                    RefreshRemote()
                    If dgvResult.Tag = "" Then
                    Else
                        Refreshdata(dgvResult.Tag)
                    End If

                    NotifyIcon1.BalloonTipText = resources1.GetString("s0024") & msg
                    NotifyIcon1.BalloonTipIcon = ToolTipIcon.Error
                    NotifyIcon1.ShowBalloonTip(60)

                    If Me.Visible = False Or Me.WindowState = FormWindowState.Minimized Then
                        Me.Visible = True
                        Me.WindowState = FormWindowState.Maximized
                    End If
                    If Me.Visible = False Then
                        Errmsg = Errmsg & vbCrLf & resources1.GetString("s0024") & msg
                    End If
                    If Me.Visible = True Then
                        Dim sf3 As New myMessagebox(resources1.GetString("s0024") & msg, resources1.GetString("s0050"))
                        sf3.Show()
                    End If
                End If
                ' Runs for both kinds of error. For scheduled errors this is a second reload after
                ' the one above.
                RefreshRemote()
                If dgvResult.Tag <> "" Then
                    Refreshdata(dgvResult.Tag)
                End If
            End If
        Else
            ' Same marshalling as in UpdateHotSyncStatus. The worker thread waits while the UI
            ' thread handles the report.
            Dim d As New UpdateProgressDelegate(AddressOf Me.UpdateProgress)
            Me.Invoke(d, New Object() {Item, status, msg})
        End If

    End Sub
    ''' <summary>
    ''' Refresh data from source
    ''' </summary>
    ''' <remarks>total tab control collecton of tabs get all controls convert it to nascontrol and refresh data</remarks>
    Private Sub RefreshRemote()
        ' Each tab's control is cast to myNasControl. A tab holding any other control throws, but
        ' the error is swallowed per tab, so the other tabs still reload.
        Dim nas As myNasControl
        For i As Integer = 0 To ctlTabPages.Count - 1
            Try
                nas = CType(ctlTabPages.Item(i).Control, myNasControl)
                nas.Refreshdata()
            Catch ex As Exception

            End Try
        Next

    End Sub
    ''' <summary>
    ''' Update Schedule for Specified ID
    ''' </summary>
    ''' <param name="Slno">schedule ID to update table tbl_backup (id)</param>
    ''' <remarks></remarks>
    Private Sub UpdateSchedule(ByVal Slno As Integer)
        ' Reads the job only while its Status is still 'Y'. It works out the next run date from
        ' today, not from the previous run date, then saves it and reloads dsTask. A missing or
        ' inactive ID does nothing.
        Dim cmBD As New SQLiteCommand
        cmBD.Connection = cn
        cmBD.CommandType = CommandType.Text
        cmBD.CommandText = "Select * From tbl_Backup where Status='Y' and ID=" & Slno & ""
        Dim da As New SQLiteDataAdapter()
        da.SelectCommand = cmBD
        Dim dse As New DataSet
        ' The adapter opens and closes the shared connection by itself if it is closed.
        da.Fill(dse)

        Dim freq As String
        Dim NextDate As String = ""
        If dse.Tables(0).Rows.Count > 0 Then
            freq = dse.Tables(0).Rows(0)(2).ToString
            If freq = "Daily" Then
                ' Assigning a Date to a String uses the current culture. With a midnight time it
                ' keeps only the date, which matches the timer's ToShortDateString test. For
                ' example, a run on 10 March stores 11 March.
                NextDate = Date.Now.Date.AddDays(1)
            ElseIf freq = "Week" Then
                Dim val1 As Integer = Val(dse.Tables(0).Rows(0)(4).ToString)
                ' Week always adds seven days from today.
                NextDate = Date.Now.Date.AddDays(7)
            ElseIf freq = "Month" Then
                ' AddMonths clamps to the month's last day. For example, 31 January becomes the
                ' end of February.
                NextDate = Date.Now.Date.AddMonths(1)
            ElseIf freq = "SelDay" Then
                ' Column 6 holds the day gap. Val returns 0 for text that is not numeric, which
                ' leaves the date at today.
                Dim val1 As Integer = Val(dse.Tables(0).Rows(0)(6).ToString)
                NextDate = Date.Now.Date.AddDays(val1)
            ElseIf freq = "Selected Date" Then
                NextDate = Date.Now.Date
            Else
                ' An unknown frequency leaves NextDate empty. The stored run date then becomes
                ' empty and never equals a date in the timer.
                freq = ""
            End If
            Dim cmdate As New SQLiteCommand
            cmdate.Connection = cn
            cmdate.CommandType = CommandType.Text
            ' "Selected Date" is a one-off run. Status 'N' removes it from FillTask's Status='Y'
            ' query, so it never runs again.
            If freq = "Selected Date" Then
                cmdate.CommandText = "update tbl_Backup set rundate='" & NextDate & "',status='N' where ID=" & Slno & ""
            Else
                cmdate.CommandText = "update tbl_Backup set rundate='" & NextDate & "' where ID=" & Slno & ""
            End If
            ' The connection is opened here only when it is closed. It is closed again before
            ' FillTask refills through the adapter.
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            cmdate.ExecuteNonQuery()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
            'update datagrid view

            FillTask()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Clear empties the rows but keeps the table. A new adapter is built on each call. Errors are
    ''' shown in a message box and are not passed on.
    ''' </summary>
    Public Sub FillHotSyncList()
        Try
            dshotsync.Clear()
            Dim str As String
            str = "select * from  tbl_hotsync where status='Y'"
            da = New SQLiteDataAdapter(str, cn)
            da.Fill(dshotsync)
        Catch ex As Exception
            MessageBox.Show(ex.Message, resources1.GetString("s0050"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Public Sub FillTask()
        Dim str As String
        Dim dtp As New DateTimePicker
        str = dtp.Value.TimeOfDay.Minutes.ToString()
        If Val(str) < 10 Then
            str = dtp.Value.TimeOfDay.Hours.ToString() & ":0" & dtp.Value.TimeOfDay.Minutes.ToString()
        Else
            str = dtp.Value.TimeOfDay.Hours.ToString() & ":" & dtp.Value.TimeOfDay.Minutes.ToString()
        End If
        Dim cmdate As New SQLiteCommand
        cmdate.Connection = cn
        cmdate.CommandType = CommandType.Text
        ' Only active jobs (Status 'Y') are loaded, so finished one-off jobs are left out.
        cmdate.CommandText = "Select * From tbl_Backup where Status='Y' "
        daTask.SelectCommand = cmdate
        ' Removing the tables, not just their rows, lets Fill build Tables(0) again with the
        ' current SELECT * column order. The positional indexes used elsewhere depend on that
        ' order.
        dsTask.Tables.Clear()
        daTask.Fill(dsTask)
    End Sub

    ''' <summary>
    ''' Double-clicking the tray icon restores the window and shows any saved errors once. Emptying
    ''' Errmsg afterwards stops them from being shown twice.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Me.Opacity = 100
        Me.Visible = True
        Me.WindowState = FormWindowState.Maximized
        If Errmsg <> "" Then
            MessageBox.Show(Errmsg, resources1.GetString("s0050"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Errmsg = ""
        End If
    End Sub

    Private Sub RenameToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem.Click

        ' FocusedItem is the item edited, which may differ from the selection. Oldname keeps its
        ' text from before editing begins.
        If dgvResult.SelectedItems.Count > 0 Then
            dgvResult.LabelEdit = True
            Oldname = dgvResult.FocusedItem.Text
            dgvResult.FocusedItem.BeginEdit()
        End If
    End Sub

    Private Sub ContextMenuStrip2_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip2.Opening
        ' An empty Tag means the list view has nothing loaded, so every file action is disabled.
        ' Visible flags are left as they were last set.
        If dgvResult.Tag = "" Then
            ToolStripMenuItem1.Enabled = False
            RenameToolStripMenuItem.Enabled = False
            CutToolStripMenuItem.Enabled = False
            CopyToolStripMenuItem.Enabled = False
            PasteToolStripMenuItem.Enabled = False
            RefreshToolStripMenuItem.Enabled = False
            NewFolderToolStripMenuItem.Enabled = False
        Else
            ToolStripMenuItem1.Enabled = True
            RenameToolStripMenuItem.Enabled = True
            CutToolStripMenuItem.Enabled = True
            CopyToolStripMenuItem.Enabled = True
            PasteToolStripMenuItem.Enabled = True
            RefreshToolStripMenuItem.Enabled = True
            NewFolderToolStripMenuItem.Enabled = True
            ' With an item selected, item actions are shown. Paste is shown only when the first
            ' selected item's fourth column reads "Folder". Refresh and New Folder are hidden.
            If dgvResult.SelectedItems.Count > 0 Then
                If dgvResult.SelectedItems.Item(0).SubItems(3).Text = "Folder" Then
                    PasteToolStripMenuItem.Visible = True
                Else
                    PasteToolStripMenuItem.Visible = False
                End If
                ToolStripMenuItem1.Visible = True
                RenameToolStripMenuItem.Visible = True
                CutToolStripMenuItem.Visible = True
                CopyToolStripMenuItem.Visible = True

                RefreshToolStripMenuItem.Visible = False
                If ctlTabPages.Count >= 1 Then
                End If
                NewFolderToolStripMenuItem.Visible = False
            Else
                ' With nothing selected, only the folder-level actions are shown: paste, refresh
                ' and new folder.
                ToolStripMenuItem1.Visible = False
                RenameToolStripMenuItem.Visible = False
                CutToolStripMenuItem.Visible = False
                CopyToolStripMenuItem.Visible = False
                PasteToolStripMenuItem.Visible = True
                RefreshToolStripMenuItem.Visible = True
                NewFolderToolStripMenuItem.Visible = True

            End If
        End If
    End Sub


#Region "Component Designer Items"
#End Region
End Class
