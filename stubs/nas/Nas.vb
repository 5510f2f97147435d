' Stands in for a NAS device on the LAN: answers the three discovery probes of SearchComputers
' (frmNewmain.LoadAndClose.vb) the way listenrdc1, listenrdc and listenStorlink parse the replies.
' Usage: nas IP NAME WORKGROUP SHAREFOLDER [rdc|rdc1|storlink|all]
' SHAREFOLDER holds one sub-folder per share and optionally a file users (name:password per line).
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module modNas
    Dim ipNas As IPAddress
    Dim strName As String
    Dim strWorkgroup As String

    Sub Main(ByVal args() As String)
        ipNas = IPAddress.Parse(args(0))
        strName = args(1)
        strWorkgroup = args(2)
        Dim strProtocol As String = If(args.Length > 4, args(4).ToLower, "all")
        Dim lstThreads As New List(Of Thread)
        If strProtocol = "all" Or strProtocol = "rdc1" Then
            Dim udpRdc1 = OpenPort(13210)
            lstThreads.Add(New Thread(Sub() ListenRdc1(udpRdc1)))
        End If
        If strProtocol = "all" Or strProtocol = "rdc" Then
            Dim udpRdc = OpenPort(14675)
            lstThreads.Add(New Thread(Sub() ListenRdc(udpRdc)))
        End If
        If strProtocol = "all" Or strProtocol = "storlink" Then
            Dim udpStorlink = OpenPort(1212)
            lstThreads.Add(New Thread(Sub() ListenStorlink(udpStorlink)))
        End If
        For Each trListen In lstThreads
            trListen.Start()
        Next
        ' The ports are bound: stubs/lan waits for this line.
        Console.WriteLine("NAS " & strName & " (" & strWorkgroup & ") at " & args(0) & " answering " & strProtocol & ", shares in " & args(3))
        For Each trListen In lstThreads
            trListen.Join()
        Next
    End Sub

    Private Function OpenPort(ByVal port As Integer) As UdpClient
        Dim udp As New UdpClient(New IPEndPoint(IPAddress.Any, port))
        udp.EnableBroadcast = True
        Return udp
    End Function

    ' Port 13210: "RDC&<ip>&<name>" in UTF-8 back to the sender's address and port.
    Private Sub ListenRdc1(ByVal udp As UdpClient)
        Dim endpoint As New IPEndPoint(IPAddress.Any, 0)
        Dim reply = Encoding.UTF8.GetBytes("RDC&" & ipNas.ToString & "&" & strName)
        While True
            Dim data = udp.Receive(endpoint)
            If data.Length > 0 AndAlso data(0) = 1 Then udp.Send(reply, reply.Length, endpoint)
        End While
    End Sub

    ' Port 14675: a 72-byte record (1, 0, 1, 0, IPv4, name in 8-23, workgroup in 24-38) to port
    ' 14675 of the sender. Records with byte 2 = 1 are replies, not probes.
    Private Sub ListenRdc(ByVal udp As UdpClient)
        Dim endpoint As New IPEndPoint(IPAddress.Any, 0)
        Dim reply(71) As Byte
        reply(0) = 1
        reply(2) = 1
        ipNas.GetAddressBytes.CopyTo(reply, 4)
        Dim bytName = Encoding.UTF8.GetBytes(strName)
        Array.Copy(bytName, 0, reply, 8, Math.Min(bytName.Length, 16))
        Dim bytWorkgroup = Encoding.UTF8.GetBytes(strWorkgroup)
        Array.Copy(bytWorkgroup, 0, reply, 24, Math.Min(bytWorkgroup.Length, 15))
        While True
            Dim data = udp.Receive(endpoint)
            If data.Length > 2 AndAlso data(0) = 1 AndAlso data(2) <> 1 Then
                udp.Send(reply, reply.Length, New IPEndPoint(endpoint.Address, 14675))
            End If
        End While
    End Sub

    ' Port 1212: "ipaddr=<ip>&hostname=<name>&" in UTF-7 to port 1211 of the sender.
    Private Sub ListenStorlink(ByVal udp As UdpClient)
        Dim endpoint As New IPEndPoint(IPAddress.Any, 0)
        Dim reply = Encoding.UTF7.GetBytes("ipaddr=" & ipNas.ToString & "&hostname=" & strName & "&")
        While True
            udp.Receive(endpoint)
            udp.Send(reply, reply.Length, New IPEndPoint(endpoint.Address, 1211))
        End While
    End Sub
End Module
