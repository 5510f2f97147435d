''' <summary>
''' The start: the database and its schema, and a second copy that asks the first to show itself.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub SecondCopyAsksTheFirstToShowItself()
        Dim db As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SybeRex.db")
        File.Delete(db)
        Using h As New Harness(show:=False, dbPath:=db)
            Assert.Equal("DISABLE", Harness.Sql("select ShutType from tbl_AutoShut").Rows(0)(0))
            Assert.Equal(16, Harness.Sql("select * from tbl_Backup").Columns.Count)
            Assert.Equal(18, Harness.Sql("select * from tbl_hotsync").Columns.Count)
            Dim second As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SybeRex.exe") & """") With {.UseShellExecute = False})
            Assert.True(second.WaitForExit(60000))
            Assert.Equal("1", Harness.Sql("select mode from tbl_DuplicateApp").Rows(0)(0))
            ' Mono under Xvfb cannot minimize a shown window, so the first copy waits minimized
            ' before its window is made.
            h.Form.WindowState = FormWindowState.Minimized
            h.CallPrivate("tmrCheckMaximize_Tick", Nothing, EventArgs.Empty)
            Assert.True(h.Form.Visible)
            Assert.Equal("0", Harness.Sql("select mode from tbl_DuplicateApp").Rows(0)(0))
        End Using
    End Sub

End Class
