' Collects a schedule's source, destination, frequency, start date and time, and share
' credentials, then inserts one row into tbl_Backup, or into tbl_hotsync when cboType is at index
' 1. The caller sets _IP before showing the dialog, because Load builds the destination prefix
' from it. Frequencies maps the cboFrequency index to the stored FrequncyType, so the combo's
' items must stay in the same order. The dialog returns OK only after the insert succeeds.
Imports System.Data.SQLite

''' <summary>
''' Adds one advanced backup (tbl_Backup) or hot sync (tbl_hotsync) schedule for the device _IP.
''' </summary>
Public Class BackupSettings

    Public _IP As String
    Public _Host As String
    ''' <summary>
    ''' The FrequncyType values the schedule timers know, in the order of cboFrequency's items.
    ''' </summary>
    Private ReadOnly Frequencies As String() = {"Daily", "Week", "Month", "SelDay", "Selected Date"}

    Private Sub BackupSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Save rejects this exact prefix as if the destination were empty, so the user must add a
        ' folder after it.
        txtDestination.Text = "\\" & _IP & "\"
        cboFrequency.SelectedIndex = 0
        cboType.SelectedIndex = 0
        cboDirection.SelectedIndex = 0
        ' The run time defaults to the current hour and minute.
        nudHour.Value = Date.Now.Hour
        nudMinute.Value = Date.Now.Minute
    End Sub

    ''' <summary>
    ''' Lets go of the message boxes Mono made owned forms of this dialog, as frmLogin does.
    ''' </summary>
    Private Sub BackupSettings_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Array.ForEach(OwnedForms, Sub(f) f.Owner = Nothing)
    End Sub

    ''' <summary>
    ''' One handler serves both combos: the direction box is enabled only for hot sync, and the days
    ''' box only for the SelDay frequency.
    ''' </summary>
    Private Sub cboType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType.SelectedIndexChanged, cboFrequency.SelectedIndexChanged
        cboDirection.Enabled = (cboType.SelectedIndex = 1)
        nudDays.Enabled = (Frequencies(cboFrequency.SelectedIndex) = "SelDay")
    End Sub

    ''' <summary>
    ''' Saves the schedule with Status 'Y'; rundate is the date's short date text and runtime is
    ''' H:mm (for example "9:05"), the forms the timers compare with.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim title As String = New System.ComponentModel.ComponentResourceManager(GetType(frmNewmain)).GetString("s0050")
        If txtSource.Text.Trim = "" Then
            MessageBox.Show("Please enter the source folder.", title)
            Exit Sub
        End If
        If txtDestination.Text.Trim = "" Or txtDestination.Text.Trim = "\\" & _IP & "\" Then
            MessageBox.Show("Please enter the destination folder.", title)
            Exit Sub
        End If
        Dim freq As String = Frequencies(cboFrequency.SelectedIndex)
        ' This one list gives both the column names and the parameter names: prefixing "@" and
        ' replacing each comma with ",@" turns "SourcePath,DestinationPath" into
        ' "@SourcePath,@DestinationPath". Each name added here needs a matching AddWithValue
        ' below.
        Dim columns As String = "SourcePath,DestinationPath,FrequncyType,AfterDay,SelectedDate,rundate,runtime,Suser,SPassword,Duser,DPassword"
        Dim cmd As New SQLiteCommand
        cmd.Connection = cn
        cmd.CommandType = CommandType.Text
        If cboType.SelectedIndex = 1 Then
            ' A hot sync row also stores the direction text and the fixed action 'Scheduled'.
            cmd.CommandText = "insert into tbl_hotsync(" & columns & ",Direction,Action,status) values(@" & columns.Replace(",", ",@") & ",@Direction,'Scheduled','Y')"
            cmd.Parameters.AddWithValue("@Direction", cboDirection.Text)
        Else
            cmd.CommandText = "insert into tbl_Backup(" & columns & ",Status) values(@" & columns.Replace(",", ",@") & ",'Y')"
        End If
        cmd.Parameters.AddWithValue("@SourcePath", txtSource.Text.Trim)
        cmd.Parameters.AddWithValue("@DestinationPath", txtDestination.Text.Trim)
        cmd.Parameters.AddWithValue("@FrequncyType", freq)
        ' AfterDay and SelectedDate are stored empty unless their frequency is the one chosen.
        cmd.Parameters.AddWithValue("@AfterDay", If(freq = "SelDay", nudDays.Value.ToString, ""))
        cmd.Parameters.AddWithValue("@SelectedDate", If(freq = "Selected Date", dtpDate.Value.ToShortDateString, ""))
        cmd.Parameters.AddWithValue("@rundate", dtpDate.Value.ToShortDateString)
        cmd.Parameters.AddWithValue("@runtime", CInt(nudHour.Value) & ":" & CInt(nudMinute.Value).ToString("00"))
        cmd.Parameters.AddWithValue("@Suser", txtSourceUser.Text)
        cmd.Parameters.AddWithValue("@SPassword", txtSourcePassword.Text)
        cmd.Parameters.AddWithValue("@Duser", txtDestinationUser.Text)
        cmd.Parameters.AddWithValue("@DPassword", txtDestinationPassword.Text)
        Try
            ' The connection is shared, so it is opened only when closed and is closed again in
            ' Finally.
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            cmd.ExecuteNonQuery()
            ' Setting DialogResult closes the modal dialog; on an error it stays open and shows
            ' the message.
            DialogResult = DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.Message, title)
        Finally
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Sub
End Class
