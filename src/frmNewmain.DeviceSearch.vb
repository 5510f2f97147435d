Imports System.Threading
Imports System.Net.NetworkInformation
Imports System.Net
Imports System.DirectoryServices
Imports System.Text
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Security.Permissions
Imports System.Windows.Forms
Imports System.Net.Sockets

Partial Public Class frmNewmain
    Inherits System.Windows.Forms.Form

    Private imgstatus As Boolean = False
    Private imgcounter As Integer = 1
    Dim uriString As String = "http://www.vendor.example/banner/slide.html"
    Public manual As Boolean = False
    Public dshotsync As New DataSet
    Public daTask As New System.Data.SQLite.SQLiteDataAdapter
    Public dsTask As New DataSet
    Public resources1 As New System.ComponentModel.ComponentResourceManager(GetType(frmNewmain))
    Private CancelSearch As Boolean = False
    Private networkBrowser As New ListNetworkComputers.NetworkBrowser
    Private safeAddDevice As delAddDevice = New delAddDevice(AddressOf AddDevice)
    Private myPool1 As New XYThreadPool

    Public Sub New()

        ' This call is required by the Windows Forms designer.
        InitializeComponent()
        ' The sorter is created after InitializeComponent because lstdevice exists only once the
        ' designer code has run; every later Items.Add goes through this sorter.
        lvwColumnSorter = New ListViewColumnSorter()
        ' Set the ListViewItemSorter property of the device list.
        lstdevice.ListViewItemSorter = lvwColumnSorter
    End Sub

    ''' <summary>
    ''' Blocks the calling thread for five seconds before returning the sum. For example,
    ''' ThreadAdd(2, 3) writes the thread's hash code to the console, waits, then returns 5.
    ''' </summary>
    Public Shared Function ThreadAdd(ByVal nInput1 As Integer, ByVal nInput2 As Integer) As Integer

        Console.WriteLine("This is thread " &
        Thread.CurrentThread.GetHashCode().ToString())
        Thread.Sleep(5000)
        ThreadAdd = nInput1 + nInput2

    End Function

    ''' <summary>
    ''' Receive loop for text announcements of the form RDC&amp;address&amp;name, handing each
    ''' address and name to AddDevice on the UI thread. The loop has no normal exit: it
    ''' runs until an exception ends it, and then it closes udpRDC.
    ''' </summary>
    Private Sub listenrdc1()

        Dim endpoint As System.Net.IPEndPoint
        Try


            udpRDC.EnableBroadcast = True

            ' The broadcast endpoint is only an initial value; each Receive call below replaces it
            ' with the sender's address and port, which are then written to the console.
            endpoint = New IPEndPoint(IPAddress.Parse("255.255.255.255"), 13210)
            Dim data() As Byte
            Dim sMsg As String
            Dim ip As String
            Dim hn As String
            Dim msgArray() As String
            Dim args() As Object
            While (True)

                data = udpRDC.Receive(endpoint)
                Console.WriteLine(endpoint.Address.ToString)
                Console.WriteLine(endpoint.Port.ToString)
                ' A message is used only if it starts with RDC and has at least three
                ' &-separated fields; any other message is skipped and the loop goes on.
                sMsg = System.Text.Encoding.UTF8.GetString(data)

                If sMsg.StartsWith("RDC") Then
                    If sMsg.Split("&"c).Length > 2 Then
                        msgArray = sMsg.Split("&"c)
                        Console.WriteLine(sMsg)
                        Console.WriteLine(msgArray(0))
                        Console.WriteLine(msgArray(1))
                        Console.WriteLine(msgArray(2))
                        ip = msgArray(1)
                        hn = msgArray(2)
                        If hn.StartsWith("""") Then
                            hn = hn.Replace("""", "")
                        End If
                        ' The element order must match AddDevice(ip, host). Invoke blocks
                        ' this thread until the UI thread has processed the device.
                        args = New Object(1) {ip.Trim, hn.Trim}

                        Me.Invoke(safeAddDevice, args)

                    End If

                End If

            End While
        Catch ex As Exception
            If Not udpRDC Is Nothing Then
                udpRDC.Close()

            End If
        End Try

    End Sub

    ''' <summary>
    ''' Binary announcement listener bound to local port 14675. It decodes an IPv4 address and a
    ''' host name from each packet and passes them to AddDevice on the UI thread. Like
    ''' listenrdc1, it ends only through an exception, which closes the socket.
    ''' </summary>
    Private Sub listenrdc()
        Dim endpoint As System.Net.IPEndPoint

        Try
            udp = New UdpClient(14675)
            udp.EnableBroadcast = True

            endpoint = New IPEndPoint(IPAddress.Parse("255.255.255.255"), 14675)
            Dim data() As Byte
            Dim sMsg As String
            Dim ip As String
            Dim hn As String
            Dim hnlen As Int32
            Dim args() As Object
            While (True)

                ReDim data(71)

                data = udp.Receive(endpoint)

                sMsg = ""
                ' A packet too short for the name and workgroup fields is skipped.
                If data.Length >= 39 AndAlso data(0) = 1 AndAlso data(2) = 1 Then
                    ip = data(4).ToString + "." + data(5).ToString + "." + data(6).ToString + "." + data(7).ToString
                    Dim i As Int32
                    hnlen = 0
                    i = 0
                    ' The name field is bytes 8 to 23 and ends at the first zero byte. For
                    ' example, N, A, S, 0 gives hnlen 3, and a field with no zero byte gives hnlen
                    ' 16.
                    For i = 8 To 23
                        If data(i) > 0 Then
                            hnlen = hnlen + 1
                        Else
                            Exit For
                        End If
                    Next

                    hn = System.Text.Encoding.UTF8.GetString(data, 8, hnlen).Trim()
                    Dim wg As String = System.Text.Encoding.UTF8.GetString(data, 24, 15).Trim()
                    args = New Object(1) {ip, hn}
                    Me.Invoke(safeAddDevice, args)

                End If

            End While


        Catch ex As Exception
            If Not udp Is Nothing Then
                udp.Close()

            End If
        End Try

    End Sub

    ''' <summary>
    ''' The panel buttons keep exactly one of the four panels visible at a time.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        pnlSearch.Visible = True
        pnlSamba.Visible = False
        pnlFTP.Visible = False
        pnlAutoShut.Visible = False
    End Sub

    Private Sub btnSamba_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSamba.Click
        pnlSearch.Visible = False
        pnlSamba.Visible = True
        pnlFTP.Visible = False
        pnlAutoShut.Visible = False
    End Sub

    ''' <summary>
    ''' Opens the help file named by HelpProvider1.HelpNamespace, with this form as its owner.
    ''' </summary>
    Private Sub btnFTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFTP.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub btnSearch_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.MouseEnter
        ' Hover images are looked up by the language prefix in lang plus a suffix. A name missing
        ' from resources1 gives Nothing, which clears the button image.
        btnSearch.Image = CType(resources1.GetObject(lang & "_search_mouse"), Image)
    End Sub

    Private Sub btnSearch_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.MouseLeave
        btnSearch.Image = CType(resources1.GetObject(lang & "_search"), Image)

    End Sub

    Private Sub btnFTP_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFTP.MouseEnter
        btnFTP.Image = CType(resources1.GetObject(lang & "_help_mouse"), Image)
    End Sub

    Private Sub btnFTP_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFTP.MouseLeave
        btnFTP.Image = CType(resources1.GetObject(lang & "_help"), Image)
    End Sub

    Private Sub btnSamba_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSamba.MouseEnter
        btnSamba.Image = CType(resources1.GetObject(lang & "_samba_mouse"), Image)
    End Sub

    Private Sub btnSamba_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSamba.MouseLeave
        btnSamba.Image = CType(resources1.GetObject(lang & "_samba"), Image)
    End Sub

    Private Sub RadAuto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadAuto.CheckedChanged
        ' The address range panel can be edited only while manual mode is selected.
        If RadAuto.Checked Then
            pnlOpt.Enabled = False
        Else
            pnlOpt.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Starts a search thread for the selected mode. Any search thread still alive is aborted
    ''' first, so at most one search fills lstdevice at a time. Manual mode also checks both range
    ''' addresses before clearing the list.
    ''' </summary>
    Private Sub BtnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStart.Click
        If RadAuto.Checked Then
            If (trSearch Is Nothing) Then
                lstdevice.Items.Clear()

                trSearch = New Thread(AddressOf SearchComputers)

                trSearch.Start()
            Else
                If trSearch.IsAlive Then
                    trSearch.Abort()
                    trSearch = Nothing
                End If
                lstdevice.Items.Clear()
                trSearch = New Thread(AddressOf SearchComputers)

                trSearch.Start()
            End If
        ElseIf RadManul.Checked Then
            If (trSearch Is Nothing) Then
                ' Validation happens before the list is cleared, so an invalid address leaves the
                ' previous results on screen.
                If Not IsValidIPAddress(txtStartIP.Text) Then
                    MessageBox.Show(resources1.GetString("s0001"), resources1.GetString("s0050"))
                    Return

                End If

                If Not IsValidIPAddress(txtEndIP.Text) Then

                    MessageBox.Show(resources1.GetString("s0002"), resources1.GetString("s0050"))
                    Return
                End If
                lstdevice.Items.Clear()

                trSearch = New Thread(AddressOf ManualSearch)

                trSearch.Start()
            Else
                Try


                    If trSearch.IsAlive Then
                        Try
                            trSearch.Abort()
                        Catch tex As Exception

                        End Try
                        trSearch = Nothing
                    End If

                Catch ex As Exception

                End Try
                If Not IsValidIPAddress(txtStartIP.Text) Then
                    MessageBox.Show(resources1.GetString("s0001"), resources1.GetString("s0050"))
                    Return

                End If

                If Not IsValidIPAddress(txtEndIP.Text) Then

                    MessageBox.Show(resources1.GetString("s0002"), resources1.GetString("s0050"))
                    Return
                End If
                lstdevice.Items.Clear()
                trSearch = New Thread(AddressOf ManualSearch)

                trSearch.Start()

            End If
        End If
    End Sub

    Public Function IsValidIPAddress(ByVal strIPAddress As String) As Boolean
        '' Declare local variables.
        On Error GoTo L0
        Dim IPArray As Object
        Dim lowerBound As Long
        Dim upperBound As Long
        Dim x As Long
        Dim lCount As Long
        '' Ensure that the default return value is set to FALSE.
        IsValidIPAddress = False

        '' Split the IP address into individual components.
        IPArray = Split(strIPAddress, ".", -1, CompareMethod.Text)

        '' Test to see whether all four components of IP address
        '' are present.
        If IsArray(IPArray) Then

            '' Initialize local variables.
            lowerBound = LBound(IPArray)
            upperBound = UBound(IPArray)
            '' For each component, ensure that it contains an integer value
            '' that is between 0 and 255. Count the number of valid
            '' components.
            For x = lowerBound To upperBound
                lCount = lCount + 1
                IPArray(x) = CByte(IPArray(x))

            Next

            '' Test to ensure that we've found four valid IP address
            '' components.
            If lCount = 4 Then IsValidIPAddress = True
        End If
