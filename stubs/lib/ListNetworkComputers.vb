' Stands in for the outside ListNetworkComputers library (NetworkBrowser): a small replacement written from the callers in src/.
Imports System.Net.NetworkInformation

Namespace ListNetworkComputers

    Public Class NetworkBrowser

        Public Function GetMacAddress(ByVal ip As String) As String
            Return ArpLookup(ip)
        End Function

        Public Function GetMacAddress1(ByVal ip As String) As String
            Return ArpLookup(ip)
        End Function

        ' One ping fills the ARP table; the address is then read from /proc/net/arp as "00-50-C2-2B-D0-01", or "" when none.
        Private Shared Function ArpLookup(ByVal ip As String) As String
            Try
                Using p As New Ping
                    p.Send(ip, 1000)
                End Using
            Catch ex As Exception

            End Try
            Try
                For Each line As String In File.ReadAllLines("/proc/net/arp")
                    Dim cols() As String = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                    If cols.Length >= 4 AndAlso cols(0) = ip AndAlso cols(3) <> "00:00:00:00:00:00" Then Return cols(3).Replace(":", "-").ToUpper
                Next
            Catch ex As Exception

            End Try
            Return ""
        End Function
    End Class

End Namespace
