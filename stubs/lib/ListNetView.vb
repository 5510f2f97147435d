' Stands in for the outside ListNetView library (NetView): a small replacement written from the callers in src/; it runs net.exe view.
Imports System.Text.RegularExpressions

Namespace ListNetView

    Public Class NetView

        ' One row per Disk share that `net view \\host` lists; reached is True when net.exe exits with 0.
        Public Shared Function GetDomainList(ByVal host As String, ByRef reached As Boolean) As DataTable
            Dim tbl As New DataTable
            tbl.Columns.Add("ShareName")
            tbl.Columns.Add("Type")
            tbl.Columns.Add("Comment")
            reached = False
            Try
                Dim p As New Process
                p.StartInfo.FileName = "net.exe"
                p.StartInfo.Arguments = "view ""\\" & host.Replace("""", "") & """"
                p.StartInfo.RedirectStandardOutput = True
                p.StartInfo.UseShellExecute = False
                p.StartInfo.CreateNoWindow = True
                p.Start()
                Dim lines() As String = p.StandardOutput.ReadToEnd.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
                p.WaitForExit()
                reached = p.ExitCode = 0
                If Not reached Then Return tbl
                Dim listed As Boolean
                For Each line As String In lines
                    If line.StartsWith("---") Then
                        listed = True
                    ElseIf listed Then
                        Dim m As Match = Regex.Match(line, "^(.+?)\s+(Disk)(?:\s+(?:[A-Za-z]:|\(UNC\)))?(?:\s+(.*))?$")
                        If m.Success Then tbl.Rows.Add(m.Groups(1).Value.Trim, m.Groups(2).Value, m.Groups(3).Value.Trim)
                    End If
                Next
            Catch ex As Exception
                reached = False
            End Try
            Return tbl
        End Function
    End Class

End Namespace
