Imports System
Imports System.Runtime.Remoting
Imports gCursor
Imports system.Threading
Imports System.Data.SQLite
Imports System.Management
Imports System.Windows.Forms
Partial Public Class frmNewmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The delegate types declared here have no users in this part of the class, so their role
    ''' depends on callers elsewhere.
    ''' </summary>
    Public Delegate Sub DelUpdateDatagridView(ByVal MsgString As String)
    Public Delegate Sub UpdateActiveList(ByVal host As String, ByVal workgroup As String)
    Public Delegate Sub ShowProgress()
    Public Delegate Sub DisableProgress()
    Public Delegate Sub UpdateProgressDelegate(ByVal item As BackupItem, ByVal status As BackupStatus, ByVal msg As String) 'added to update progress bar
    Public Delegate Sub SetCallbackAddRow(ByVal objects As String())
    Public Delegate Function StartSearch(ByVal hostname As String) As Integer
    Public Delegate Function ThreadAddDelegate(ByVal nInput1 As Integer, ByVal nInput2 As Integer) As Integer
    Private Delegate Sub delAddDevice(ByVal ip As String, ByVal host As String)

    ''' <summary>
    ''' Each branch first deletes every row and then inserts one, so a successful confirm leaves
    ''' exactly one row in tbl_AutoShut.
    ''' </summary>
    Private Sub btnAutoShutConfirm_Click(ByVal sender As System.Object, _
                                                  ByVal e As System.EventArgs) Handles btnAutoShutConfirm.Click


        If radAutoShut3.Checked = True Then 'disable
            Try
                Dim cm4 As SQLiteCommand = New SQLiteCommand
                cm4.Connection = cn
                cm4.CommandType = CommandType.Text
                cm4.CommandText = "Delete from tbl_AutoShut"
                ' The connection is shared by all handlers, so each step opens it only if it is
                ' closed and closes it again in Finally.
                If cn.State = ConnectionState.Closed Then
                    cn.Open()
                End If
                cm4.ExecuteNonQuery()

            Catch ex As Exception
                MessageBox.Show(resources1.GetString("s0051"), resources1.GetString("s0050"))
                ' If the delete fails, leaving here skips the insert, so the stored row and the
                ' fields keep their earlier values.
                Exit Sub
            Finally
                If cn.State = ConnectionState.Open Then
                    cn.Close()
                End If
            End Try
            Try

                Dim cm2 As SQLiteCommand = New SQLiteCommand
                cm2.Connection = cn
                cm2.CommandType = CommandType.Text
                ' A disabled setting is stored as its own row with a zero hour and minute, not as
                ' an empty table.
                cm2.CommandText = "Insert into tbl_AutoShut values('DISABLE','0','0')"
                If cn.State = ConnectionState.Closed Then
                    cn.Open()
                End If
                cm2.ExecuteNonQuery()
                ' Once the type is "DISABLE", the tick handler no longer compares counts, although
                ' timestart keeps growing.
                autoshut_type = "DISABLE"
                autoshut_hour = "0"
                autoshut_min = "0"
                MessageBox.Show(resources1.GetString("s0052"), resources1.GetString("s0050"))
            Catch ex As Exception
                MessageBox.Show(resources1.GetString("s0051"), resources1.GetString("s0050"))
            Finally
                If cn.State = ConnectionState.Open Then
                    cn.Close()
                End If
            End Try
        ElseIf radAutoShut2.Checked = True Then 'AUTO HOURS
            ' Only the hour box is checked here; an empty minute box is saved as it is and counts
            ' as no minutes in the countdown.
            If cmbAutoShutHour.Text = "" Then
                MessageBox.Show(resources1.GetString("s0053"), resources1.GetString("s0050"))
                Exit Sub
            End If
            Try
                Dim cm3 As SQLiteCommand = New SQLiteCommand
                cm3.Connection = cn
                cm3.CommandType = CommandType.Text
                cm3.CommandText = "Delete from tbl_AutoShut"
                If cn.State = ConnectionState.Closed Then
                    cn.Open()
                End If
                cm3.ExecuteNonQuery()

            Catch ex As Exception
                MessageBox.Show(resources1.GetString("s0051"), resources1.GetString("s0050"))
                Exit Sub
            Finally
                If cn.State = ConnectionState.Open Then
                    cn.Close()
                End If
            End Try
            Try
                Dim cm As SQLiteCommand = New SQLiteCommand
                cm.Connection = cn
                cm.CommandType = CommandType.Text
                cm.CommandText = "Insert into tbl_AutoShut values(@type,@hour,@min)"
                cm.Parameters.AddWithValue("@type", "HOURS")
                cm.Parameters.AddWithValue("@hour", cmbAutoShutHour.Text)
                cm.Parameters.AddWithValue("@min", cmbAutoMin.Text)
                If cn.State = ConnectionState.Closed Then
                    cn.Open()
                End If
                cm.ExecuteNonQuery()
                ' The fields change only after the insert, so a failed save leaves the countdown as
                ' it was.
                autoshut_hour = cmbAutoShutHour.Text
                autoshut_min = cmbAutoMin.Text
                autoshut_type = "HOURS"
                ' Resetting the tick count starts the countdown again from this confirm, not from
                ' when the timer was first enabled.
                timestart = 0
                MessageBox.Show(resources1.GetString("s0052"), resources1.GetString("s0050"))

            Catch ex As Exception
                MessageBox.Show(resources1.GetString("s0051"), resources1.GetString("s0050"))
            Finally
                If cn.State = ConnectionState.Open Then
                    cn.Close()
                End If
            End Try

        End If

    End Sub

    Private Sub tmrAutoshut_Tick(ByVal sender As System.Object, _
                                                ByVal e As System.EventArgs) Handles tmrAutoshut.Tick
        timestart = timestart + 1

        If autoshut_type = "HOURS" Then
            ' Late binding turns the hour into a number and Val the minute, which counts as 0 when
            ' empty: an hour of "2" and a minute of "30" give 2*60+30 = 150, so shutdown fires on
            ' the 150th tick.
            If timestart >= (autoshut_hour * 60 + Val(autoshut_min)) Then
                shutdownSystem()
            End If
        End If


    End Sub
    ''' <summary>
    ''' Returns True when the WMI call reports success (zero) and False otherwise, including when no
    ''' operating-system instance is returned.
    ''' </summary>
    Private Function shutdownSystem() As Boolean

        ' The timer is stopped before the modal dialog opens, so further ticks cannot start a
        ' second shutdown.
        tmrAutoshut.Enabled = False
        Dim mb4 As New myMessagebox(resources1.GetString("s0056"), resources1.GetString("s0050"))
        mb4.ShowDialog()

        Dim objWMIService As Object
        ' The moniker enables the Shutdown privilege, which the Win32Shutdown call below needs.
        objWMIService = GetObject("Winmgmts:{impersonationLevel=impersonate,(Debug,Shutdown)}")

        Dim objItem As Object

        Dim ReturnValue As Single
        For Each objItem In objWMIService.InstancesOf("Win32_OperatingSystem")
            ReturnValue = objItem.Win32Shutdown(12, 0)
            ' On failure the timer restarts, and timestart is still past the threshold, so the
            ' next tick tries the shutdown again.
            If ReturnValue Then
                Dim mb2 As New myMessagebox(resources1.GetString("s0057"), resources1.GetString("s0050"))
                mb2.Show()
                tmrAutoshut.Enabled = True
                Return False
            End If
            Return True
        Next
    End Function

    Private Sub tmrCheckMaximize_Tick(ByVal sender As System.Object, _
                                             ByVal e As System.EventArgs) Handles tmrCheckMaximize.Tick
        ' The check runs only while the window is minimized.
        If WindowState = FormWindowState.Minimized Then
            ' The timer is paused during the database work and restarted afterwards, so ticks
            ' cannot overlap while the query runs.
            tmrCheckMaximize.Stop()
            Try
                Dim sqlm As New SQLiteCommand
                sqlm.CommandType = CommandType.Text
                sqlm.Connection = cn
                sqlm.CommandText = "select * from tbl_DuplicateApp"
                If cn.State = ConnectionState.Closed Then
                    cn.Open()
                End If
                ' Reads the first column of the first row; with no rows the result is Nothing,
                ' which VB treats as "" in the next test, so nothing happens.
                Dim mode As String = sqlm.ExecuteScalar
                If mode <> "" Then
                    If mode = "1" Then
                        ' The flag is reset to "0" before the window is shown, so one request from
                        ' a second copy restores the window only once.
                        sqlm.CommandText = "update tbl_DuplicateApp set mode='0'"
                        sqlm.ExecuteNonQuery()
                        Me.Visible = True
                        Me.Opacity = 100
                        Me.Show()
                        Me.WindowState = FormWindowState.Maximized
                    End If
                End If
            Catch ex As Exception

            Finally
                If cn.State = ConnectionState.Open Then
                    cn.Close()
                End If
            End Try
            tmrCheckMaximize.Start()
        End If

    End Sub
End Class
