Partial Class frmNewmain
    Inherits System.Windows.Forms.Form

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents pnlFTP As System.Windows.Forms.Panel
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents ServerComboBox2 As NetworkManagement.ServerComboBox
    Friend WithEvents ServerComboBox1 As NetworkManagement.ServerComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Private WithEvents btnStop As System.Windows.Forms.Button
    Private WithEvents BtnStart As System.Windows.Forms.Button
    Friend WithEvents pnlOpt As System.Windows.Forms.Panel
    Friend WithEvents txtEndIP As iptb.IPTextBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtStartIP As iptb.IPTextBox
    Private WithEvents label32 As System.Windows.Forms.Label
    Private WithEvents RadManul As System.Windows.Forms.RadioButton
    Private WithEvents RadAuto As System.Windows.Forms.RadioButton
    Friend WithEvents pnlSamba As System.Windows.Forms.Panel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConnectToNASToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenNASControlPageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents viewMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnSchdule As System.Windows.Forms.Button
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ctlTabPages As TabPages.PageCollection
    Friend WithEvents dtgbackupProcess As System.Windows.Forms.DataGridView
    Friend WithEvents tnrHotSync As System.Windows.Forms.Timer
    Friend WithEvents tmrAdvancebackup As System.Windows.Forms.Timer
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblPG As System.Windows.Forms.Label
    Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectAsDifferentUserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
