''' <summary>
''' Asks for a user name and password and connects to the device with net use.
''' </summary>
Public Class frmLogin

    Public share As String
    Public IP As String
    Public hostname As String

    ''' <summary>
    ''' Connects to the device's IPC$ share; the form closes on success and shows net's output,
    ''' staying open, on failure. The password is quoted so an empty one is still passed.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim output As String = ""
        If RunNet("use ""\\" & IP & "\IPC$"" """ & txtPassword.Text.Replace("""", "") & """ /user:""" & txtUser.Text.Replace("""", "") & """", output) Then
            DialogResult = DialogResult.OK
            Close()
        Else
            MessageBox.Show(output, New System.ComponentModel.ComponentResourceManager(GetType(frmNewmain)).GetString("s0050"))
        End If
    End Sub

    ''' <summary>
    ''' Under Mono a message box shown over this dialog becomes its owned form; letting those go when
    ''' it closes keeps the finalizer of the undisposed dialog from laying it out after its font is gone.
    ''' </summary>
    Private Sub frmLogin_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Array.ForEach(OwnedForms, Sub(f) f.Owner = Nothing)
    End Sub

    ''' <summary>
    ''' Runs net.exe hidden with the given arguments and waits for it; output receives its standard
    ''' output followed by its error output. True when net.exe exits with 0, False when it fails
    ''' or cannot be started.
    ''' </summary>
    Public Shared Function RunNet(ByVal arguments As String, ByRef output As String) As Boolean
        Dim p As New Process
        p.StartInfo.FileName = "net.exe"
        p.StartInfo.Arguments = arguments
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.RedirectStandardError = True
        p.StartInfo.UseShellExecute = False
        p.StartInfo.CreateNoWindow = True
        p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        Try
            p.Start()
        Catch ex As Exception
            output = ex.Message
            Return False
        End Try
        Dim errorOutput = p.StandardError.ReadToEndAsync()
        output = p.StandardOutput.ReadToEnd() & errorOutput.Result
        p.WaitForExit()
        Return p.ExitCode = 0
    End Function
End Class
