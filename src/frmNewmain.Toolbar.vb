Imports System.Globalization
Imports System.Net.Mail
Imports System.Configuration

Partial Public Class frmNewmain
    Inherits System.Windows.Forms.Form

    Private closingNow As Boolean

    ''' <summary>
    ''' Raises FormClosing one at a time. Mono's Application.Exit, unlike .NET's, does not ignore a
    ''' call made while it closes the forms, so the Application.Exit in FormClosing recursed until
    ''' the stack overflowed.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        If closingNow Then Exit Sub
        closingNow = True
        Try
            MyBase.OnFormClosing(e)
        Finally
            closingNow = False
        End Try
    End Sub

    Private Sub btnAutoShut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutoShut.Click
        pnlSearch.Visible = False
        pnlSamba.Visible = False
        pnlFTP.Visible = False
        pnlAutoShut.Visible = True
    End Sub

    ''' <summary>
    ''' Steps lang to the next of the six languages, En after De, and shows the form in it.
    ''' </summary>
    Private Sub btnLanguageChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLanguageChange.Click
        Dim langs As String() = {"En", "Ja", "Zh", "Fr", "Es", "De"}
        Dim cultures As String() = {"en", "ja", "zh-CN", "fr", "es", "de"}
        Dim i As Integer = (Array.IndexOf(langs, lang) + 1) Mod langs.Length
        lang = langs(i)
        CultureManager1.UICulture = New CultureInfo(cultures(i))
        ApplyLanguage()
    End Sub

    Private Sub btnLanguageChange_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLanguageChange.MouseEnter
        btnLanguageChange.Image = CType(resources1.GetObject(lang & "_language_mouse"), Image)
    End Sub

    Private Sub btnLanguageChange_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLanguageChange.MouseLeave
        btnLanguageChange.Image = CType(resources1.GetObject(lang & "_language"), Image)
    End Sub

    ''' <summary>
    ''' Makes "New Folder", or "New Folder (2)" and so on when taken, in the listed folder, lists
    ''' the folder again and starts renaming the new row.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        If dgvResult.Tag = "" Then Exit Sub
        Dim name As String = "New Folder"
        Dim n As Integer = 1
        Try
            While Directory.Exists(dgvResult.Tag & "\" & name)
                n += 1
                name = "New Folder (" & n & ")"
            End While
            Directory.CreateDirectory(dgvResult.Tag & "\" & name)
        Catch ex As Exception
            MessageBox.Show(ex.Message, resources1.GetString("s0050"))
            Exit Sub
        End Try
        ' Lists on the worker after any running listing (a pending rename ends with one), so two
        ' listings never fill the list at once; the rename that listing ends is dropped.
        Do While BackgroundWorker1.IsBusy
            Application.DoEvents()
        Loop
        Refreshdata(dgvResult.Tag)
        Do While BackgroundWorker1.IsBusy
            Application.DoEvents()
        Loop
        For Each item As ListViewItem In dgvResult.Items
            If item.Text = name Then
                dgvResult.SelectedItems.Clear()
                item.Selected = True
                item.Focused = True
                RenameToolStripMenuItem_Click(sender, e)
                Exit For
            End If
        Next
    End Sub

    Private Sub dgvResult_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvResult.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Call ContextMenuStrip2_Opening(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Opens the double-clicked row when it is a folder or a drive.
    ''' </summary>
    Private Sub dgvResult_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvResult.MouseDoubleClick
        Dim item As ListViewItem = dgvResult.GetItemAt(e.X, e.Y)
        If item IsNot Nothing AndAlso item.SubItems(3).Text = "Folder" Then
            Refreshdata(item.SubItems(1).Text)
        End If
    End Sub

    ''' <summary>
    ''' Lists this computer's drives as folder rows; Tag stays "" as nothing is loaded.
    ''' </summary>
    Private Sub fillDrive()
        dgvResult.Items.Clear()
        dgvResult.Tag = ""
        For Each drive As String In Environment.GetLogicalDrives()
            Dim item As New ListViewItem(drive, 0)
            item.SubItems.AddRange(New String() {drive, "", "Folder", ""})
            dgvResult.Items.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' Mails the errors collected in Errmsg while the form was hidden to the recipient set in
    ''' appSettings; with no recipient set, nothing is sent.
    ''' </summary>
    Private Sub tmrmail_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrmail.Tick
        Dim settings = ConfigurationManager.AppSettings
        If Errmsg = "" Or settings("MailTo") = "" Then Exit Sub
        Try
            Dim smtp As New SmtpClient(settings("SmtpServer"), Val(settings("SmtpPort")))
            smtp.Send(settings("MailFrom"), settings("MailTo"), resources1.GetString("s0050"), Errmsg)
            Errmsg = ""
        Catch ex As Exception
        End Try
    End Sub

End Class
