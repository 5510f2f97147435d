<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BackupSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblType = New System.Windows.Forms.Label
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.lblSource = New System.Windows.Forms.Label
        Me.txtSource = New System.Windows.Forms.TextBox
        Me.lblDestination = New System.Windows.Forms.Label
        Me.txtDestination = New System.Windows.Forms.TextBox
        Me.lblFrequency = New System.Windows.Forms.Label
        Me.cboFrequency = New System.Windows.Forms.ComboBox
        Me.lblDays = New System.Windows.Forms.Label
        Me.nudDays = New System.Windows.Forms.NumericUpDown
        Me.lblDate = New System.Windows.Forms.Label
        Me.dtpDate = New System.Windows.Forms.DateTimePicker
        Me.lblTime = New System.Windows.Forms.Label
        Me.nudHour = New System.Windows.Forms.NumericUpDown
        Me.nudMinute = New System.Windows.Forms.NumericUpDown
        Me.lblDirection = New System.Windows.Forms.Label
        Me.cboDirection = New System.Windows.Forms.ComboBox
        Me.lblSourceUser = New System.Windows.Forms.Label
        Me.txtSourceUser = New System.Windows.Forms.TextBox
        Me.lblSourcePassword = New System.Windows.Forms.Label
        Me.txtSourcePassword = New System.Windows.Forms.TextBox
        Me.lblDestinationUser = New System.Windows.Forms.Label
        Me.txtDestinationUser = New System.Windows.Forms.TextBox
        Me.lblDestinationPassword = New System.Windows.Forms.Label
        Me.txtDestinationPassword = New System.Windows.Forms.TextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        CType(Me.nudDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(16, 23)
        Me.lblType.Name = "lblType"
        Me.lblType.TabIndex = 0
        Me.lblType.Text = "Backup type:"
        '
        'cboType
        '
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.FormattingEnabled = True
        Me.cboType.Items.AddRange(New Object() {"Advanced backup", "Hot sync"})
        Me.cboType.Location = New System.Drawing.Point(190, 20)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(300, 21)
        Me.cboType.TabIndex = 1
        '
        'lblSource
        '
        Me.lblSource.AutoSize = True
        Me.lblSource.Location = New System.Drawing.Point(16, 53)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.TabIndex = 2
        Me.lblSource.Text = "Source folder:"
        '
        'txtSource
        '
        Me.txtSource.Location = New System.Drawing.Point(190, 50)
        Me.txtSource.Name = "txtSource"
        Me.txtSource.Size = New System.Drawing.Size(300, 21)
        Me.txtSource.TabIndex = 3
        '
        'lblDestination
        '
        Me.lblDestination.AutoSize = True
        Me.lblDestination.Location = New System.Drawing.Point(16, 83)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.TabIndex = 4
        Me.lblDestination.Text = "Destination folder:"
        '
        'txtDestination
        '
        Me.txtDestination.Location = New System.Drawing.Point(190, 80)
        Me.txtDestination.Name = "txtDestination"
        Me.txtDestination.Size = New System.Drawing.Size(300, 21)
        Me.txtDestination.TabIndex = 5
        '
        'lblFrequency
        '
        Me.lblFrequency.AutoSize = True
        Me.lblFrequency.Location = New System.Drawing.Point(16, 113)
        Me.lblFrequency.Name = "lblFrequency"
        Me.lblFrequency.TabIndex = 6
        Me.lblFrequency.Text = "Frequency:"
        '
        'cboFrequency
        '
        Me.cboFrequency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFrequency.FormattingEnabled = True
        Me.cboFrequency.Items.AddRange(New Object() {"Daily", "Weekly", "Monthly", "Every few days", "On the selected date only"})
        Me.cboFrequency.Location = New System.Drawing.Point(190, 110)
        Me.cboFrequency.Name = "cboFrequency"
        Me.cboFrequency.Size = New System.Drawing.Size(180, 21)
        Me.cboFrequency.TabIndex = 7
        '
        'lblDays
        '
        Me.lblDays.AutoSize = True
        Me.lblDays.Location = New System.Drawing.Point(16, 143)
        Me.lblDays.Name = "lblDays"
        Me.lblDays.TabIndex = 8
        Me.lblDays.Text = "Every (days):"
        '
        'nudDays
        '
        Me.nudDays.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDays.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.nudDays.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDays.Location = New System.Drawing.Point(190, 140)
        Me.nudDays.Name = "nudDays"
        Me.nudDays.Size = New System.Drawing.Size(50, 21)
        Me.nudDays.TabIndex = 9
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(16, 173)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.TabIndex = 10
        Me.lblDate.Text = "First run date:"
        '
        'dtpDate
        '
        Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpDate.Location = New System.Drawing.Point(190, 170)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(110, 21)
        Me.dtpDate.TabIndex = 11
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.Location = New System.Drawing.Point(16, 203)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.TabIndex = 12
        Me.lblTime.Text = "Run time (hour, minute):"
        '
        'nudHour
        '
        Me.nudHour.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.nudHour.Location = New System.Drawing.Point(190, 200)
        Me.nudHour.Name = "nudHour"
        Me.nudHour.Size = New System.Drawing.Size(50, 21)
        Me.nudHour.TabIndex = 13
        '
        'nudMinute
        '
        Me.nudMinute.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.nudMinute.Location = New System.Drawing.Point(250, 200)
        Me.nudMinute.Name = "nudMinute"
        Me.nudMinute.Size = New System.Drawing.Size(50, 21)
        Me.nudMinute.TabIndex = 14
        '
        'lblDirection
        '
        Me.lblDirection.AutoSize = True
        Me.lblDirection.Location = New System.Drawing.Point(16, 233)
        Me.lblDirection.Name = "lblDirection"
        Me.lblDirection.TabIndex = 15
        Me.lblDirection.Text = "Hot sync direction:"
        '
        'cboDirection
        '
        Me.cboDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDirection.FormattingEnabled = True
        Me.cboDirection.Items.AddRange(New Object() {"Source to Destination", "Destination to Source", "Both"})
        Me.cboDirection.Location = New System.Drawing.Point(190, 230)
        Me.cboDirection.Name = "cboDirection"
        Me.cboDirection.Size = New System.Drawing.Size(300, 21)
        Me.cboDirection.TabIndex = 16
        '
        'lblSourceUser
        '
        Me.lblSourceUser.AutoSize = True
        Me.lblSourceUser.Location = New System.Drawing.Point(16, 263)
        Me.lblSourceUser.Name = "lblSourceUser"
        Me.lblSourceUser.TabIndex = 17
        Me.lblSourceUser.Text = "Source user:"
        '
        'txtSourceUser
        '
        Me.txtSourceUser.Location = New System.Drawing.Point(190, 260)
        Me.txtSourceUser.Name = "txtSourceUser"
        Me.txtSourceUser.Size = New System.Drawing.Size(300, 21)
        Me.txtSourceUser.TabIndex = 18
        '
        'lblSourcePassword
        '
        Me.lblSourcePassword.AutoSize = True
        Me.lblSourcePassword.Location = New System.Drawing.Point(16, 293)
        Me.lblSourcePassword.Name = "lblSourcePassword"
        Me.lblSourcePassword.TabIndex = 19
        Me.lblSourcePassword.Text = "Source password:"
        '
        'txtSourcePassword
        '
        Me.txtSourcePassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSourcePassword.Location = New System.Drawing.Point(190, 290)
        Me.txtSourcePassword.Name = "txtSourcePassword"
        Me.txtSourcePassword.Size = New System.Drawing.Size(300, 21)
        Me.txtSourcePassword.TabIndex = 20
        '
        'lblDestinationUser
        '
        Me.lblDestinationUser.AutoSize = True
        Me.lblDestinationUser.Location = New System.Drawing.Point(16, 323)
        Me.lblDestinationUser.Name = "lblDestinationUser"
        Me.lblDestinationUser.TabIndex = 21
        Me.lblDestinationUser.Text = "Destination user:"
        '
        'txtDestinationUser
        '
        Me.txtDestinationUser.Location = New System.Drawing.Point(190, 320)
        Me.txtDestinationUser.Name = "txtDestinationUser"
        Me.txtDestinationUser.Size = New System.Drawing.Size(300, 21)
        Me.txtDestinationUser.TabIndex = 22
        '
        'lblDestinationPassword
        '
        Me.lblDestinationPassword.AutoSize = True
        Me.lblDestinationPassword.Location = New System.Drawing.Point(16, 353)
        Me.lblDestinationPassword.Name = "lblDestinationPassword"
        Me.lblDestinationPassword.TabIndex = 23
        Me.lblDestinationPassword.Text = "Destination password:"
        '
        'txtDestinationPassword
        '
        Me.txtDestinationPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtDestinationPassword.Location = New System.Drawing.Point(190, 350)
        Me.txtDestinationPassword.Name = "txtDestinationPassword"
        Me.txtDestinationPassword.Size = New System.Drawing.Size(300, 21)
        Me.txtDestinationPassword.TabIndex = 24
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(334, 390)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 25)
        Me.btnSave.TabIndex = 25
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(415, 390)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 26
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'BackupSettings
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(506, 430)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.txtDestinationPassword)
        Me.Controls.Add(Me.lblDestinationPassword)
        Me.Controls.Add(Me.txtDestinationUser)
        Me.Controls.Add(Me.lblDestinationUser)
        Me.Controls.Add(Me.txtSourcePassword)
        Me.Controls.Add(Me.lblSourcePassword)
        Me.Controls.Add(Me.txtSourceUser)
        Me.Controls.Add(Me.lblSourceUser)
        Me.Controls.Add(Me.cboDirection)
        Me.Controls.Add(Me.lblDirection)
        Me.Controls.Add(Me.nudMinute)
        Me.Controls.Add(Me.nudHour)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.dtpDate)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.nudDays)
        Me.Controls.Add(Me.lblDays)
        Me.Controls.Add(Me.cboFrequency)
        Me.Controls.Add(Me.lblFrequency)
        Me.Controls.Add(Me.txtDestination)
        Me.Controls.Add(Me.lblDestination)
        Me.Controls.Add(Me.txtSource)
        Me.Controls.Add(Me.lblSource)
        Me.Controls.Add(Me.cboType)
        Me.Controls.Add(Me.lblType)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BackupSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Schedule backup"
        CType(Me.nudDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMinute, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents txtSource As System.Windows.Forms.TextBox
    Friend WithEvents lblDestination As System.Windows.Forms.Label
    Friend WithEvents txtDestination As System.Windows.Forms.TextBox
    Friend WithEvents lblFrequency As System.Windows.Forms.Label
    Friend WithEvents cboFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents lblDays As System.Windows.Forms.Label
    Friend WithEvents nudDays As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents nudHour As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudMinute As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDirection As System.Windows.Forms.Label
    Friend WithEvents cboDirection As System.Windows.Forms.ComboBox
    Friend WithEvents lblSourceUser As System.Windows.Forms.Label
    Friend WithEvents txtSourceUser As System.Windows.Forms.TextBox
    Friend WithEvents lblSourcePassword As System.Windows.Forms.Label
    Friend WithEvents txtSourcePassword As System.Windows.Forms.TextBox
    Friend WithEvents lblDestinationUser As System.Windows.Forms.Label
    Friend WithEvents txtDestinationUser As System.Windows.Forms.TextBox
    Friend WithEvents lblDestinationPassword As System.Windows.Forms.Label
    Friend WithEvents txtDestinationPassword As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