L0:
        Return IsValidIPAddress
    End Function

    ''' <summary>
    ''' The manual search runs on trSearch. It sets manual so that listener results outside the
    ''' typed range are dropped, runs SearchComputers, and then pings every address in the range
    ''' through myPool1. Finally it lists the hosts that answered and are not already shown.
    ''' </summary>
    Private Sub ManualSearch()
        manual = True
        Try
            ' UI calls go through Invoke because this method runs on a worker thread. A failed
            ' Invoke is ignored so that the search continues.
            Me.Invoke(New ShowProgress(AddressOf ShowBar))

        Catch ex As Exception

        End Try


        Try
            ' SearchComputers runs first while manual is True. Any exception it raises is
            ' swallowed, and the ping sweep still follows.
            SearchComputers()
        Catch ex As Exception

        End Try


        Try
            Me.Invoke(New ShowProgress(AddressOf ShowBar))

        Catch ex As Exception

        End Try
        Dim startip As String
        Dim endip As String
        Dim i As Integer
        startip = txtStartIP.Text
        endip = txtEndIP.Text
        Pcnt = 0
        Try
            ' Any pool left over from an earlier sweep is stopped before the pool is started again
            ' with the same arguments, 3 and 256.
            If myPool1.GetThreadCount > 0 Then
                myPool1.StopThreadPool()

                myPool1.StartThreadPool(3, 256)
            Else
                myPool1.StartThreadPool(3, 256)
            End If

            ' The end address is pinged too; a start above the end pings nothing.
            While IpNumber(startip) <= IpNumber(endip)

                Pcnt = Pcnt + 1
                Dim ip(0) As Object
                ip(0) = startip
                ' Each work item runs CheckStatus with the address as its only argument. The pool
                ' stores the result in m_oOutput, which is read back below.
                myPool1.InsertWorkItem("Add", New StartSearch(AddressOf CheckStatus), ip, True)

                startip = newIp(startip)

            End While

        Catch ex As Exception

        End Try

        Dim ItemHost As String
        Dim ItemHostNm As String
        Dim AddressIP As IPHostEntry
        Dim aItem As ListViewItem
        Dim Item2 As ListViewItem
        Dim MacA As String
        Dim arrItem1() As String
        ' Exactly Pcnt results are taken out of the pool. The inner loop spins until the next
        ' finished work item is available.
        For i = 0 To Pcnt - 1
            Try

                Dim temp As ThreadPoolWorkItem = Nothing
                While temp Is Nothing
                    temp = myPool1.ExtractWorkItem()
                End While
                ' An output of 1 means the ping succeeded. Any failure inside this iteration, such
                ' as name resolution throwing, skips only that address.
                If CInt(temp.m_oOutput) = 1 Then
                    ItemHost = temp.m_pInput(0).ToString
                    AddressIP = Dns.Resolve(ItemHost)
                    ItemHostNm = AddressIP.HostName
                    ' Addresses already listed by the SearchComputers pass are matched on column 1
                    ' and skipped.
                    If Not CheckExists(ItemHost) Then
                        ' When resolution returns only the address itself, the row is labelled
                        ' Unknown Device and the address goes in the second column, in the same
                        ' layout as the rows from AddDevice.
                        If ItemHostNm = ItemHost Then

                            MacA = networkBrowser.GetMacAddress(ItemHost)
                            arrItem1 = New String(2) {"Unknown Device", ItemHostNm, MacA}

                            aItem = New ListViewItem(arrItem1(0))

                            aItem.SubItems.Add(arrItem1(1))
                            aItem.SubItems.Add(arrItem1(2))

                            Me.Invoke(New MethodInvoker(Sub() lstdevice.Items.Add(aItem)))
                        Else
                            MacA = networkBrowser.GetMacAddress(ItemHost)
                            arrItem1 = New String(2) {ItemHostNm, ItemHost, MacA}

                            Item2 = New ListViewItem(arrItem1(0))

                            Item2.SubItems.Add(arrItem1(1))
                            Item2.SubItems.Add(arrItem1(2))
                            Me.Invoke(New MethodInvoker(Sub() lstdevice.Items.Add(Item2)))
                        End If


                    End If
                End If


            Catch ex As Exception

            End Try
        Next

        ' The pool is stopped once every queued result has been consumed.
        myPool1.StopThreadPool()

        Try
            Me.Invoke(New ShowProgress(AddressOf HideBar))

        Catch ex As Exception

        End Try

        manual = False
    End Sub

    ''' <summary>
    ''' Matches on column 1 only, which holds the address in every row this class adds.
    ''' </summary>
    Private Function CheckExists(ByVal Ip As String) As Boolean
        For i As Integer = 0 To lstdevice.Items.Count - 1
            If lstdevice.Items(i).SubItems(1).Text = Ip Then
                Return True
            End If
        Next

        Return False
    End Function

    Private Function checkIPrange(ByVal ip As String, ByVal startip As String, ByVal endip As String) As Boolean
        If ip = startip Then Return True
        If ip = endip Then Return True
        Do Until IpNumber(startip) >= IpNumber(endip)
            startip = newIp(startip)
            If startip = ip Then
                Return True
            End If
        Loop
        Return False
    End Function

    ''' <summary>
    ''' The address as one number, so that two addresses compare in order: 10.77.0.255 is below
    ''' 10.77.1.0.
    ''' </summary>
    Private Function IpNumber(ByVal ip As String) As Long
        Dim parts() As String = ip.Split("."c)
        Return ((CLng(parts(0)) * 256 + CLng(parts(1))) * 256 + CLng(parts(2))) * 256 + CLng(parts(3))
    End Function

    Public Function newIp(ByVal currip As String) As String

        ' Pending window messages are processed on every step, so stepping through a long range on
        ' the UI thread still lets the window repaint.
        Application.DoEvents()
        Dim ipA As Integer = Convert.ToInt32(currip.Substring(0, currip.IndexOf(".")))
        currip = currip.Substring(currip.IndexOf(".") + 1, currip.Length - currip.IndexOf(".") - 1)

        Dim ipB As Integer = Convert.ToInt32(currip.Substring(0, currip.IndexOf(".")))
        currip = currip.Substring(currip.IndexOf(".") + 1, currip.Length - currip.IndexOf(".") - 1)

        Dim ipC As Integer = Convert.ToInt32(currip.Substring(0, currip.IndexOf(".")))
        currip = currip.Substring(currip.IndexOf(".") + 1, currip.Length - currip.IndexOf(".") - 1)

        Dim ipD As Integer = Convert.ToInt32(currip)
        ipD = ipD + 1

        If ipD > 255 Then
            ipC = ipC + 1
            ipD = 0
        End If

        If ipC > 255 Then
            ipB = ipB + 1
            ipC = 0
            ipD = 0
        End If

        If ipB > 255 Then
            ipA = ipA + 1
            ipB = 0
            ipC = 0
            ipD = 0
        End If

        Return ipA.ToString + "." + ipB.ToString + "." + ipC.ToString + "." + ipD.ToString

    End Function

