#Region " Imports "

Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Windows.Forms
Imports System.Data
Imports System.Text
Imports NASMANAGER
Imports ListNetView
Imports System.Net.Mail
Imports System.Management
Imports System.Runtime.InteropServices
Imports GetMac.VBGetMac
Imports System.Collections.Generic
Imports NetworkManagement
Imports MyLocalisation
Imports NetworkShares
#End Region

Partial Public Class frmNewmain
    Inherits System.Windows.Forms.Form

#Region "#SearchDevice"

    ''' <summary>
    ''' Clears the device list and the saved table, then sends three broadcast probes. Replies are
    ''' not read here: they arrive on the listener threads started in frmNewmain_Load. A failed send
    ''' skips the remaining probes without notice. The progress bar is hidden in its own Try, so
    ''' that step runs even when a probe fails.
    ''' </summary>
    Private Sub SearchComputers()
        ' Invoke runs ShowBar on the UI thread and waits for it to finish before the probes go
        ' out.
        Me.Invoke(New ShowProgress(AddressOf ShowBar))
        Try
            ' lstdevice belongs to the UI thread, so this worker clears it there through Invoke.
            Me.Invoke(New MethodInvoker(AddressOf lstdevice.Items.Clear))
            ' Emptying tbl_SearchedDevice first means devices saved by an earlier search do not
            ' survive a new one.
            DeleteSavedDevice()

            ' First probe: a 72-byte packet (New Byte(71) gives indices 0 to 71) with byte 0 set
            ' to 1, broadcast to port 13210 through udpRDC, which frmNewmain_Load bound to that same
            ' local port.
            Dim broadcst As New IPEndPoint(IPAddress.Parse("255.255.255.255"), 13210)
            Dim buffer As Byte() = New Byte(71) {}
            For i As Integer = 0 To buffer.Length - 1
                buffer(i) = 0
            Next
            buffer(0) = 1
            buffer(2) = 0
            udpRDC.Send(buffer, buffer.Length, broadcst)


            ' Second probe: the same 72-byte layout sent to port 14675 from a separate client on
            ' an ephemeral local port, which is closed as soon as the packet is sent.
            Dim udp = New UdpClient
            udp.EnableBroadcast = True
            Dim endIp As New IPEndPoint(IPAddress.Parse("255.255.255.255"), 14675)
            Dim _Buffer As Byte() = New Byte(71) {}
            For i As Integer = 0 To _Buffer.Length - 1
                _Buffer(i) = 0
            Next
            _Buffer(0) = 1
            _Buffer(2) = 0
            udp.Send(_Buffer, _Buffer.Length, endIp)
            udp.Close()

            ' Third probe: a fixed text payload encoded with UTF-7 and sent to port 1212;
            ' listenStorlink binds local port 1211 and parses the text replies.
            Dim udpBroadcast = New UdpClient
            udpBroadcast.EnableBroadcast = True
            Dim endIpBroadCast As New IPEndPoint(IPAddress.Parse("255.255.255.255"), 1212)

            Dim _BufferBroadcast As Byte()
            _BufferBroadcast = System.Text.Encoding.UTF7.GetBytes("255.255.255.255skinnyNAS")
            udpBroadcast.Send(_BufferBroadcast, _BufferBroadcast.Length, endIpBroadCast)
            udpBroadcast.Close()
        Catch ex As Exception

        End Try
        Try
            Me.Invoke(New DisableProgress(AddressOf HideBar))
        Catch ex As Exception

        End Try

    End Sub

