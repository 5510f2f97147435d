''' <summary>
''' The device page and the file list: connect (plain, with a login, as another user), browse,
''' new folder, rename, delete, and frmProperty's title.
''' </summary>
Public Class BrowseTests

    Private Const Device As String = "insert into tbl_SearchedDevice values('SYBERNAS','10.77.0.2','00-50-C2-2B-D0-01')"

    ''' <summary>
    ''' Selects that first device, connects, and checks that exactly one tab page opened; then waits
    ''' until the page lists exactly the media and public shares and returns it for further checks.
    ''' </summary>
    Private Shared Function Connect(ByVal h As Harness) As myNasControl
        h.Form.lstdevice.Items(0).Selected = True
        h.Form.ConnectToNASToolStripMenuItem.PerformClick()
        Assert.Equal(1, h.Form.ctlTabPages.Count)
        Dim page As myNasControl = h.Form.ctlTabPages(0).Control
        ' The share list fills after the click, so WaitFor pumps messages for up to 20 seconds
        ' until both shares are there.
        Assert.True(Harness.WaitFor(Function() page.lstShares.Items.Count = 2))
        ' Sorted before comparing, because the list's own order is not part of what is checked.
        Assert.Equal({"media", "public"}, page.lstShares.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(s) s))
        Return page
    End Function

    ''' <summary>
    ''' The first-column text of each row of the file list, in displayed order.
    ''' </summary>
    Private Shared Function Rows(ByVal h As Harness) As String()
        Return h.Form.dgvResult.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray
    End Function

    ''' <summary>Waits until the listing is done and shows exactly the given names (any order).</summary>
    Private Shared Function Shows(ByVal h As Harness, ByVal ParamArray names() As String) As Boolean
        ' Requiring BackgroundWorker1 to be idle stops a half-filled listing from matching. With
        ' no names given, this waits for an empty listing.
        Return Harness.WaitFor(Function() Not h.Form.BackgroundWorker1.IsBusy AndAlso Rows(h).OrderBy(Function(s) s).SequenceEqual(names.OrderBy(Function(s) s)))
    End Function

    ''' <summary>
    ''' First throws when no row has that name, which fails the test at that point.
    ''' </summary>
    Private Shared Function Row(ByVal h As Harness, ByVal name As String) As ListViewItem
        Return h.Form.dgvResult.Items.Cast(Of ListViewItem).First(Function(i) i.Text = name)
    End Function

    <Fact>
    Public Sub ConnectOpensAPageWithTheShares()
        Using h As New Harness(setup:=Device)
            Connect(h)
            Assert.True(h.Form.pnlSamba.Visible)
            ' No messages means that connecting to the open shares needed no login and raised no
            ' error.
            Assert.Empty(h.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectAsksForALoginWhenTheSharesNeedOne()
        Dim output As String = ""
        frmLogin.RunNet("use * /delete /y", output)
        File.WriteAllText(Path.Combine(Harness.Shares, "users"), "alice:secret" & vbLf)
        Try
            Using h As New Harness(setup:=Device)
                ' The first password is wrong so the error path runs, and the second is right. An
                ' empty queue afterwards shows the dialog was answered twice.
                Dim passwords As New Queue(Of String)({"wrong", "secret"})
                ' The watcher ticks every 50 ms while the login is open. This flag stops a second
                ' fill-and-click until the posted click has run.
                Dim trying As Boolean
                h.OnDialog = Sub(f)
                                 Dim login As frmLogin = TryCast(f, frmLogin)
                                 If login Is Nothing OrElse trying OrElse passwords.Count = 0 Then Exit Sub
                                 trying = True
                                 ' Counts any layouts of this dialog off the UI thread;
                                 ' CollectGarbage below returns that count.
                                 h.WatchLayout(login)
                                 login.txtUser.Text = "alice"
                                 login.txtPassword.Text = passwords.Dequeue()
                                 ' Clicked outside the dialog watcher's tick, so the watcher can answer net's message.
                                 login.BeginInvoke(Sub()
                                                       login.btnOK.PerformClick()
                                                       trying = False
                                                   End Sub)
                             End Sub
                Connect(h)
                Assert.Empty(passwords)
                ' The first message is the form's s0010 and s0011 texts on two lines. The second
                ' is net's error for the wrong password.
                Assert.Equal(2, h.Messages.Count)
                Assert.Equal(h.Text("s0010") & vbCrLf & h.Text("s0011"), h.Messages(0))
                Assert.Contains("password is not correct", h.Messages(1))
                ' After repeated collections and finalizers, the closed login dialogs must not
                ' have been laid out off the UI thread even once.
                Assert.Equal(0, h.CollectGarbage())
            End Using
        Finally
            ' The users file and the recorded connections are removed even when an assertion
            ' failed, so later tests connect without a login.
            File.Delete(Path.Combine(Harness.Shares, "users"))
            frmLogin.RunNet("use * /delete /y", output)
        End Try
    End Sub

    <Fact>
    Public Sub ConnectAsDifferentUserClosesThePageAndOpensTheDeviceAgain()
        Using h As New Harness(setup:=Device)
            Dim first As myNasControl = Connect(h)
            ' Reconnecting must dispose the first page and open a new one for the same device.
            ' Harness answers the questions it asks with its default Answer, Yes.
            h.Form.ConnectAsDifferentUserToolStripMenuItem.PerformClick()
            Assert.True(first.IsDisposed)
            Assert.Equal(1, h.Form.ctlTabPages.Count)
            Dim second As myNasControl = h.Form.ctlTabPages(0).Control
            Assert.NotSame(first, second)
            Assert.True(Harness.WaitFor(Function() second.lstShares.Items.Count = 2))
            ' Exactly two messages, s0020 then s0061, in that order.
            Assert.Equal({h.Text("s0020"), h.Text("s0061")}, h.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub BrowseShareFolderUpOneAndDrives()
        ' A fresh folder with one subfolder and a 5-byte file gives the listing a folder row and a
        ' file row to check.
        Dim folder As String = Harness.NewShareFolder()
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        File.WriteAllText(Path.Combine(folder, "a.txt"), "hello")
        Try
            Using h As New Harness(setup:=Device)
                Dim page As myNasControl = Connect(h)
                ' The listing runs on a worker, but the buttons it turns off and on belong to the UI thread.
                Dim ui As Threading.Thread = Threading.Thread.CurrentThread, offThread As Boolean
                ' Records whether btnNew's enabled state ever changed off the UI thread; the last
                ' assertion checks it.
                AddHandler h.Form.btnNew.EnabledChanged, Sub() offThread = offThread Or Threading.Thread.CurrentThread IsNot ui
                ' Selecting the public share starts its listing on BackgroundWorker1.
                page.lstShares.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "public").Selected = True
                ' Contains rather than Shows, because the share holds other entries as well, such
                ' as readme.txt.
                Assert.True(Harness.WaitFor(Function() Not h.Form.BackgroundWorker1.IsBusy AndAlso Rows(h).Contains(Path.GetFileName(folder))))
                Dim types As String() = h.Form.dgvResult.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(3).Text).ToArray
                Assert.Contains("readme.txt", Rows(h))
                ' Sorting by a folder-first key is stable, so the sorted order equals the shown
                ' order only when every Folder row comes before every file row.
                Assert.Equal(types.OrderBy(Function(t) If(t = "Folder", 0, 1)), types)

                Dim item As ListViewItem = Row(h, Path.GetFileName(folder))
                ' Scrolls the row into view so that the point built from its Bounds lands on it.
                item.EnsureVisible()
                ' Calls the double-click handler directly with a left-button, two-click event at a
                ' point inside the row.
                h.CallPrivate("dgvResult_MouseDoubleClick", h.Form.dgvResult, New MouseEventArgs(MouseButtons.Left, 2, item.Bounds.X + 4, item.Bounds.Y + item.Bounds.Height \ 2, 0))
                Assert.True(Shows(h, "sub", "a.txt"))
                ' Inside the folder, the subfolder is listed first.
                Assert.Equal({"sub", "Folder"}, {h.Form.dgvResult.Items(0).Text, h.Form.dgvResult.Items(0).SubItems(3).Text})
                ' "hello" is 5 bytes, below 1024, so SetBytes shows "5 BT". The type uses a
                ' division slash, not "/".
                Assert.Equal({"5 BT", "text∕plain"}, {Row(h, "a.txt").SubItems(2).Text, Row(h, "a.txt").SubItems(3).Text})

                ' One level up from the test folder is the share root again, which is recognized
                ' by readme.txt.
                h.Form.btnUpOne.PerformClick()
                Assert.True(Harness.WaitFor(Function() Not h.Form.BackgroundWorker1.IsBusy AndAlso Rows(h).Contains("readme.txt")))
                ' Climbs at most five more levels, stopping once dgvResult.Tag is empty. That top
                ' level must list only Folder rows.
                For up As Integer = 1 To 5
                    If h.Form.dgvResult.Tag = "" Then Exit For
                    h.Form.btnUpOne.PerformClick()
                    Harness.WaitFor(Function() Not h.Form.BackgroundWorker1.IsBusy)
                Next
                Assert.Equal("", h.Form.dgvResult.Tag)
                Assert.NotEmpty(Rows(h))
                Assert.All(h.Form.dgvResult.Items.Cast(Of ListViewItem), Sub(i) Assert.Equal("Folder", i.SubItems(3).Text))
                Assert.False(offThread)
            End Using
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub NewFolderIsMadeNumberedAndEntersRename()
        Dim folder As String = Harness.NewShareFolder()
        Try
            Using h As New Harness(setup:=Device)
                ' Refreshdata lists the UNC path directly, without going through the device page;
                ' the new folder starts empty.
                h.Form.Refreshdata(Harness.Unc(folder))
                Assert.True(Shows(h))
                ' The first new folder is named "New Folder" and is put into label edit, with its
                ' name held in Oldname.
                h.Form.NewFolderToolStripMenuItem.PerformClick()
                Assert.True(Directory.Exists(Path.Combine(folder, "New Folder")))
                Assert.True(h.Form.dgvResult.LabelEdit)
                Assert.Equal("New Folder", Oldname)
                ' That name now exists, so the second new folder takes the " (2)" suffix, and the
                ' list shows both.
                h.Form.NewFolderToolStripMenuItem.PerformClick()
                Assert.True(Directory.Exists(Path.Combine(folder, "New Folder (2)")))
                Assert.True(Shows(h, "New Folder", "New Folder (2)"))
                Assert.Equal("New Folder (2)", Oldname)
                ' The newest folder is also the selected row.
                Assert.Equal("New Folder (2)", h.Form.dgvResult.SelectedItems(0).Text)
            End Using
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub RenameMovesTheFileAndRefusesAnEmptyName()
        Dim folder As String = Harness.NewShareFolder()
        File.WriteAllText(Path.Combine(folder, "old.txt"), "x")
        Try
            Using h As New Harness(setup:=Device)
                h.Form.Refreshdata(Harness.Unc(folder))
                Assert.True(Shows(h, "old.txt"))
                ' The row is both selected and focused before Rename runs.
                Row(h, "old.txt").Selected = True
                Row(h, "old.txt").Focused = True
                h.Form.RenameToolStripMenuItem.PerformClick()
                ' ListView raises AfterLabelEdit only after a user edit, so the handler is called
                ' directly. Item 0 is the only row.
                h.CallPrivate("dgvResult_AfterLabelEdit", h.Form.dgvResult, New LabelEditEventArgs(0, "new.txt"))
                Assert.Equal({"new.txt"}, Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)))
                Assert.True(Shows(h, "new.txt"))

                Row(h, "new.txt").Selected = True
                Row(h, "new.txt").Focused = True
                h.Form.RenameToolStripMenuItem.PerformClick()
                ' An empty label must cancel the edit silently and leave the file under its old
                ' name.
                Dim empty As New LabelEditEventArgs(0, "")
                h.CallPrivate("dgvResult_AfterLabelEdit", h.Form.dgvResult, empty)
                Assert.True(empty.CancelEdit)
                Assert.Empty(h.Messages)
                Assert.Equal({"new.txt"}, Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)))
            End Using
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectionOnlyWhenConfirmed()
        Dim folder As String = Harness.NewShareFolder()
        ' The folder d is not empty, so deleting it must remove its contents too.
        File.WriteAllText(Path.Combine(Directory.CreateDirectory(Path.Combine(folder, "d")).FullName, "inner.txt"), "x")
        File.WriteAllText(Path.Combine(folder, "f.txt"), "x")
        Try
            Using h As New Harness(setup:=Device)
                h.Form.Refreshdata(Harness.Unc(folder))
                Assert.True(Shows(h, "d", "f.txt"))
                Row(h, "d").Selected = True
                Row(h, "f.txt").Selected = True
                ' With No, only the single confirmation s0016 is shown and both selected entries
                ' remain.
                h.Answer = DialogResult.No
                h.Form.ToolStripMenuItem1.PerformClick()
                Assert.Equal({h.Text("s0016")}, h.Messages)
                Assert.True(Directory.Exists(Path.Combine(folder, "d")) AndAlso File.Exists(Path.Combine(folder, "f.txt")))

                h.Answer = DialogResult.Yes
                h.Form.ToolStripMenuItem1.PerformClick()
                ' With Yes, both entries are removed from disk and the listing becomes empty.
                Assert.Empty(Directory.GetFileSystemEntries(folder))
                Assert.True(Shows(h))
            End Using
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub PropertyTitleNamesTheDevice()
        Using f As New frmProperty("SYBERNAS")
            f.Show()
            ' The title is "Property of:" joined to the device name with no space.
            Assert.Equal("Property of:SYBERNAS", f.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Units switch at 1024, 1024² and 1024³. Below the next unit the value keeps two decimals:
    ''' 1536/1024 gives "1.50 KB", and 1048575/1024 = 1023.999 rounds to "1024.00 KB", not MB.
    ''' </summary>
    <Theory>
    <InlineData("1023", "1023 BT")>
    <InlineData("1024", "1.00 KB")>
    <InlineData("1536", "1.50 KB")>
    <InlineData("1048575", "1024.00 KB")>
    <InlineData("1048576", "1.00 MB")>
    <InlineData("1073741823", "1024.00 MB")>
    <InlineData("1073741824", "1.00 GB")>
    Public Sub SetBytesPicksTheUnit(ByVal bytes As String, ByVal expected As String)
        ' The form is built but not shown, since SetBytes needs no UI.
        Using h As New Harness(show:=False)
            Assert.Equal(expected, h.Form.SetBytes(bytes))
        End Using
    End Sub

End Class