#Region "Check Computer"

    ''' <summary>
    ''' Sends one ping with a 10 millisecond timeout. It returns 1 or 0 rather than a Boolean
    ''' because ManualSearch reads the result back as an integer through CInt. Any exception, such
    ''' as an unknown host name, gives 0.
    ''' </summary>
    Public Shared Function CheckStatus(ByVal hostname As String) As Integer
        Try
            Application.DoEvents()

            Dim pingSender As Ping = New Ping()
            Dim reply As PingReply = pingSender.Send(hostname, 10)

            If reply.Status = IPStatus.Success Then
                Return 1
            Else

                Return 0
            End If

        Catch
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Does the same ping as CheckStatus but returns a Boolean, and gives False on any exception.
    ''' </summary>
    Private Function HostIsAlive(ByVal Host As String) As Boolean
        Try
            Application.DoEvents()

            Dim pingSender As Ping = New Ping()
            Dim reply As PingReply = pingSender.Send(Host, 10)

            If reply.Status = IPStatus.Success Then
                Return True
            Else

                Return False
            End If

        Catch
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Runs on the UI thread through safeAddDevice. It adds a row only when the device's hardware
    ''' address matches one of the accepted values. Rows that match an existing row in all three
    ''' columns are skipped. Each new row is also passed to SearchAndSave.
    ''' </summary>
    Private Sub AddDevice(ByVal ip As String, ByVal host As String)
        Try
            If manual Then
                ' While a manual search is running, announcements from outside the typed range are
                ' discarded here.
                If checkIPrange(ip, txtStartIP.Text, txtEndIP.Text) Then

                Else
                    Exit Sub
                End If
            End If
            ' A host name equal to the address means no name is known, so the row is labelled
            ' Unknown Device.
            If host = ip Then


                Dim MacA As String
                Try
                    ' A failed lookup leaves MacA empty. An empty string matches none of the
                    ' accepted values below, so that device is not listed.
                    MacA = networkBrowser.GetMacAddress1(ip)
                Catch ex As Exception
                    MacA = ""
                End Try
                ' The comparison is done in upper case, so a lower-case hyphenated address still
                ' matches. Addresses written with other separators do not match.
                If MacA.ToUpper = "00-50-C2-2B-D0-01" Or MacA.ToUpper.StartsWith("6A-B3-F4") Or MacA.ToUpper.StartsWith("6A-B3-F6") Or MacA.ToUpper.StartsWith("7A-B4-F5") Or MacA.ToUpper.StartsWith("7A-B4-F6") Or MacA.ToUpper.StartsWith("7A-B4-F7") Or MacA.ToUpper.StartsWith("7A-B4-F8") Or _
                                   MacA.ToUpper.StartsWith("00-B3-F6") Or MacA.ToUpper.StartsWith("00-B3-F4") Or MacA.ToUpper.StartsWith("00-B3-F5") Or MacA.ToUpper.StartsWith("00-B4-F5") Or MacA.ToUpper.StartsWith("00-B4-F6") Or MacA.ToUpper.StartsWith("00-B4-F7") Or MacA.ToUpper.StartsWith("00-B4-F8") _
                                   Or MacA.ToUpper = "00-00-60-00-00-01" Then


                    Dim arrItem() As String
                    arrItem = New String(2) {"Unknown Device", ip, MacA}
                    Dim aItem As ListViewItem

                    Dim flag As Boolean
                    Dim j As Integer = 0
                    For j = 0 To lstdevice.Items.Count - 1
                        ' A duplicate must match in all three columns, so the same address with a
                        ' different hardware address gets its own row.
                        If lstdevice.Items(j).SubItems(0).Text = "Unknown Device" And lstdevice.Items(j).SubItems(1).Text = ip And lstdevice.Items(j).SubItems(2).Text = MacA Then
                            flag = True
                            Exit For
                        End If
                    Next
                    If Not flag Then
                        aItem = New ListViewItem(arrItem(0))

                        aItem.SubItems.Add(arrItem(1))
                        aItem.SubItems.Add(arrItem(2))

                        lstdevice.Items.Add(aItem)
                        ' SearchAndSave is called only for rows that have just been added, so a
                        ' repeated announcement is not saved again.
                        SearchAndSave("Unknown Device", ip, MacA)
                    End If


                End If
            Else
                Dim MacA As String
                Try
                    MacA = networkBrowser.GetMacAddress1(ip)
                Catch ex As Exception
                    MacA = ""
                End Try

                If MacA.ToUpper = "00-50-C2-2B-D0-01" Or MacA.ToUpper.StartsWith("6A-B3-F4") Or MacA.ToUpper.StartsWith("6A-B3-F6") Or MacA.ToUpper.StartsWith("7A-B4-F5") Or MacA.ToUpper.StartsWith("7A-B4-F6") Or MacA.ToUpper.StartsWith("7A-B4-F7") Or MacA.ToUpper.StartsWith("7A-B4-F8") Or _
                 MacA.ToUpper.StartsWith("00-B3-F6") Or MacA.ToUpper.StartsWith("00-B3-F4") Or MacA.ToUpper.StartsWith("00-B3-F5") Or MacA.ToUpper.StartsWith("00-B4-F5") Or MacA.ToUpper.StartsWith("00-B4-F6") Or MacA.ToUpper.StartsWith("00-B4-F7") Or MacA.ToUpper.StartsWith("00-B4-F8") _
                 Or MacA.ToUpper = "00-00-60-00-00-01" Then

                    Dim i As Integer = 0
                    Dim flag As Boolean
                    For i = 0 To lstdevice.Items.Count - 1
                        ' The same three-column duplicate check is used here, with the announced
                        ' host name in place of Unknown Device.
                        If lstdevice.Items(i).SubItems(0).Text = host And lstdevice.Items(i).SubItems(1).Text = ip And lstdevice.Items(i).SubItems(2).Text = MacA Then
                            flag = True
                            Exit For
                        End If
                    Next
                    Dim args(2) As String
                    args(0) = host
                    args(1) = ip
                    args(2) = MacA
                    Dim aItem As ListViewItem
                    If Not flag Then
                        aItem = New ListViewItem(args(0))

                        aItem.SubItems.Add(args(1))
                        aItem.SubItems.Add(args(2))
                        lstdevice.Items.Add(aItem)
                        SearchAndSave(host, ip, MacA)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Called through Invoke from the search thread, because ProgressBar1 belongs to the UI thread.
    ''' </summary>
    Private Sub ShowBar()
        ProgressBar1.Visible = True
    End Sub

    Private Sub HideBar()
        ProgressBar1.Visible = False
    End Sub

End Class