#End Region
    ''' <summary>
    ''' Walks each name listed in ServerComboBox1 and lists its computer entries through the WinNT
    ''' directory provider. It returns the first listed name that contains a computer whose Name
    ''' equals name. With items A and B and the match under B, every computer under A is enumerated
    ''' first. Returns "Unknown" when nothing matches or when any directory call throws.
    ''' </summary>
    Private Function GetworkGroup(ByVal name As String) As String
        Try


            For a = 0 To ServerComboBox1.Items.Count - 1
                DrComputer.Path = "WinNT://" & ServerComboBox1.Items(a).ToString
                ' Restricts the Children enumeration to computer objects, so user and group
                ' entries are skipped.
                DrComputer.Children.SchemaFilter.Add("computer")
                For Each Drcom As System.DirectoryServices.DirectoryEntry In DrComputer.Children
                    If Drcom.Name = name Then
                        Return ServerComboBox1.Items(a).ToString
                    End If
                Next


            Next
        Catch ex As Exception
            Return "Unknown"
        End Try
        Return "Unknown"
    End Function


    ''' <summary>
    ''' Uses the shared connection cn: opens it only if closed and closes it in Finally whether or
    ''' not the delete succeeds. cn is therefore closed after this call, and errors are swallowed.
    ''' </summary>
    Private Sub DeleteSavedDevice()
        Dim SC As SQLiteCommand
        Try
            SC = New SQLiteCommand
            SC.CommandType = CommandType.Text
            SC.Connection = cn
            SC.CommandText = "delete from tbl_SearchedDevice"

            If cn.State = ConnectionState.Closed Then cn.Open()
            SC.ExecuteNonQuery()
        Catch ex As Exception
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Inserts one row unless an identical name, IP and MAC triple already exists, so repeated
    ''' replies from one device are stored once. A device that changes any of the three values gets
    ''' a second row. The count comes back from SQLite as a 64-bit integer, hence CType to Long;
    ''' Nothing or DBNull count as absent.
    ''' </summary>
    Private Sub SearchAndSave(ByVal host As String, ByVal Ip As String, ByVal MAc As String)
        Dim SC As SQLiteCommand
        Try
            SC = New SQLiteCommand
            SC.CommandType = CommandType.Text
            SC.Connection = cn
            SC.CommandText = "select count(*) from tbl_SearchedDevice where DeviceName=@host and IPAddress=@ip and MacAdd=@mac"
            SC.Parameters.AddWithValue("@host", host)
            SC.Parameters.AddWithValue("@ip", Ip)
            SC.Parameters.AddWithValue("@mac", MAc)

            If cn.State = ConnectionState.Closed Then cn.Open()
            Dim hostpresent = SC.ExecuteScalar
            Dim found As Boolean = False
            If hostpresent Is Nothing Then
            Else
                If hostpresent Is DBNull.Value Then
                ElseIf CType(hostpresent, Long) = 0 Then
                Else
                    found = True

                End If
            End If
            If Not found Then
                ' Reuses the same command and its three parameters. The insert is positional, so
                ' column 0 receives host, column 1 Ip and column 2 MAc.
                SC.CommandText = "Insert into tbl_SearchedDevice values(@host,@ip,@mac)"
                SC.ExecuteNonQuery()

            End If


        Catch ex As Exception
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' True as soon as the first table of dsTask or of dshotsync has at least one row; any further
    ''' tables are not checked. FormClosing uses the result to keep the application in the tray
    ''' while schedules exist.
    ''' </summary>
    Private Function validateSchedule() As Boolean
        If dsTask.Tables.Count > 0 Then
            If dsTask.Tables(0).Rows.Count > 0 Then
                Return True
            End If
        End If

        If dshotsync.Tables.Count > 0 Then
            If dshotsync.Tables(0).Rows.Count > 0 Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Decides between hiding to the tray and really exiting, in a fixed order: auto-shutdown
    ''' setting first, then pending schedules, then the shutdown flag. Example: with autoshut_type
    ''' "HOURS", clicking the close box cancels the close and hides the form with balloon s0054;
    ''' only a Windows shutdown or the Exit command gets past that first check.
    ''' </summary>
    Private Sub frmNewmain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' If GetAutoShutSetting failed, autoshut_type is Nothing, which VB compares as an empty
        ' string; it is therefore not "DISABLE", and a user close hides to the tray. Exit, which
        ' sets shutdown, goes on to the checks below.
        If Not autoshut_type = "DISABLE" And Not shutdown Then
            If Not e.CloseReason = CloseReason.WindowsShutDown Then
                NotifyIcon1.BalloonTipText = resources1.GetString("s0054")
                Me.Visible = False
                Me.WindowState = FormWindowState.Minimized
                NotifyIcon1.ShowBalloonTip(30)
                e.Cancel = True
                Exit Sub
            End If
        End If
        Dim isScheduled As Boolean = validateSchedule()
        If (isScheduled) And (Not e.CloseReason = CloseReason.WindowsShutDown) Then
            ' With schedules pending, an explicit exit request still needs a Yes from the user; No
            ' resets the flag and keeps the application running in the tray.
            If shutdown = True Then
                If MessageBox.Show(resources1.GetString("s0003"), resources1.GetString("s0050"), MessageBoxButtons.YesNo) = DialogResult.No Then
                    NotifyIcon1.BalloonTipText = resources1.GetString("s0004")
                    Me.Visible = False
                    Me.WindowState = FormWindowState.Minimized
                    NotifyIcon1.ShowBalloonTip(30)
                    e.Cancel = True
                    shutdown = False
                Else
                    NotifyIcon1.Dispose()
                    ' Closing udpStorlink makes the blocking Receive in listenStorlink throw, which ends
                    ' its loop.
                    If Not udp Is Nothing Then
                        udp.Close()
                    End If
                    If Not udpStorlink Is Nothing Then
                        udpStorlink.Close()
                    End If
                    Try
                        Application.Exit()
                    Catch ex As Exception

                    End Try
                End If
            Else
                NotifyIcon1.BalloonTipText = resources1.GetString("s0021")
                Me.Visible = False
                Me.WindowState = FormWindowState.Minimized
                NotifyIcon1.ShowBalloonTip(30)
                e.Cancel = True
                shutdown = False
            End If
        Else
            If shutdown = True Then
                shutdown = False
                ' Disposing NotifyIcon1 removes the tray icon at once instead of leaving it behind
                ' until the process ends.
                NotifyIcon1.Dispose()
                If Not udp Is Nothing Then
                    udp.Close()
                End If
                If Not udpStorlink Is Nothing Then
                    udpStorlink.Close()
                End If
                Try
                    Application.Exit()
                Catch ex As Exception

                End Try
            Else
                ' Only these three close reasons exit. Any other reason is cancelled, and the form
                ' is made fully transparent and hidden.
                If e.CloseReason = CloseReason.WindowsShutDown Or e.CloseReason = CloseReason.UserClosing Or e.CloseReason = CloseReason.ApplicationExitCall Then
                    NotifyIcon1.Dispose()
                    Try
                        If Not udp Is Nothing Then
                            udp.Close()
                        End If
                        If Not udpStorlink Is Nothing Then
                            udpStorlink.Close()
                        End If
                    Catch ex As Exception

                    End Try


                    Try
                        Application.Exit()
                    Catch ex As Exception

                    End Try

                Else
                    e.Cancel = True
                    Me.Opacity = 0.0
                    Me.Visible = False
                    Me.WindowState = FormWindowState.Minimized
                    Me.Visible = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Background loop on local port 1211 that receives text replies and pulls out the ipaddr and
    ''' hostname values. Each datagram yields one pair, passed to safeAddDevice through Invoke, which
    ''' blocks until the UI handler returns. Any socket error, including udpStorlink being closed on exit,
    ''' ends the loop and closes the client.
    ''' </summary>
    Private Sub listenStorlink()
        Try
            udpStorlink = New UdpClient(1211)
            udpStorlink.EnableBroadcast = True
            Dim send_ep As New IPEndPoint(IPAddress.Parse("255.255.255.255"), 1212)
            While True
                ' Receive blocks until a datagram arrives. send_ep is passed by reference and
                ' overwritten with the sender's endpoint, so its broadcast value never filters
                ' anything.
                Dim byte_data As Byte() = udpStorlink.Receive(send_ep)

                Dim str_data As String = ""

                Dim ip = ""
                Dim host = ""
                ' The same decoded text is kept twice: one copy is cut down to the IP and the
                ' other to the host name.
                ip = System.Text.Encoding.UTF7.GetString(byte_data)
                host = System.Text.Encoding.UTF7.GetString(byte_data)
                If ip.ToLower.Contains("ipaddr") Then

                    Try
                        ' For text containing "ipaddr=abc&rest": keep from the last ipaddr, in any
                        ' letter case, onward, then everything after the first "=", then everything
                        ' before "&", giving "abc". A value with no "&" after it makes Substring
                        ' throw, and the IP becomes an empty string.
                        ip = ip.Substring(ip.ToLower.LastIndexOf("ipaddr"), ip.Length - ip.ToLower.LastIndexOf("ipaddr"))
                        ip = ip.Substring(ip.IndexOf("=") + 1, ip.Length - ip.IndexOf("=") - 1)
                        ip = ip.Substring(0, ip.IndexOf("&"))
                    Catch ex As Exception
                        ip = ""
                    End Try
                End If
                If host.ToLower.Contains("hostname") Then
                    Try
                        ' Same three cuts for hostname; a host value not followed by "&" also ends
                        ' up empty.
                        host = host.Substring(host.ToLower.LastIndexOf("hostname"), host.Length - host.ToLower.LastIndexOf("hostname"))
                        host = host.Substring(host.IndexOf("=") + 1, host.Length - host.IndexOf("=") - 1)
                        host = host.Substring(0, host.IndexOf("&"))
                    Catch ex As Exception
                        host = ""
                    End Try
                End If
                ' The two-element array becomes Invoke's argument list, so ip and host reach the
                ' delegate as two separate parameters.
                Dim args(1) As Object
                args(0) = ip
                args(1) = host
                Me.Invoke(Me.safeAddDevice, args)
            End While


        Catch ex As Exception
            If Not udpStorlink Is Nothing Then
                udpStorlink.Close()
            End If
        End Try


    End Sub
    Private Sub frmNewmain_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

    End Sub
    ''' <summary>
    ''' Binds the probe port, picks the help file and button images for lang, loads saved settings
    ''' and devices, and fills the IP range from this machine's address. It then starts three
    ''' background listeners and aligns both timers to the next whole minute.
    ''' </summary>
    Private Sub frmNewmain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fixed local port 13210: the bind throws if another socket already holds it, and the rest
        ' of Load does not run.
        udpRDC = New UdpClient(13210)
        ApplyLanguage()
        ' Minutes 0 to 59 and hours 0 to 100. Selecting index 0 first leaves 0 h 0 min shown when
        ' no HOURS setting is loaded.
        For a = 0 To 59
            cmbAutoMin.Items.Add(a)
        Next
        For b = 0 To 100
            cmbAutoShutHour.Items.Add(b)
        Next
        cmbAutoMin.SelectedIndex = 0
        cmbAutoShutHour.SelectedIndex = 0

        GetAutoShutSetting()
        Dim nHost As String = System.Net.Dns.GetHostName()

        ' Get the ip info from the host name
        Dim objIPHostEntry As IPHostEntry = System.Net.Dns.GetHostEntry(nHost)
        ' Get all ipaddress related to hostname
        Dim ipAddresses() As IPAddress = objIPHostEntry.AddressList
        ' this could return both an IPv4/IPv6 address
        Dim _Ipaddress As String = ""
        ' Keeps the last IPv4 address in the list, so on a machine with several adapters the range
        ' follows whichever comes last.
        For Each _ip As IPAddress In ipAddresses

            If _ip.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then
                _Ipaddress = _ip.ToString()
            End If
        Next
        Try
            If Not _Ipaddress = "" Then

                txtStartIP.Text = _Ipaddress.Substring(0, _Ipaddress.LastIndexOf(".") + 1) & "0"
                txtEndIP.Text = _Ipaddress.Substring(0, _Ipaddress.LastIndexOf(".") + 1) & "255"
            Else
                txtStartIP.Text = "0.0.0.0"
                txtEndIP.Text = "0.0.0.0"
            End If
        Catch ex As Exception
            txtStartIP.Text = "0.0.0.0"
            txtEndIP.Text = "0.0.0.0"
        End Try


        ' Only the last assignment to each panel counts: pnlSearch ends up visible and every other
        ' panel hidden.
        pnlSearch.Visible = False
        pnlSamba.Visible = True
        pnlFTP.Visible = False
        pnlSearch.Visible = True
        pnlSamba.Visible = False
        pnlFTP.Visible = False
        pnlAutoShut.Visible = False

        ' Lets the listener and search threads touch controls directly; otherwise such access
        ' throws InvalidOperationException while a debugger is attached.
        CheckForIllegalCrossThreadCalls = False
        FillSearchedDevice()
        transferringItemsADB = New Collections.ArrayList
        transferringItemsHOT = New Collections.ArrayList
        ' Background threads do not keep the process alive once the application exits.
        Dim trudp As New Thread(AddressOf listenrdc)
        trudp.IsBackground = True
        trudp.Start()
        Dim trudpStorlink As New Thread(AddressOf listenStorlink)
        trudpStorlink.IsBackground = True
        trudpStorlink.Start()
        Dim trudpRDC As New Thread(AddressOf listenrdc1)
        trudpRDC.IsBackground = True
        trudpRDC.Start()
        FillTask()
        FillHotSyncList()
        tnrHotSync.Enabled = True
        ' Example: loading at 10:15:42 gives totsec 18, so both timers first fire 18000 ms later,
        ' at the start of the next minute.
        Dim totsec As Double = 60 - DateTime.Now.Second
        tnrHotSync.Interval = CType((totsec * 1000), Integer)
        tnrHotSync.Enabled = True
        tmrAdvancebackup.Interval = CType((totsec * 1000), Integer)
        tmrAdvancebackup.Enabled = True
        fillDrive()
        btnAutoShut_MouseLeave(Nothing, Nothing)

        ' The Uri constructor throws if uriString is Nothing or not an absolute URI, after all the
        ' setup above has run.
        Dim pageUri As New Uri(uriString)
    End Sub

    ''' <summary>
    ''' Sets what follows lang: the help file and the top buttons' images. Load and the language
    ''' button call it.
    ''' </summary>
    Private Sub ApplyLanguage()
        ' The help file follows lang; any code other than the six listed falls back to the English
        ' file.
        If lang = "En" Then
            Dim path_chm = Application.StartupPath + "\App_Help\ObtaZo NAS Manager_english.chm"
            HelpProvider1.HelpNamespace = path_chm

        ElseIf lang = "Ja" Then
            Dim path_chm = Application.StartupPath + "\App_Help\ObtaZo NAS Manager_japanese.chm"
            HelpProvider1.HelpNamespace = path_chm
        ElseIf lang = "Zh" Then
            Dim path_chm = Application.StartupPath + "\App_Help\ObtaZo NAS Manager_chinese.chm"
            HelpProvider1.HelpNamespace = path_chm
        ElseIf lang = "Fr" Then
            Dim path_chm = Application.StartupPath + "\App_Help\ObtaZo NAS Manager_french.chm"
            HelpProvider1.HelpNamespace = path_chm
        ElseIf lang = "Es" Then
            Dim path_chm = Application.StartupPath + "\App_Help\ObtaZo NAS Manager_spanish.chm"
            HelpProvider1.HelpNamespace = path_chm
        ElseIf lang = "De" Then
            Dim path_chm = Application.StartupPath + "\App_Help\ObtaZo NAS Manager_german.chm"
            HelpProvider1.HelpNamespace = path_chm

        Else
            Dim path_chm = Application.StartupPath + "\App_Help\ObtaZo NAS Manager_english.chm"
            HelpProvider1.HelpNamespace = path_chm
        End If
        ' Images are looked up by lang prefix; for example, lang "Ja" loads the resource
        ' "Ja_search".
        btnSearch.BackgroundImage = CType(resources1.GetObject(lang & "_search"), System.Drawing.Image)
        btnSamba.BackgroundImage = CType(resources1.GetObject(lang & "_samba"), System.Drawing.Image)
        btnFTP.BackgroundImage = CType(resources1.GetObject(lang & "_help"), System.Drawing.Image)
        btnLanguageChange.BackgroundImage = CType(resources1.GetObject(lang & "_language"), System.Drawing.Image)
        btnAutoShut.BackgroundImage = CType(resources1.GetObject(lang & "_auto_shutdown"), System.Drawing.Image)
        ' Called directly with Nothing arguments to set the normal, non-hover image on
        ' btnAutoShut.
        btnAutoShut_MouseLeave(Nothing, Nothing)
    End Sub

    Private Sub btnAutoShut_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAutoShut.MouseEnter
        btnAutoShut.Image = CType(resources1.GetObject(lang & "_auto_shutdown_mouse"), System.Drawing.Image)
    End Sub
    Private Sub btnAutoShut_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAutoShut.MouseLeave
        btnAutoShut.Image = CType(resources1.GetObject(lang & "_auto_shutdown"), System.Drawing.Image)
    End Sub
    ''' <summary>
    ''' Reads only the first row of tbl_AutoShut. "DISABLE" checks radAutoShut3; "HOURS" checks
    ''' radAutoShut2 and copies the hour and minute into the combo boxes; any other value leaves the
    ''' controls unchanged. An empty table makes Rows(0) throw, which shows message s0051 and leaves
    ''' the autoshut fields Nothing.
    ''' </summary>
    Private Sub GetAutoShutSetting()
        Try

            Try
                Dim SC = New SQLiteCommand
                SC.Connection = cn
                SC.CommandType = CommandType.Text
                SC.CommandText = "Select * From tbl_AutoShut"

                Dim SDA = New SQLiteDataAdapter
                Dim ds = New DataSet

                SDA.SelectCommand = SC
                ' Fill opens cn itself if it is closed and closes it again afterwards.
                SDA.Fill(ds)

                autoshut_type = ds.Tables(0).Rows(0)(0).ToString
                autoshut_hour = ds.Tables(0).Rows(0)(1).ToString
                autoshut_min = ds.Tables(0).Rows(0)(2).ToString

                If (autoshut_type = "DISABLE") Then
                    radAutoShut3.Checked = True
                ElseIf autoshut_type = "HOURS" Then

                    radAutoShut2.Checked = True

                    cmbAutoShutHour.Text = autoshut_hour
                    cmbAutoMin.Text = autoshut_min

                End If
            Catch ex As Exception
                MessageBox.Show(resources1.GetString("s0051"), resources1.GetString("s0050"))
            End Try

        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Restores the devices saved by the last search at startup. Column 0 holds the value
    ''' SearchAndSave inserted first (its host argument). Column 1, the IP, becomes SubItems(1),
    ''' which OpenNASControlPageToolStripMenuItem_Click reads to build the URL.
    ''' </summary>
    Private Sub FillSearchedDevice()
        Try
            Dim SC = New SQLiteCommand
            SC.CommandType = CommandType.Text
            SC.Connection = cn
            SC.CommandText = "select * from tbl_SearchedDevice"

            Dim SDA = New SQLiteDataAdapter
            SDA.SelectCommand = SC
            Dim DS = New DataSet
            SDA.Fill(DS)

            If DS.Tables.Count > 0 Then
                If DS.Tables(0).Rows.Count > 0 Then

                    For i As Integer = 0 To DS.Tables(0).Rows.Count - 1
                        Dim host As String = DS.Tables(0).Rows(i).Item(0).ToString

                        Dim it As String() = New String() {host, DS.Tables(0).Rows(i).Item(1).ToString, DS.Tables(0).Rows(i).Item(2).ToString}
                        Dim item = New ListViewItem(it(0))
                        item.SubItems.Add(it(1))
                        item.SubItems.Add(it(2))
                        lstdevice.Items.Add(item)

                    Next
                End If

            End If

        Catch ex As Exception
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Aborts the search only when its state is exactly Running; in every case it then tries to
    ''' hide the progress bar. A trSearch of Nothing lands in the Catch.
    ''' </summary>
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Try
            If trSearch.ThreadState = ThreadState.Running Then
                trSearch.Abort()
                trSearch = Nothing
            End If
        Catch ex As Exception
        End Try
        Try
            Me.Invoke(New DisableProgress(AddressOf HideBar))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the search: a Running thread is suspended and the bar hidden, and a Suspended thread
    ''' is resumed and the bar shown again. Other states do nothing.
    ''' </summary>
    Private Sub btnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If trSearch.ThreadState = ThreadState.Running Then
            trSearch.Suspend()
            Try
                Me.Invoke(New DisableProgress(AddressOf HideBar))
            Catch ex As Exception
            End Try
        ElseIf trSearch.ThreadState = ThreadState.Suspended Then
            trSearch.Resume()
            Try
                Me.Invoke(New DisableProgress(AddressOf ShowBar))
            Catch ex As Exception
            End Try
        End If
    End Sub

#Region "#ServerDrive"

    Private Sub mnuIcons1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIcons.Click
        ' BeginUpdate and EndUpdate hold the repaint so the view switch draws once; the other view
        ' menu handlers follow the same pattern.
        dgvResult.BeginUpdate()
        dgvResult.View = View.LargeIcon
        dgvResult.EndUpdate()
    End Sub

    Private Sub mnuList1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuList.Click
        dgvResult.BeginUpdate()
        dgvResult.View = View.List
        dgvResult.EndUpdate()
    End Sub

    Private Sub mnuDetails1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDetails.Click
        dgvResult.BeginUpdate()
        dgvResult.View = View.Details
        dgvResult.EndUpdate()
    End Sub

    Private Sub mnuThumbnails_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuThumbnails.Click
        dgvResult.BeginUpdate()
        dgvResult.View = View.SmallIcon
        dgvResult.EndUpdate()
    End Sub

    Private Sub mnuTiles1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTiles.Click
        dgvResult.BeginUpdate()
        dgvResult.View = View.Tile
        dgvResult.EndUpdate()
    End Sub
    ''' <summary>
    ''' Puts the selected items on the clipboard as a file drop. SubItems(1) of each selected item
    ''' must hold a full file path. With no selection, fileList is an empty array, not Nothing, so
    ''' an empty drop is still placed on the clipboard.
    ''' </summary>
    Public Sub CopyToClipboard(ByVal cut As Boolean)

        Dim fileList As String()
        fileList = New String(dgvResult.SelectedItems.Count - 1) {}
        For i As Integer = 0 To dgvResult.SelectedItems.Count - 1
            fileList(i) = dgvResult.SelectedItems(i).SubItems(1).Text
        Next

        If Not fileList Is Nothing Then
            'create the DataObject for this operation
            Dim clipData As New DataObject(DataFormats.FileDrop, fileList)
            'create the DropEffect memory stream with the effect that we want
            Dim dropEffect = New MemoryStream(4)

            ' A 4-byte little-endian value, 2 when cut is True and 5 otherwise, stored as
            ' "Preferred DropEffect". The Windows shell reads this format on paste to choose
            ' between moving and copying.
            Dim moveEffect As Byte() = New Byte(3) {}

            moveEffect(0) = CByte(IIf(cut, 2, 5))
            moveEffect(1) = 0
            moveEffect(2) = 0
            moveEffect(3) = 0

            dropEffect.Write(moveEffect, 0, moveEffect.Length)

            clipData.SetData("Preferred DropEffect", dropEffect)

            Clipboard.SetDataObject(clipData)
        End If
    End Sub

    ''' <summary>
    ''' Uses only the first selected device: it builds an http URL from the IP column and opens it
    ''' in the default browser. With no selection it shows message s0005.
    ''' </summary>
    Private Sub OpenNASControlPageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenNASControlPageToolStripMenuItem.Click
        If lstdevice.SelectedItems.Count > 0 Then
            Dim name As String = "http://" & lstdevice.SelectedItems(0).SubItems(1).Text
            System.Diagnostics.Process.Start(name)
        Else
            MessageBox.Show(resources1.GetString("s0005"), resources1.GetString("s0050"))
        End If
    End Sub

#End Region

    Private Sub btnView3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView3.Click
        viewMenu.Show(btnView3, New Point(0, btnView3.Height))
    End Sub
End Class
