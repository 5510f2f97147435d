''' <summary>
''' Transfers: copy, cut and paste with their progress rows, stopping a transfer, a backup and a
''' hot sync started by their timers, and the next run date each schedule stores.
''' </summary>
Public Class TransferTests

    ''' <summary>
    ''' Deletes each folder recursively and skips any that doesn't exist, so cleanup works when a
    ''' test failed before creating it.
    ''' </summary>
    Private Shared Sub Remove(ParamArray folders() As String)
        For Each folder As String In folders
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Next
    End Sub

    ''' <summary>Lists folder in dgvResult and selects the entries named.</summary>
    Private Shared Sub List(ByVal h As Harness, ByVal folder As String, ParamArray names() As String)
        ' Refreshdata fills dgvResult in the background.
        h.Form.Refreshdata(folder)
        ' The wait ends once the Tag names this folder and BackgroundWorker1 is idle, so the items
        ' read below belong to this folder.
        Assert.True(Harness.WaitFor(Function() h.Form.dgvResult.Tag = folder AndAlso Not h.Form.BackgroundWorker1.IsBusy))
        For Each item As ListViewItem In h.Form.dgvResult.Items
            ' Every item is set, so entries not named are deselected; with no names, nothing stays
            ' selected.
            item.Selected = names.Contains(item.Text)
        Next
    End Sub

    ''' <summary>Puts the named entries of source on the clipboard through menu, then pastes them into target.</summary>
    Private Shared Sub Paste(ByVal h As Harness, ByVal menu As ToolStripMenuItem, ByVal source As String, ByVal target As String, ParamArray names() As String)
        List(h, source, names)
        ' menu is Copy or Cut, clicked while the source is listed and its entries selected.
        menu.PerformClick()
        ' The target is listed with nothing selected, so Paste goes into the folder itself.
        List(h, target)
        h.Form.PasteToolStripMenuItem.PerformClick()
        ' One progress row is expected per pasted entry, and a folder counts as one row.
        Assert.Equal(names.Length, h.Form.dtgbackupProcess.Rows.Count)
    End Sub

    ''' <summary>Keeps a test that matches the current minute away from the minute's end.</summary>
    Private Shared Sub AwayFromMinuteEnd()
        ' From second 50 on, it waits until just past the next minute; at second 55 it pumps 6
        ' seconds and lands on second 1.
        If Date.Now.Second >= 50 Then Harness.Pump(61 - Date.Now.Second)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub PasteCopiesOrMovesWithProgress(ByVal cut As Boolean)
        ' A fresh folder under the temp path, removed in Finally whatever happens.
        Dim root As String = Harness.NewFolder(Path.GetTempPath())
        Try
            Dim src As String = Directory.CreateDirectory(Path.Combine(root, "src")).FullName
            Dim dst As String = Directory.CreateDirectory(Path.Combine(root, "dst")).FullName
            ' 8 MiB of zeros, large enough for the copy to report progress more than once.
            File.WriteAllBytes(Path.Combine(src, "big.bin"), New Byte(8 * 1048576 - 1) {})
            Directory.CreateDirectory(Path.Combine(src, "docs"))
            ' A folder holding a file checks that directories are pasted with their contents.
            File.WriteAllText(Path.Combine(src, "docs", "note.txt"), "note")
            Using h As New Harness
                Paste(h, If(cut, h.Form.CutToolStripMenuItem, h.Form.CopyToolStripMenuItem), src, dst, "big.bin", "docs")
                Dim grid As DataGridView = h.Form.dtgbackupProcess
                Dim seen As New List(Of Double)
                ' Records each progress value in column 2 for the big.bin row as the grid changes
                ' during the running transfer.
                AddHandler grid.CellValueChanged, Sub(sender, e) If e.ColumnIndex = 2 AndAlso grid.Rows(e.RowIndex).Cells(0).Value.EndsWith("big.bin") Then seen.Add(grid.Rows(e.RowIndex).Cells(2).Value)
                ' Finished when the grid is empty and both entries have reported, one message
                ' each.
                Assert.True(Harness.WaitFor(Function() grid.Rows.Count = 0 AndAlso h.Messages.Count = 2))
                ' Progress must be reported at least twice, never go down, and end at 100.
                Assert.True(seen.Count > 1 AndAlso seen.SequenceEqual(seen.OrderBy(Function(p) p)) AndAlso seen.Last = 100, "progress did not grow to 100")
                Assert.Equal({h.Form.resources1.GetString("s0022"), h.Form.resources1.GetString("s0022")}, h.Messages)
                Assert.Empty(transferringItemsADB)
                Assert.Equal(8 * 1048576, New FileInfo(Path.Combine(dst, "big.bin")).Length)
                Assert.Equal("note", File.ReadAllText(Path.Combine(dst, "docs", "note.txt")))
                ' Copy keeps the source; Cut removes both the file and the folder.
                Assert.Equal(Not cut, File.Exists(Path.Combine(src, "big.bin")))
                Assert.Equal(Not cut, Directory.Exists(Path.Combine(src, "docs")))
            End Using
        Finally
            Remove(root)
        End Try
    End Sub

    <Fact>
    Public Sub StopEndsATransferWithoutCompletion()
        Dim root As String = Harness.NewFolder(Path.GetTempPath())
        Try
            Dim src As String = Directory.CreateDirectory(Path.Combine(root, "src")).FullName
            Dim dst As String = Directory.CreateDirectory(Path.Combine(root, "dst")).FullName
            Using fs As New FileStream(Path.Combine(src, "big.bin"), FileMode.Create)
                ' SetLength makes a 200 MiB file without writing it, large enough that the copy is
                ' still running when Stop is clicked.
                fs.SetLength(200L * 1048576)
            End Using
            Using h As New Harness
                Paste(h, h.Form.CopyToolStripMenuItem, src, dst, "big.bin")
                Dim grid As DataGridView = h.Form.dtgbackupProcess
                ' Stop must hit a transfer already under way; Val turns an empty cell into 0.
                Assert.True(Harness.WaitFor(Function() Val(grid.Rows(0).Cells(2).Value) > 0))
                grid.Rows(0).Selected = True
                h.Form.StopToolStripMenuItem.PerformClick()
                ' The row is gone right after the click.
                Assert.Equal(0, grid.Rows.Count)
                Assert.Empty(transferringItemsADB)
                ' The partial destination file is deleted, possibly a little later, hence the
                ' wait.
                Assert.True(Harness.WaitFor(Function() Not File.Exists(Path.Combine(dst, "big.bin"))))
                ' One more second gives a late completion message time to arrive; none may come.
                Harness.Pump(1)
                Assert.Empty(h.Messages)
            End Using
        Finally
            Remove(root)
        End Try
    End Sub

    <Fact>
    Public Sub ScheduledBackupRunsOnItsTimer()
        ' The backup is saved for the current minute and matched by minute, so a minute change
        ' mid-test would miss it.
        AwayFromMinuteEnd()
        Dim src As String = Harness.NewFolder(Path.GetTempPath())
        Dim nas As String = Harness.NewShareFolder()
        Try
            File.WriteAllText(Path.Combine(src, "report.txt"), "report")
            Using h As New Harness
                ' Stopped so only the explicit tick call below checks the schedule.
                h.Form.tmrAdvancebackup.Stop()
                h.Form.ctlTabPages.Add(New TabPages.TabPage("SYBERNAS", New myNasControl With {.HostName = "SYBERNAS", .IP = "10.77.0.2"}, "10.77.0.2"))
                h.Form.pnlSearch.Visible = False
                h.Form.pnlSamba.Visible = True
                Dim settings As BackupSettings = Nothing
                ' Unhooks itself first, so later dialogs such as the message box are left to the
                ' harness.
                h.OnDialog = Sub(f)
                                 h.OnDialog = Nothing
                                 settings = f
                                 h.WatchLayout(settings)
                                 settings.txtDestination.Text = Harness.Unc(nas)
                                 ' Clicked outside the dialog watcher's tick, so the watcher can answer the message box.
                                 settings.BeginInvoke(Sub()
                                                          ' The first save has no source and must fail with
                                                          ' the source prompt; the second, with src filled in,
                                                          ' saves the row read below.
                                                          settings.btnSave.PerformClick()
                                                          settings.txtSource.Text = src
                                                          settings.btnSave.PerformClick()
                                                      End Sub)
                             End Sub
                h.Form.btnSchdule.PerformClick()
                Assert.Equal({"Please enter the source folder."}, h.Messages)
                ' Mono's DateTimePicker keeps the closed dialog reachable, so its finalizer does not run
                ' here: the message box it would let go of must be gone already.
                Assert.Empty(settings.OwnedForms)
                Assert.Equal(0, h.CollectGarbage())
                h.Messages.Clear()
                Dim saved As DataRow = Harness.Sql("select rundate, runtime, FrequncyType from tbl_Backup").Rows(0)
                ' A new Daily schedule starts today at the current minute, stored as short-date
                ' and H:mm text.
                Assert.Equal({Date.Now.ToShortDateString, Date.Now.ToString("H:mm"), "Daily"}, saved.ItemArray)
                h.CallPrivate("tmrAdvancebackup_Tick", h.Form.tmrAdvancebackup, EventArgs.Empty)
                ' The next tick comes at the start of the next minute, so a late tick never skips one.
                Assert.Equal(0, Date.Now.AddMilliseconds(h.Form.tmrAdvancebackup.Interval).Second)
                Dim grid As DataGridView = h.Form.dtgbackupProcess
                Assert.Equal(1, grid.Rows.Count)
                ' The copy runs in the background; it is finished once the row is gone and a
                ' message has arrived.
                Assert.True(Harness.WaitFor(Function() grid.Rows.Count = 0 AndAlso h.Messages.Count > 0))
                Assert.Equal({h.Form.resources1.GetString("s0022")}, h.Messages)
                ' The source folder is copied into the destination under its own name.
                Assert.Equal("report", File.ReadAllText(Path.Combine(nas, Path.GetFileName(src), "report.txt")))
                ' After its run, a Daily backup moves to tomorrow.
                Assert.Equal(Date.Now.Date.AddDays(1).ToShortDateString, Harness.Sql("select rundate from tbl_Backup").Rows(0)(0))
            End Using
        Finally
            Remove(src, nas)
        End Try
    End Sub

    <Fact>
    Public Sub ScheduledHotSyncRunsOnItsTimer()
        AwayFromMinuteEnd()
        Dim nas As String = Harness.NewShareFolder()
        ' A unique, not yet created folder under the public share, so the sync has to create it.
        Dim dst As String = Path.Combine(Harness.Shares, "public", "sync-" & Guid.NewGuid.ToString("N"))
        Try
            File.WriteAllText(Path.Combine(nas, "list.txt"), "list")
            ' Seeds an active Daily hot sync due now, with UNC paths and the date and time in the
            ' text formats the backup test reads back.
            Dim setup As String = String.Format("insert into tbl_hotsync(SourcePath,DestinationPath,Direction,Action,FrequncyType,rundate,runtime,status) values('{0}','{1}','Source to Destination','Scheduled','Daily','{2}','{3}','Y')",
                                                Harness.Unc(nas), Harness.Unc(dst), Date.Now.ToShortDateString, Date.Now.ToString("H:mm"))
            Using h As New Harness(setup:=setup)
                h.Form.tnrHotSync.Stop()
                h.CallPrivate("tnrHotSync_Tick", h.Form.tnrHotSync, EventArgs.Empty)
                Assert.Equal(0, Date.Now.AddMilliseconds(h.Form.tnrHotSync.Interval).Second)
                Dim grid As DataGridView = h.Form.dtgbackupProcess
                ' Column 6 holds the row's kind, which tells hot syncs from backups in the shared
                ' grid.
                Assert.Equal("Hot Sync", grid.Rows(0).Cells(6).Value)
                Assert.True(Harness.WaitFor(Function() grid.Rows.Count = 0 AndAlso h.Messages.Count > 0))
                Assert.Equal({h.Form.resources1.GetString("s0027")}, h.Messages)
                Assert.Equal("list", File.ReadAllText(Path.Combine(dst, "list.txt")))
                ' After its run, a Daily hot sync moves to tomorrow.
                Assert.Equal(Date.Now.Date.AddDays(1).ToShortDateString, Harness.Sql("select rundate from tbl_hotsync").Rows(0)(0))
            End Using
        Finally
            Remove(nas, dst)
        End Try
    End Sub

    ''' <summary>Frequency, AfterDay, then the next run date as days and months from today, and the status left.</summary>
    Public Shared ReadOnly Property NextDates As New TheoryData(Of String, String, Integer, Integer, String) From {
        {"Daily", "", 1, 0, "Y"}, {"Week", "", 7, 0, "Y"}, {"Month", "", 0, 1, "Y"}, {"SelDay", "3", 3, 0, "Y"}, {"Selected Date", "", 0, 0, "N"}}

    ''' <summary>
    ''' Seeds one row with a past run date, calls the update method with 1, and checks that the new
    ''' date counts from today: SelDay with AfterDay 3 gives today plus 3 days, Month gives today
    ''' plus a month, and Selected Date keeps today with status N.
    ''' </summary>
    Private Shared Sub CheckNextDate(ByVal table As String, ByVal method As String, ByVal frequency As String, ByVal afterDay As String, ByVal days As Integer, ByVal months As Integer, ByVal status As String)
        Using h As New Harness(show:=False, setup:=String.Format("insert into {0}(FrequncyType,AfterDay,rundate,runtime,status) values('{1}','{2}','1/1/2000','9:05','Y')", table, frequency, afterDay))
            h.CallPrivate(method, 1)
            Dim row As DataRow = Harness.Sql("select rundate, status from " & table).Rows(0)
            Assert.Equal({Date.Now.Date.AddDays(days).AddMonths(months).ToShortDateString, status}, row.ItemArray)
        End Using
    End Sub

    <Theory, MemberData(NameOf(NextDates))>
    Public Sub BackupScheduleMovesToItsNextDate(ByVal frequency As String, ByVal afterDay As String, ByVal days As Integer, ByVal months As Integer, ByVal status As String)
        CheckNextDate("tbl_Backup", "UpdateSchedule", frequency, afterDay, days, months, status)
    End Sub

    <Theory, MemberData(NameOf(NextDates))>
    Public Sub HotSyncScheduleMovesToItsNextDate(ByVal frequency As String, ByVal afterDay As String, ByVal days As Integer, ByVal months As Integer, ByVal status As String)
        ' The same cases run against tbl_hotsync, so both schedule updaters must compute dates
        ' alike.
        CheckNextDate("tbl_hotsync", "UpdateHotSyncSchedule", frequency, afterDay, days, months, status)
    End Sub

End Class
