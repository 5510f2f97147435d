' Drives the main form through a Harness to check its window-level settings. Each test builds a
' Harness, sometimes seeding the database with setup SQL. It then clicks controls or calls private
' timer handlers through CallPrivate, and checks the database via Harness.Sql, the message boxes
' recorded in Messages, and the form's state. The shared Scheduled insert adds one active backup
' row, so a close sees a pending schedule. The module-level shutdown flag and lang outlive each
' Harness, so the tests that change them reset them in Finally blocks.
Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' The settings around the window: auto shutdown, closing to the tray and Exit, the language and
''' the mail report.
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' Inserts one backup row with Status 'Y'; the close tests use it as the pending schedule that
    ''' changes what the close box does.
    ''' </summary>
    Private Const Scheduled As String = "insert into tbl_Backup(SourcePath, DestinationPath, Status) values('a', 'b', 'Y');"

    ''' <summary>
    ''' Flattens each result row into one string with its column values joined by '|', so a whole
    ''' table can be compared with an array literal; a null or empty column becomes an empty
    ''' segment, as in "HOURS|2|".
    ''' </summary>
    Private Shared Function Rows(ByVal query As String) As String()
        Return Harness.Sql(query).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    <Fact>
    Public Sub AutoShutdownSettingIsSaved()
        Using h As New Harness()
            ' The panel must be shown before its options are set, which the next assertion checks.
            h.Form.btnAutoShut.PerformClick()
            Assert.True(h.Form.pnlAutoShut.Visible)
            ' radAutoShut2 selects the hour-and-minute countdown, stored as ShutType HOURS; hour
            ' index 2 and minute index 30 are stored as 2 and 30, as the row check shows.
            h.Form.radAutoShut2.Checked = True
            h.Form.cmbAutoShutHour.SelectedIndex = 2
            h.Form.cmbAutoMin.SelectedIndex = 30
            h.Form.btnAutoShutConfirm.PerformClick()
            ' A one-element array is expected after each confirm, so every save must replace the
            ' row in tbl_AutoShut rather than add another.
            Assert.Equal({"HOURS|2|30"}, Rows("select * from tbl_AutoShut"))
            Assert.Equal({h.Text("s0052")}, h.Messages)
            ' An empty minute box counts as no minutes.
            h.Form.cmbAutoMin.SelectedIndex = -1
            h.Form.btnAutoShutConfirm.PerformClick()
            Assert.Equal({"HOURS|2|"}, Rows("select * from tbl_AutoShut"))
            ' The private tick handler is called directly, so the countdown advances once without
            ' waiting for the real timer.
            h.CallPrivate("tmrAutoshut_Tick", h.Form.tmrAutoshut, EventArgs.Empty)
            ' radAutoShut3 turns auto shutdown off; the row becomes DISABLE with zero hours and
            ' minutes, whatever the combo boxes still hold.
            h.Form.radAutoShut3.Checked = True
            h.Form.btnAutoShutConfirm.PerformClick()
            Assert.Equal({"DISABLE|0|0"}, Rows("select * from tbl_AutoShut"))
            ' A save that fails leaves the countdown as it was: off.
            Harness.Sql("create trigger full before insert on tbl_AutoShut begin select raise(abort, 'disk full'); end")
            h.Form.radAutoShut2.Checked = True
            h.Form.cmbAutoShutHour.SelectedIndex = 0
            h.Form.cmbAutoMin.SelectedIndex = 0
            ' Cleared so the final assertion sees only what the failed save and the tick produce.
            h.Messages.Clear()
            h.Form.btnAutoShutConfirm.PerformClick()
            h.CallPrivate("tmrAutoshut_Tick", h.Form.tmrAutoshut, EventArgs.Empty)
            ' Only s0051 may appear. A shutdown tick would add the s0056 message seen in
            ' CountdownReachesWmiShutdown, so its absence shows the countdown stayed off.
            Assert.Equal({h.Text("s0051")}, h.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub CountdownReachesWmiShutdown()
        ' Seeds a two-minute countdown: the first tick must not fire and the second must, so each
        ' tick counts one minute.
        Using h As New Harness(setup:="update tbl_AutoShut set ShutType='HOURS', Hours='0', Minutes='2'")
            ' The shutdown request is checked through the text written to Console.Out. The
            ' original writer is restored in Finally so later tests keep their console.
            Dim output As New StringWriter, stdout As TextWriter = Console.Out
            Console.SetOut(output)
            Try
                h.CallPrivate("tmrAutoshut_Tick", h.Form.tmrAutoshut, EventArgs.Empty)
                Assert.Empty(h.Messages)
                h.CallPrivate("tmrAutoshut_Tick", h.Form.tmrAutoshut, EventArgs.Empty)
            Finally
                Console.SetOut(stdout)
            End Try
            Assert.Equal({h.Text("s0056")}, h.Messages)
            ' The exact call text, arguments included, is compared after trimming the trailing
            ' newline.
            Assert.Equal("Win32Shutdown(12, 0)", output.ToString().Trim())
            ' The timer is left stopped after firing, so the shutdown is requested once.
            Assert.False(h.Form.tmrAutoshut.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CloseHidesToTrayAndExitEnds()
        ' With a pending schedule, the close box hides the window and sets the s0021 balloon
        ' instead of closing.
        Using h As New Harness(setup:=Scheduled)
            Try
                h.Form.Close()
                Assert.False(h.Form.Visible)
                Assert.Equal(h.Text("s0021"), h.Form.NotifyIcon1.BalloonTipText)
                ' Answer is the harness's reply to the next confirmation box; No must cancel Exit,
                ' leaving only the s0003 prompt and a hidden window.
                h.Answer = DialogResult.No
                h.Form.ToolStripMenuItem2.PerformClick()
                Assert.Equal({h.Text("s0003")}, h.Messages)
                Assert.False(h.Form.Visible)
                Assert.False(shutdown)
                h.Answer = DialogResult.Yes
                Dim iconGone As Boolean = False
                ' Records the tray icon's disposal so the FormClosing handler below can tell
                ' whether it came first.
                AddHandler h.Form.NotifyIcon1.Disposed, Sub() iconGone = True
                ' Added after the form's own handler, so it sees what Exit with Yes has left.
                Dim goneWhenClosing As Boolean = False
                AddHandler h.Form.FormClosing, Sub() goneWhenClosing = iconGone
                h.Form.ToolStripMenuItem2.PerformClick()
                Assert.True(h.Form.IsDisposed)
                ' Shows that Exit with Yes disposes the tray icon before the form starts closing,
                ' not afterwards.
                Assert.True(goneWhenClosing)
            Finally
                ' Reset even when an assertion fails, because shutdown is shared state that
                ' changes how later closes behave.
                shutdown = False
            End Try
        End Using
    End Sub

    ''' <summary>Auto shutdown goes first for the close box, Exit gets past it; with nothing pending
    ''' the window closes. (Pending schedules: CloseHidesToTrayAndExitEnds.)</summary>
    <Theory>
    <InlineData("HOURS", True, False, "s0054")>
    <InlineData("HOURS", False, True, Nothing)>
    <InlineData("DISABLE", False, True, Nothing)>
    <InlineData("DISABLE", False, False, Nothing)>
    Public Sub FormClosingDecidesInOrder(ByVal shutType As String, ByVal withSchedule As Boolean, ByVal exiting As Boolean, ByVal balloon As String)
        ' Joins the optional Scheduled insert and the ShutType update into one setup batch;
        ' without a schedule, the empty string leaves just the update.
        Using h As New Harness(setup:=If(withSchedule, Scheduled, "") & "update tbl_AutoShut set ShutType='" & shutType & "'")
            ' Presetting the shared flag stands for Exit having been chosen before Close.
            shutdown = exiting
            Try
                h.Form.Close()
                ' A null balloon means the window must really close and be disposed; otherwise it
                ' hides. For example, HOURS with a schedule and no Exit gives the s0054 balloon,
                ' while HOURS with Exit closes.
                Assert.Equal(balloon Is Nothing, h.Form.IsDisposed)
                If balloon IsNot Nothing Then
                    Assert.False(h.Form.Visible)
                    Assert.Equal(h.Text(balloon), h.Form.NotifyIcon1.BalloonTipText)
                End If
                Assert.Empty(h.Messages)
                ' Every path must clear the flag, whether the form closed or hid.
                Assert.False(shutdown)
            Finally
                shutdown = False
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub LanguageButtonStepsThroughSixLanguages()
        ' The thread's UI culture is saved and restored in Finally together with lang, so a
        ' failing step cannot leave later tests in another language.
        Dim culture As CultureInfo = Thread.CurrentThread.CurrentUICulture
        Using h As New Harness()
            Try
                Dim english As String = h.Form.btnSearch.Text
                ' Each entry holds a language code and a help-file suffix, split on the space. Six
                ' clicks from English pass through five languages and wrap back to English.
                For Each [step] As String() In From s In {"Ja japanese", "Zh chinese", "Fr french", "Es spanish", "De german", "En english"} Select s.Split(" "c)
                    h.Form.btnLanguageChange.PerformClick()
                    Assert.Equal([step](0), lang)
                    ' The help file follows the language and ends in _suffix.chm.
                    Assert.EndsWith("_" & [step](1) & ".chm", h.Form.HelpProvider1.HelpNamespace)
                    If [step](0) = "Ja" Then
                        Dim ja As New CultureInfo("ja")
                        Assert.NotEqual(english, h.Form.btnSearch.Text)
                        ' Japanese text is checked against resources1 looked up with the ja
                        ' culture, for a button and for a menu item.
                        Assert.Equal(h.Form.resources1.GetString("btnSearch.Text", ja), h.Form.btnSearch.Text)
                        Assert.Equal(h.Form.resources1.GetString("ConnectToNASToolStripMenuItem.Text", ja), h.Form.ConnectToNASToolStripMenuItem.Text)
                        Assert.Equal("SybeRex", h.Text("s0050"))
                    End If
                Next
                ' After the full cycle the English text is back.
                Assert.Equal(english, h.Form.btnSearch.Text)
            Finally
                lang = "En"
                Thread.CurrentThread.CurrentUICulture = culture
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub MailReportGoesToTheSmtpServer()
        ' The port and addresses are the appSettings of tests/App.config.
        Dim listener As New TcpListener(IPAddress.Loopback, 2525)
        ' The server thread writes received, and the test reads it only after Join, so the write
        ' is complete.
        Dim received As String = Nothing
        listener.Start()
        ' A one-connection SMTP responder. It greets with 220, answers 354 to DATA and gathers
        ' lines until the lone dot, replies 250 to other commands, and sends 221 on QUIT.
        Dim server As New Thread(
            Sub()
                Try
                    Using client As TcpClient = listener.AcceptTcpClient()
                        Dim reader As New StreamReader(client.GetStream())
                        Dim writer As New StreamWriter(client.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
                        writer.WriteLine("220 test")
                        Dim line As String = reader.ReadLine()
                        ' A null line means the client closed the connection, which also ends the
                        ' loop.
                        While line IsNot Nothing AndAlso Not line.StartsWith("QUIT")
                            If line.StartsWith("DATA") Then
                                writer.WriteLine("354 go on")
                                Dim data As New System.Text.StringBuilder
                                line = reader.ReadLine()
                                While line IsNot Nothing AndAlso line <> "."
                                    data.AppendLine(line)
                                    line = reader.ReadLine()
                                End While
                                received = data.ToString()
                            End If
                            ' After DATA, this 250 acknowledges the message body once the
                            ' terminating dot has been read.
                            writer.WriteLine("250 ok")
                            line = reader.ReadLine()
                        End While
                        writer.WriteLine("221 bye")
                    End Using
                Catch ex As Exception
                End Try
            End Sub) With {.IsBackground = True}
        server.Start()
        Try
            Using h As New Harness()
                ' The marker string lets the test find this error text in the mailed body.
                h.Form.Errmsg = vbCrLf & "Backup failed: report-7431"
                h.CallPrivate("tmrmail_Tick", h.Form.tmrmail, EventArgs.Empty)
                ' Waits up to ten seconds for the server to finish the session, so received is
                ' complete before it is checked.
                Assert.True(server.Join(10000))
                Assert.Contains("report-7431", received)
                Assert.Contains("Subject: SybeRex", received)
                ' A successful send empties Errmsg.
                Assert.Equal("", h.Form.Errmsg)
            End Using
        Finally
            ' Frees the port even when an assertion fails.
            listener.Stop()
        End Try
    End Sub

End Class
