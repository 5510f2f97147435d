<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myNasControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.lstShares = New System.Windows.Forms.ListView
        Me.clnShare = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.SuspendLayout()
        '
        'lstShares
        '
        Me.lstShares.AllowDrop = True
        Me.lstShares.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnShare})
        Me.lstShares.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstShares.FullRowSelect = True
        Me.lstShares.HideSelection = False
        Me.lstShares.Location = New System.Drawing.Point(0, 0)
        Me.lstShares.MultiSelect = False
        Me.lstShares.Name = "lstShares"
        Me.lstShares.Size = New System.Drawing.Size(250, 300)
        Me.lstShares.TabIndex = 0
        Me.lstShares.UseCompatibleStateImageBehavior = False
        Me.lstShares.View = System.Windows.Forms.View.Details
        '
        'clnShare
        '
        Me.clnShare.Text = "Shares"
        Me.clnShare.Width = 220
        '
        'myNasControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lstShares)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "myNasControl"
        Me.Size = New System.Drawing.Size(250, 300)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstShares As System.Windows.Forms.ListView
    Friend WithEvents clnShare As System.Windows.Forms.ColumnHeader
End Class
