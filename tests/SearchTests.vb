Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' The device search: automatic and manual search of the NAS stand-in, the saved devices, the
''' device-list sort, and the rules under them (address checks, range steps, the duplicate rule,
''' the three discovery reply formats).
''' </summary>
Public Class SearchTests
    Private Const NasMac As String = "00-50-C2-2B-D0-01"
    ''' <summary>
    ''' The rows are inserted out of address order (9, 2, 7), so the sort test sees a real
    ''' reordering.
    ''' </summary>
    Private Const SavedRows As String = "insert into tbl_SearchedDevice values('beta','10.77.0.9','00-B3-F6-00-00-09'),('Alpha','10.77.0.2','00-50-C2-2B-D0-01'),('gamma','10.77.0.7','00-B3-F6-00-00-07')"

    Private Shared Function Rows(ByVal h As Harness) As String()
        Return h.Form.lstdevice.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "|" & i.SubItems(1).Text & "|" & i.SubItems(2).Text).ToArray()
    End Function

    Private Shared Function Saved(ByVal where As String) As Integer
        ' The condition is pasted into the SQL as it stands, and the result counts the matching
        ' rows.
        Return Harness.Sql("select * from tbl_SearchedDevice where " & where).Rows.Count
    End Function

    <Fact>
    Public Sub AutomaticSearchListsAndSavesTheNasOnce()
        Using h As New Harness()
            Assert.True(h.Field("RadAuto").Checked)
            h.Field("BtnStart").PerformClick()
            ' Automatic mode is the default; the NAS must appear within 10 seconds.
            Assert.True(Harness.WaitFor(Function() Rows(h).Contains("SYBERNAS|10.77.0.2|" & NasMac), 10))
            ' The NAS answers all three probes; later replies must not add or save it again.
            Harness.Pump(1.5)
            Assert.Equal({"SYBERNAS|10.77.0.2|" & NasMac}, Rows(h))
            Assert.Equal(1, Saved("DeviceName='SYBERNAS' and IPAddress='10.77.0.2' and MacAdd='" & NasMac & "'"))
            ' Nothing else was saved either.
            Assert.Equal(1, Saved("1=1"))
        End Using
    End Sub

    <Fact>
    Public Sub ManualSearchRefusesBadAddressesThenPingsTheRange()
        Using h As New Harness()
            Dim txtStart As TextBox = h.Field("txtStartIP"), txtEnd As TextBox = h.Field("txtEndIP")
            Assert.Equal({"10.77.0.0", "10.77.0.255"}, {txtStart.Text, txtEnd.Text})
            h.Field("RadManul").Checked = True
            ' A last part of 300 is outside a byte and an end address with three parts is
            ' malformed; each refusal adds one message, s0001 then s0002.
            txtStart.Text = "10.77.0.300"
            h.Field("BtnStart").PerformClick()
            txtStart.Text = "10.77.0.1"
            txtEnd.Text = "10.77.0"
            h.Field("BtnStart").PerformClick()
            Assert.Equal({h.Form.resources1.GetString("s0001"), h.Form.resources1.GetString("s0002")}, h.Messages)
            ' Neither refusal started a search thread.
            Assert.Null(h.Field("trSearch"))
            txtEnd.Text = "10.77.0.3"
            ' Each Add sorts the list on the thread that adds, so the sorter sees a worker's Add.
            Dim ui As Threading.Thread = Threading.Thread.CurrentThread, offThread As Boolean
            ' The sorter returns 0, so it never reorders anything; it only records which thread
            ' called it.
            h.Form.lstdevice.ListViewItemSorter = Comparer(Of Object).Create(Function(a, b)
                                                                              offThread = offThread Or Threading.Thread.CurrentThread IsNot ui
                                                                              Return 0
                                                                          End Function)
            h.Field("BtnStart").PerformClick()
            Assert.True(Harness.WaitFor(Function() Not h.Field("trSearch").IsAlive, 15))
            Assert.Contains("SYBERNAS|10.77.0.2|" & NasMac, Rows(h))
            ' Only the ping sweep lists this machine: it answers no probe and has no vendor MAC.
            Assert.Contains(Rows(h), Function(r) r.Split("|"c)(1) = "10.77.0.1")
            Assert.False(offThread)
            ' The end address is pinged too.
            Assert.Equal(3, h.Field("Pcnt"))
            ' A start above the end pings nothing and ends, while the NAS's replies are checked against the range.
            txtStart.Text = "10.77.0.3"
            txtEnd.Text = "10.77.0.1"
            h.Field("BtnStart").PerformClick()
            Assert.True(Harness.WaitFor(Function() Not h.Field("trSearch").IsAlive, 15))
            ' With the start above the end, no address is pinged.
            Assert.Equal(0, h.Field("Pcnt"))
        End Using
    End Sub

    <Fact>
    Public Sub SavedDevicesAreRestoredAtLoad()
        Using h As New Harness(setup:=SavedRows)
            Assert.Equal(3, h.Form.lstdevice.Items.Count)
            Assert.Contains("Alpha|10.77.0.2|" & NasMac, Rows(h))
            Assert.Contains("beta|10.77.0.9|00-B3-F6-00-00-09", Rows(h))
        End Using
    End Sub

    <Fact>
    Public Sub DeviceListSortsAscendingThenDescending()
        Using h As New Harness(setup:=SavedRows)
            h.CallPrivate("lstdevice_ColumnClick", h.Form.lstdevice, New ColumnClickEventArgs(1))
            ' The first click on the address column sorts ascending and the second sorts
            ' descending.
            Assert.Equal({"10.77.0.2", "10.77.0.7", "10.77.0.9"}, Rows(h).Select(Function(r) r.Split("|"c)(1)))
            h.CallPrivate("lstdevice_ColumnClick", h.Form.lstdevice, New ColumnClickEventArgs(1))
            Assert.Equal({"10.77.0.9", "10.77.0.7", "10.77.0.2"}, Rows(h).Select(Function(r) r.Split("|"c)(1)))
        End Using
    End Sub

    ''' <summary>
    ''' An address needs exactly four dot-separated numeric parts from 0 to 255.
    ''' </summary>
    <Theory>
    <InlineData("10.77.0.2", True)>
    <InlineData("10.77.0.256", False)>
    <InlineData("10.77.0", False)>
    <InlineData("10.77.0.2.1", False)>
    <InlineData("10.77.x.2", False)>
    Public Sub IsValidIPAddressNeedsFourByteParts(ByVal ip As String, ByVal valid As Boolean)
        Using h As New Harness(show:=False)
            Assert.Equal(valid, h.Form.IsValidIPAddress(ip))
        End Using
    End Sub

    <Theory>
    <InlineData("10.77.0.7", "10.77.0.8")>
    <InlineData("10.77.0.255", "10.77.1.0")>
    <InlineData("10.77.255.255", "10.78.0.0")>
    <InlineData("10.255.255.255", "11.0.0.0")>
    Public Sub NewIpCarriesIntoTheNextPart(ByVal ip As String, ByVal nextIp As String)
        Using h As New Harness(show:=False)
            Assert.Equal(nextIp, h.Form.newIp(ip))
        End Using
    End Sub

    <Theory>
    <InlineData("10.77.0.5", True)>
    <InlineData("10.77.0.1", True)>
    <InlineData("10.77.0.10", True)>
    <InlineData("10.77.0.11", False)>
    <InlineData("10.77.0.0", False)>
    Public Sub CheckIPrangeIncludesBothEnds(ByVal ip As String, ByVal inside As Boolean)
        Using h As New Harness(show:=False)
            Assert.Equal(inside, h.CallPrivate("checkIPrange", ip, "10.77.0.1", "10.77.0.10"))
        End Using
    End Sub

    <Fact>
    Public Sub SearchAndSaveStoresEachTripleOnce()
        Using h As New Harness(show:=False)
            ' A second call with the same name, address and MAC adds nothing.
            h.CallPrivate("SearchAndSave", "SYBERNAS", "10.77.0.2", NasMac)
            h.CallPrivate("SearchAndSave", "SYBERNAS", "10.77.0.2", NasMac)
            Assert.Equal(1, Saved("1=1"))
            ' A different MAC counts as a new device, so the same name and address are saved
            ' twice.
            h.CallPrivate("SearchAndSave", "SYBERNAS", "10.77.0.2", "00-B3-F6-00-00-02")
            Assert.Equal(2, Saved("DeviceName='SYBERNAS' and IPAddress='10.77.0.2'"))
        End Using
    End Sub

    <Theory>
    <InlineData(13210, "RDC&10.77.0.2&""NAS-RDC1""", "NAS-RDC1")>
    <InlineData(14675, "NAS-RDC", "NAS-RDC")>
    <InlineData(1211, "ipaddr=10.77.0.2&hostname=NAS-STOR&", "NAS-STOR")>
    Public Sub ListenersParseTheirReplyFormat(ByVal port As Integer, ByVal reply As String, ByVal name As String)
        Dim data() As Byte
        If port = 14675 Then
            ' 1, 0, 1, 0, the IPv4 address, the name in bytes 8 to 23, the workgroup from byte 24.
            data = New Byte(71) {}
            data(0) = 1
            data(2) = 1
            Call New Byte() {10, 77, 0, 2}.CopyTo(data, 4)
            Encoding.UTF8.GetBytes(reply).CopyTo(data, 8)
            Encoding.UTF8.GetBytes("WORKGROUP").CopyTo(data, 24)
        Else
            ' Port 1211 replies are encoded with UTF-7 here; the RDC reply on 13210 is encoded
            ' with UTF-8.
            data = If(port = 1211, Encoding.UTF7, Encoding.UTF8).GetBytes(reply)
        End If
        Using h As New Harness(), client As New UdpClient
            Dim row As String = name & "|10.77.0.2|" & NasMac
            ' Sends to this machine once per try and waits one second for the row, retrying for up
            ' to six seconds in case the listener is not bound yet.
            Assert.True(Harness.WaitFor(Function()
                                            client.Send(data, data.Length, "10.77.0.1", port)
                                            Return Harness.WaitFor(Function() Rows(h).Contains(row), 1)
                                        End Function, 6))
            ' The saved row has the NAS's MAC even though no reply contains one.
            Assert.Equal(1, Saved("DeviceName='" & name & "' and IPAddress='10.77.0.2' and MacAdd='" & NasMac & "'"))
        End Using
    End Sub
End Class
