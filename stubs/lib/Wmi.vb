' Stands in for WMI's GetObject("winmgmts:...") moniker, which Mono cannot bind: a small replacement written from the caller (shutdownSystem).
' It never shuts anything down: Win32Shutdown only writes the request to standard output.
Public Module Wmi

    ' Shadows Interaction.GetObject for unqualified calls; every path other than winmgmts: is handed on to it.
    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        If PathName IsNot Nothing AndAlso PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) Then Return New WmiService
        Return Interaction.GetObject(PathName, [Class])
    End Function

    Public Class WmiService
        Public Function InstancesOf(ByVal className As String) As Object
            If className.Equals("Win32_OperatingSystem", StringComparison.OrdinalIgnoreCase) Then Return New Object() {New WmiOperatingSystem}
            Return New Object() {}
        End Function
    End Class

    Public Class WmiOperatingSystem
        Public Function Win32Shutdown(ByVal flags As Integer, ByVal reserved As Integer) As Integer
            Console.Out.WriteLine("Win32Shutdown(" & flags & ", " & reserved & ")")
            Console.Out.Flush()
            Return 0
        End Function
    End Class

End Module
