' Stands in for Windows' net.exe: `net view \\HOST` and `net use` over the shares that \\HOST maps
' to under MONO_IOMAP (/HOST/<share>, with an optional /HOST/users file of name:password lines).
' Connections are recorded in syberex-net-use.txt in the temp folder; errors go to standard error
' with exit code 2, as net.exe does.
Imports System.Net

Module modNet
    ReadOnly strStateFile As String = Path.Combine(Path.GetTempPath, "syberex-net-use.txt")

    Function Main(ByVal args() As String) As Integer
        Dim lstArgs = args.Select(Function(a) a.Trim(""""c)).ToList
        Dim lstSwitches = lstArgs.Skip(1).Where(Function(a) a.StartsWith("/")).Select(Function(a) a.ToLower).ToList
        Dim lstValues = lstArgs.Skip(1).Where(Function(a) Not a.StartsWith("/")).ToList
        Dim strCommand = If(lstArgs.Count > 0, lstArgs(0).ToLower, "")
        Dim lstConnections = If(File.Exists(strStateFile), File.ReadAllLines(strStateFile).ToList, New List(Of String))
        ' With "*" as the first value this stub acts only on /delete, clearing every recorded
        ' connection, and otherwise just reports success; net.exe instead connects a following
        ' share path to the next free drive letter.
        If strCommand = "use" AndAlso lstValues.Count > 0 AndAlso lstValues(0) = "*" Then
            If lstSwitches.Contains("/delete") Then lstConnections.Clear()
        ElseIf (strCommand = "use" Or strCommand = "view") AndAlso lstValues.Count > 0 Then
            Dim strHost = lstValues(0).TrimStart("\"c, "/"c).Split("\"c, "/"c)(0)
            Dim strFolder = FindHostFolder(strHost)
            If strFolder IsNot Nothing Then strHost = Path.GetFileName(strFolder)
            Dim strKey = DeviceKey(strHost)
            If lstSwitches.Contains("/delete") Then
                lstConnections.RemoveAll(Function(c) c.Split(ControlChars.Tab)(0) = strKey)
            Else
                If strFolder Is Nothing Then Return Fail(53, "The network path was not found.")
                Dim strUsers = Path.Combine(strFolder, "users")
                If strCommand = "view" Then
                    If File.Exists(strUsers) AndAlso Not lstConnections.Any(Function(c) c.Split(ControlChars.Tab)(0) = strKey) Then Return Fail(5, "Access is denied.")
                    Console.WriteLine("Shared resources at " & strHost)
                    Console.WriteLine()
                    Console.WriteLine("Share name  Type  Used as  Comment")
                    Console.WriteLine(New String("-"c, 79))
                    For Each strShare In Directory.GetDirectories(strFolder).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(n) n)
                        Console.WriteLine(strShare.PadRight(Math.Max(12, strShare.Length + 2)) & "Disk")
                    Next
                    Console.WriteLine()
                    Console.WriteLine("The command completed successfully.")
                    Return 0
                End If
                Dim strUser = lstArgs.Skip(1).Where(Function(a) a.ToLower.StartsWith("/user:")).Select(Function(a) a.Substring(6)).FirstOrDefault
                Dim strPassword = If(lstValues.Count > 1, lstValues(1), "")
                If File.Exists(strUsers) AndAlso Not File.ReadAllLines(strUsers).Any(Function(l) l.Trim = strUser & ":" & strPassword) Then
                    Return Fail(86, "The specified network password is not correct.")
                End If
                lstConnections.Add(strKey & ControlChars.Tab & lstValues(0) & ControlChars.Tab & strUser)
            End If
        End If
        ' A bare "net use" only rewrites the state file and prints success here, whereas net.exe
        ' lists the current connections.
        File.WriteAllLines(strStateFile, lstConnections)
        Console.WriteLine("The command completed successfully.")
        Return 0
    End Function

    ' The folder \\HOST maps to. Host names are case-insensitive (MONO_IOMAP in Mono 6.8 maps only
    ' backslashes), and Mono hands an unquoted \\HOST\SHARE over as \HOSTSHARE.
    Private Function FindHostFolder(ByVal strHost As String) As String
        Dim arrFolders = Directory.GetDirectories("/")
        Dim strFolder = arrFolders.FirstOrDefault(Function(d) String.Equals(Path.GetFileName(d), strHost, StringComparison.OrdinalIgnoreCase))
        If strFolder Is Nothing Then strFolder = arrFolders.FirstOrDefault(Function(d) strHost.StartsWith(Path.GetFileName(d), StringComparison.OrdinalIgnoreCase) AndAlso IsShare(d, strHost.Substring(Path.GetFileName(d).Length)))
        Return strFolder
    End Function

    Private Function IsShare(ByVal strFolder As String, ByVal strShare As String) As Boolean
        Return strShare.ToUpper = "IPC$" OrElse (strShare <> "" AndAlso Directory.Exists(strFolder & "/" & strShare))
    End Function

    ' The device behind a host name or IP: its IPv4 address when the name resolves, else the name.
    Private Function DeviceKey(ByVal strHost As String) As String
        Try
            Return Dns.GetHostAddresses(strHost).First(Function(a) a.AddressFamily = Sockets.AddressFamily.InterNetwork).ToString
        Catch ex As Exception
            Return strHost.ToUpper
        End Try
    End Function

    Private Function Fail(ByVal intError As Integer, ByVal strMessage As String) As Integer
        Console.Error.WriteLine("System error " & intError & " has occurred.")
        Console.Error.WriteLine()
        Console.Error.WriteLine(strMessage)
        Console.Error.WriteLine()
        Return 2
    End Function
End Module
