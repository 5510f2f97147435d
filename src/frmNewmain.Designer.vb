Partial Class frmNewmain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewmain))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.pnlAutoShut = New System.Windows.Forms.Panel
        Me.grpAutoShut2 = New System.Windows.Forms.GroupBox
        Me.lblAutoMin = New System.Windows.Forms.Label
        Me.lblAutoHours = New System.Windows.Forms.Label
        Me.cmbAutoMin = New System.Windows.Forms.ComboBox
        Me.lblAutoShut3 = New System.Windows.Forms.Label
        Me.btnAutoShutConfirm = New System.Windows.Forms.Button
        Me.cmbAutoShutHour = New System.Windows.Forms.ComboBox
        Me.radAutoShut3 = New System.Windows.Forms.RadioButton
        Me.radAutoShut2 = New System.Windows.Forms.RadioButton
        Me.lblAutoShut2 = New System.Windows.Forms.Label
        Me.grpAutoShut1 = New System.Windows.Forms.GroupBox
        Me.lblAutoShut1 = New System.Windows.Forms.Label
        Me.pnlSearch = New System.Windows.Forms.Panel
        Me.ServerComboBox2 = New NetworkManagement.ServerComboBox
        Me.ServerComboBox1 = New NetworkManagement.ServerComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lstdevice = New System.Windows.Forms.ListView
        Me.clnDeviceName = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.clnIP = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.clnMac = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConnectToNASToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConnectAsDifferentUserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenNASControlPageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.pnlOpt = New System.Windows.Forms.Panel
        Me.txtEndIP = New IPTB.IPTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtStartIP = New IPTB.IPTextBox
        Me.label32 = New System.Windows.Forms.Label
        Me.RadManul = New System.Windows.Forms.RadioButton
        Me.RadAuto = New System.Windows.Forms.RadioButton
        Me.pnlFTP = New System.Windows.Forms.Panel
        Me.pnlSamba = New System.Windows.Forms.Panel
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.btnSchdule = New System.Windows.Forms.Button
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer
        Me.dgvResult = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.imgREmoteImage = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlTabPages = New TabPages.PageCollection
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.dtgbackupProcess = New System.Windows.Forms.DataGridView
        Me.clnSource = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clnDest = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clnProgress = New DataGridViewProgressColumn
        Me.clnNextdate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clnTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clntype = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.StopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblPG = New System.Windows.Forms.Label
        Me.viewMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuIcons = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuList = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDetails = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuThumbnails = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTiles = New System.Windows.Forms.ToolStripMenuItem
        Me.tnrHotSync = New System.Windows.Forms.Timer(Me.components)
        Me.tmrAdvancebackup = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip4 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.DataGridViewProgressColumn1 = New DataGridViewProgressColumn
        Me.tmrmail = New System.Windows.Forms.Timer(Me.components)
        Me.CultureManager1 = New MyLocalisation.CultureManager(Me.components)
        Me.tmrAutoshut = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.tmrImageChange = New System.Windows.Forms.Timer(Me.components)
        Me.tmrWebPageRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.btnAutoShut = New System.Windows.Forms.Button
        Me.btnLanguageChange = New System.Windows.Forms.Button
        Me.btnFTP = New System.Windows.Forms.Button
        Me.btnSamba = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.btnStop = New System.Windows.Forms.Button
        Me.BtnStart = New System.Windows.Forms.Button
        Me.btnView3 = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.btnUpOne = New System.Windows.Forms.Button
        Me.tmrCheckMaximize = New System.Windows.Forms.Timer(Me.components)
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlAutoShut.SuspendLayout()
        Me.grpAutoShut2.SuspendLayout()
        Me.grpAutoShut1.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlOpt.SuspendLayout()
        Me.pnlSamba.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dtgbackupProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.viewMenu.SuspendLayout()
        Me.ContextMenuStrip4.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlTop)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1.Panel1, CType(resources.GetObject("SplitContainer1.Panel1.ShowHelp"), Boolean))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlAutoShut)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlSearch)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlFTP)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlSamba)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1.Panel2, CType(resources.GetObject("SplitContainer1.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1, CType(resources.GetObject("SplitContainer1.ShowHelp"), Boolean))
        '
        'pnlAutoShut
        '
        Me.pnlAutoShut.BackColor = System.Drawing.Color.Transparent
        Me.pnlAutoShut.Controls.Add(Me.grpAutoShut2)
        Me.pnlAutoShut.Controls.Add(Me.grpAutoShut1)
        resources.ApplyResources(Me.pnlAutoShut, "pnlAutoShut")
        Me.pnlAutoShut.Name = "pnlAutoShut"
        Me.HelpProvider1.SetShowHelp(Me.pnlAutoShut, CType(resources.GetObject("pnlAutoShut.ShowHelp"), Boolean))
        '
        'grpAutoShut2
        '
        Me.grpAutoShut2.Controls.Add(Me.lblAutoMin)
        Me.grpAutoShut2.Controls.Add(Me.lblAutoHours)
        Me.grpAutoShut2.Controls.Add(Me.cmbAutoMin)
        Me.grpAutoShut2.Controls.Add(Me.lblAutoShut3)
        Me.grpAutoShut2.Controls.Add(Me.btnAutoShutConfirm)
        Me.grpAutoShut2.Controls.Add(Me.cmbAutoShutHour)
        Me.grpAutoShut2.Controls.Add(Me.radAutoShut3)
        Me.grpAutoShut2.Controls.Add(Me.radAutoShut2)
        Me.grpAutoShut2.Controls.Add(Me.lblAutoShut2)
        resources.ApplyResources(Me.grpAutoShut2, "grpAutoShut2")
        Me.grpAutoShut2.Name = "grpAutoShut2"
        Me.HelpProvider1.SetShowHelp(Me.grpAutoShut2, CType(resources.GetObject("grpAutoShut2.ShowHelp"), Boolean))
        Me.grpAutoShut2.TabStop = False
        '
        'lblAutoMin
        '
        resources.ApplyResources(Me.lblAutoMin, "lblAutoMin")
        Me.lblAutoMin.ForeColor = System.Drawing.Color.Blue
        Me.lblAutoMin.Name = "lblAutoMin"
        Me.HelpProvider1.SetShowHelp(Me.lblAutoMin, CType(resources.GetObject("lblAutoMin.ShowHelp"), Boolean))
        '
        'lblAutoHours
        '
        resources.ApplyResources(Me.lblAutoHours, "lblAutoHours")
        Me.lblAutoHours.ForeColor = System.Drawing.Color.Blue
        Me.lblAutoHours.Name = "lblAutoHours"
        Me.HelpProvider1.SetShowHelp(Me.lblAutoHours, CType(resources.GetObject("lblAutoHours.ShowHelp"), Boolean))
        '
        'cmbAutoMin
        '
        Me.cmbAutoMin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAutoMin.ForeColor = System.Drawing.Color.Blue
        Me.cmbAutoMin.FormattingEnabled = True
        resources.ApplyResources(Me.cmbAutoMin, "cmbAutoMin")
        Me.cmbAutoMin.Name = "cmbAutoMin"
        Me.HelpProvider1.SetShowHelp(Me.cmbAutoMin, CType(resources.GetObject("cmbAutoMin.ShowHelp"), Boolean))
        '
        'lblAutoShut3
        '
        resources.ApplyResources(Me.lblAutoShut3, "lblAutoShut3")
        Me.lblAutoShut3.ForeColor = System.Drawing.Color.Red
        Me.lblAutoShut3.Name = "lblAutoShut3"
        Me.HelpProvider1.SetShowHelp(Me.lblAutoShut3, CType(resources.GetObject("lblAutoShut3.ShowHelp"), Boolean))
        '
        'btnAutoShutConfirm
        '
        Me.btnAutoShutConfirm.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.btnAutoShutConfirm, "btnAutoShutConfirm")
        Me.btnAutoShutConfirm.Name = "btnAutoShutConfirm"
        Me.HelpProvider1.SetShowHelp(Me.btnAutoShutConfirm, CType(resources.GetObject("btnAutoShutConfirm.ShowHelp"), Boolean))
        Me.btnAutoShutConfirm.UseVisualStyleBackColor = True
        '
        'cmbAutoShutHour
        '
        Me.cmbAutoShutHour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAutoShutHour.ForeColor = System.Drawing.Color.Blue
        Me.cmbAutoShutHour.FormattingEnabled = True
        resources.ApplyResources(Me.cmbAutoShutHour, "cmbAutoShutHour")
        Me.cmbAutoShutHour.Name = "cmbAutoShutHour"
        Me.HelpProvider1.SetShowHelp(Me.cmbAutoShutHour, CType(resources.GetObject("cmbAutoShutHour.ShowHelp"), Boolean))
        '
        'radAutoShut3
        '
        resources.ApplyResources(Me.radAutoShut3, "radAutoShut3")
        Me.radAutoShut3.Checked = True
        Me.radAutoShut3.ForeColor = System.Drawing.Color.Blue
        Me.radAutoShut3.Name = "radAutoShut3"
        Me.HelpProvider1.SetShowHelp(Me.radAutoShut3, CType(resources.GetObject("radAutoShut3.ShowHelp"), Boolean))
        Me.radAutoShut3.TabStop = True
        Me.radAutoShut3.UseVisualStyleBackColor = True
        '
        'radAutoShut2
        '
        resources.ApplyResources(Me.radAutoShut2, "radAutoShut2")
        Me.radAutoShut2.ForeColor = System.Drawing.Color.Blue
        Me.radAutoShut2.Name = "radAutoShut2"
        Me.HelpProvider1.SetShowHelp(Me.radAutoShut2, CType(resources.GetObject("radAutoShut2.ShowHelp"), Boolean))
        Me.radAutoShut2.UseVisualStyleBackColor = True
        '
        'lblAutoShut2
        '
        resources.ApplyResources(Me.lblAutoShut2, "lblAutoShut2")
        Me.lblAutoShut2.ForeColor = System.Drawing.Color.Blue
        Me.lblAutoShut2.Name = "lblAutoShut2"
        Me.HelpProvider1.SetShowHelp(Me.lblAutoShut2, CType(resources.GetObject("lblAutoShut2.ShowHelp"), Boolean))
        '
        'grpAutoShut1
        '
        Me.grpAutoShut1.Controls.Add(Me.lblAutoShut1)
        Me.grpAutoShut1.ForeColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.grpAutoShut1, "grpAutoShut1")
        Me.grpAutoShut1.Name = "grpAutoShut1"
        Me.HelpProvider1.SetShowHelp(Me.grpAutoShut1, CType(resources.GetObject("grpAutoShut1.ShowHelp"), Boolean))
        Me.grpAutoShut1.TabStop = False
        '
        'lblAutoShut1
        '
        resources.ApplyResources(Me.lblAutoShut1, "lblAutoShut1")
        Me.lblAutoShut1.ForeColor = System.Drawing.Color.Blue
        Me.lblAutoShut1.Name = "lblAutoShut1"
        Me.HelpProvider1.SetShowHelp(Me.lblAutoShut1, CType(resources.GetObject("lblAutoShut1.ShowHelp"), Boolean))
        '
        'pnlSearch
        '
        Me.pnlSearch.BackColor = System.Drawing.Color.Transparent
        Me.pnlSearch.Controls.Add(Me.ServerComboBox2)
        Me.pnlSearch.Controls.Add(Me.ServerComboBox1)
        Me.pnlSearch.Controls.Add(Me.GroupBox2)
        Me.pnlSearch.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me.pnlSearch, "pnlSearch")
        Me.pnlSearch.Name = "pnlSearch"
        Me.HelpProvider1.SetShowHelp(Me.pnlSearch, CType(resources.GetObject("pnlSearch.ShowHelp"), Boolean))
        '
        'ServerComboBox2
        '
        Me.ServerComboBox2.AutoRefresh = False
        Me.ServerComboBox2.DomainName = Nothing
        Me.ServerComboBox2.FormattingEnabled = True
        resources.ApplyResources(Me.ServerComboBox2, "ServerComboBox2")
        Me.ServerComboBox2.Name = "ServerComboBox2"
        Me.ServerComboBox2.ServerType = CType(0L, NetworkManagement.ServerType)
        Me.HelpProvider1.SetShowHelp(Me.ServerComboBox2, CType(resources.GetObject("ServerComboBox2.ShowHelp"), Boolean))
        '
        'ServerComboBox1
        '
        Me.ServerComboBox1.AutoRefresh = False
        Me.ServerComboBox1.DomainName = Nothing
        Me.ServerComboBox1.FormattingEnabled = True
        resources.ApplyResources(Me.ServerComboBox1, "ServerComboBox1")
        Me.ServerComboBox1.Name = "ServerComboBox1"
        Me.ServerComboBox1.ServerType = CType(0L, NetworkManagement.ServerType)
        Me.HelpProvider1.SetShowHelp(Me.ServerComboBox1, CType(resources.GetObject("ServerComboBox1.ShowHelp"), Boolean))
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lstdevice)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox2, CType(resources.GetObject("GroupBox2.ShowHelp"), Boolean))
        Me.GroupBox2.TabStop = False
        '
        'lstdevice
        '
        Me.lstdevice.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnDeviceName, Me.clnIP, Me.clnMac})
        Me.lstdevice.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.lstdevice, "lstdevice")
        Me.lstdevice.ForeColor = System.Drawing.Color.Blue
        Me.lstdevice.FullRowSelect = True
        Me.lstdevice.MultiSelect = False
        Me.lstdevice.Name = "lstdevice"
        Me.HelpProvider1.SetShowHelp(Me.lstdevice, CType(resources.GetObject("lstdevice.ShowHelp"), Boolean))
        Me.lstdevice.UseCompatibleStateImageBehavior = False
        Me.lstdevice.View = System.Windows.Forms.View.Details
        '
        'clnDeviceName
        '
        resources.ApplyResources(Me.clnDeviceName, "clnDeviceName")
        '
        'clnIP
        '
        resources.ApplyResources(Me.clnIP, "clnIP")
        '
        'clnMac
        '
        resources.ApplyResources(Me.clnMac, "clnMac")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectToNASToolStripMenuItem, Me.ConnectAsDifferentUserToolStripMenuItem, Me.OpenNASControlPageToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.HelpProvider1.SetShowHelp(Me.ContextMenuStrip1, CType(resources.GetObject("ContextMenuStrip1.ShowHelp"), Boolean))
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'ConnectToNASToolStripMenuItem
        '
        Me.ConnectToNASToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.ConnectToNASToolStripMenuItem.Name = "ConnectToNASToolStripMenuItem"
        resources.ApplyResources(Me.ConnectToNASToolStripMenuItem, "ConnectToNASToolStripMenuItem")
        '
        'ConnectAsDifferentUserToolStripMenuItem
        '
        Me.ConnectAsDifferentUserToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.ConnectAsDifferentUserToolStripMenuItem.Name = "ConnectAsDifferentUserToolStripMenuItem"
        resources.ApplyResources(Me.ConnectAsDifferentUserToolStripMenuItem, "ConnectAsDifferentUserToolStripMenuItem")
        '
        'OpenNASControlPageToolStripMenuItem
        '
        Me.OpenNASControlPageToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.OpenNASControlPageToolStripMenuItem.Name = "OpenNASControlPageToolStripMenuItem"
        resources.ApplyResources(Me.OpenNASControlPageToolStripMenuItem, "OpenNASControlPageToolStripMenuItem")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ProgressBar1)
        Me.GroupBox1.Controls.Add(Me.btnStop)
        Me.GroupBox1.Controls.Add(Me.BtnStart)
        Me.GroupBox1.Controls.Add(Me.pnlOpt)
        Me.GroupBox1.Controls.Add(Me.RadManul)
        Me.GroupBox1.Controls.Add(Me.RadAuto)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.HelpProvider1.SetShowHelp(Me.ProgressBar1, CType(resources.GetObject("ProgressBar1.ShowHelp"), Boolean))
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        '
        'pnlOpt
        '
        Me.pnlOpt.Controls.Add(Me.txtEndIP)
        Me.pnlOpt.Controls.Add(Me.Label1)
        Me.pnlOpt.Controls.Add(Me.txtStartIP)
        Me.pnlOpt.Controls.Add(Me.label32)
        resources.ApplyResources(Me.pnlOpt, "pnlOpt")
        Me.pnlOpt.Name = "pnlOpt"
        Me.HelpProvider1.SetShowHelp(Me.pnlOpt, CType(resources.GetObject("pnlOpt.ShowHelp"), Boolean))
        '
        'txtEndIP
        '
        resources.ApplyResources(Me.txtEndIP, "txtEndIP")
        Me.txtEndIP.Name = "txtEndIP"
        Me.HelpProvider1.SetShowHelp(Me.txtEndIP, CType(resources.GetObject("txtEndIP.ShowHelp"), Boolean))
        Me.txtEndIP.ToolTipText = ""
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'txtStartIP
        '
        resources.ApplyResources(Me.txtStartIP, "txtStartIP")
        Me.txtStartIP.Name = "txtStartIP"
        Me.HelpProvider1.SetShowHelp(Me.txtStartIP, CType(resources.GetObject("txtStartIP.ShowHelp"), Boolean))
        Me.txtStartIP.ToolTipText = ""
        '
        'label32
        '
        resources.ApplyResources(Me.label32, "label32")
        Me.label32.Name = "label32"
        Me.HelpProvider1.SetShowHelp(Me.label32, CType(resources.GetObject("label32.ShowHelp"), Boolean))
        '
        'RadManul
        '
        resources.ApplyResources(Me.RadManul, "RadManul")
        Me.RadManul.Name = "RadManul"
        Me.HelpProvider1.SetShowHelp(Me.RadManul, CType(resources.GetObject("RadManul.ShowHelp"), Boolean))
        Me.RadManul.UseVisualStyleBackColor = True
        '
        'RadAuto
        '
        resources.ApplyResources(Me.RadAuto, "RadAuto")
        Me.RadAuto.Checked = True
        Me.RadAuto.Name = "RadAuto"
        Me.HelpProvider1.SetShowHelp(Me.RadAuto, CType(resources.GetObject("RadAuto.ShowHelp"), Boolean))
        Me.RadAuto.TabStop = True
        Me.RadAuto.UseVisualStyleBackColor = True
        '
        'pnlFTP
        '
        Me.pnlFTP.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.pnlFTP, "pnlFTP")
        Me.pnlFTP.Name = "pnlFTP"
        Me.HelpProvider1.SetShowHelp(Me.pnlFTP, CType(resources.GetObject("pnlFTP.ShowHelp"), Boolean))
        '
        'pnlSamba
        '
        Me.pnlSamba.BackColor = System.Drawing.Color.White
        Me.pnlSamba.Controls.Add(Me.SplitContainer2)
        resources.ApplyResources(Me.pnlSamba, "pnlSamba")
        Me.pnlSamba.Name = "pnlSamba"
        Me.HelpProvider1.SetShowHelp(Me.pnlSamba, CType(resources.GetObject("pnlSamba.ShowHelp"), Boolean))
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnSchdule)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer2.Panel1, CType(resources.GetObject("SplitContainer2.Panel1.ShowHelp"), Boolean))
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer2.Panel2, CType(resources.GetObject("SplitContainer2.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer2, CType(resources.GetObject("SplitContainer2.ShowHelp"), Boolean))
        '
        'btnSchdule
        '
        resources.ApplyResources(Me.btnSchdule, "btnSchdule")
        Me.btnSchdule.Name = "btnSchdule"
        Me.HelpProvider1.SetShowHelp(Me.btnSchdule, CType(resources.GetObject("btnSchdule.ShowHelp"), Boolean))
        Me.btnSchdule.UseVisualStyleBackColor = True
        '
        'SplitContainer3
        '
        resources.ApplyResources(Me.SplitContainer3, "SplitContainer3")
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.SplitContainer4)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer3.Panel1, CType(resources.GetObject("SplitContainer3.Panel1.ShowHelp"), Boolean))
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer3.Panel2.Controls.Add(Me.Panel1)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer3.Panel2, CType(resources.GetObject("SplitContainer3.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer3, CType(resources.GetObject("SplitContainer3.ShowHelp"), Boolean))
        '
        'SplitContainer4
        '
        Me.SplitContainer4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.SplitContainer4, "SplitContainer4")
        Me.SplitContainer4.Name = "SplitContainer4"
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.GroupBox3)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer4.Panel1, CType(resources.GetObject("SplitContainer4.Panel1.ShowHelp"), Boolean))
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.ctlTabPages)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer4.Panel2, CType(resources.GetObject("SplitContainer4.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer4, CType(resources.GetObject("SplitContainer4.ShowHelp"), Boolean))
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.SplitContainer5)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GroupBox3.Name = "GroupBox3"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox3, CType(resources.GetObject("GroupBox3.ShowHelp"), Boolean))
        Me.GroupBox3.TabStop = False
        '
        'SplitContainer5
        '
        Me.SplitContainer5.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.SplitContainer5, "SplitContainer5")
        Me.SplitContainer5.Name = "SplitContainer5"
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.btnView3)
        Me.SplitContainer5.Panel1.Controls.Add(Me.btnNew)
        Me.SplitContainer5.Panel1.Controls.Add(Me.btnUpOne)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer5.Panel1, CType(resources.GetObject("SplitContainer5.Panel1.ShowHelp"), Boolean))
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.dgvResult)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer5.Panel2, CType(resources.GetObject("SplitContainer5.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer5, CType(resources.GetObject("SplitContainer5.ShowHelp"), Boolean))
        '
        'dgvResult
        '
        Me.dgvResult.AllowDrop = True
        Me.dgvResult.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.dgvResult.ContextMenuStrip = Me.ContextMenuStrip2
        resources.ApplyResources(Me.dgvResult, "dgvResult")
        Me.dgvResult.FullRowSelect = True
        Me.dgvResult.GridLines = True
        Me.dgvResult.LargeImageList = Me.imgREmoteImage
        Me.dgvResult.Name = "dgvResult"
        Me.HelpProvider1.SetShowHelp(Me.dgvResult, CType(resources.GetObject("dgvResult.ShowHelp"), Boolean))
        Me.dgvResult.SmallImageList = Me.imgREmoteImage
        Me.dgvResult.TileSize = New System.Drawing.Size(200, 80)
        Me.dgvResult.UseCompatibleStateImageBehavior = False
        Me.dgvResult.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ColumnHeader3
        '
        resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
        '
        'ColumnHeader4
        '
        resources.ApplyResources(Me.ColumnHeader4, "ColumnHeader4")
        '
        'ColumnHeader5
        '
        resources.ApplyResources(Me.ColumnHeader5, "ColumnHeader5")
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.RenameToolStripMenuItem, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.RefreshToolStripMenuItem, Me.NewFolderToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.HelpProvider1.SetShowHelp(Me.ContextMenuStrip2, CType(resources.GetObject("ContextMenuStrip2.ShowHelp"), Boolean))
        resources.ApplyResources(Me.ContextMenuStrip2, "ContextMenuStrip2")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.BackColor = System.Drawing.Color.White
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'RenameToolStripMenuItem
        '
        Me.RenameToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        resources.ApplyResources(Me.RenameToolStripMenuItem, "RenameToolStripMenuItem")
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        resources.ApplyResources(Me.CutToolStripMenuItem, "CutToolStripMenuItem")
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        resources.ApplyResources(Me.CopyToolStripMenuItem, "CopyToolStripMenuItem")
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        resources.ApplyResources(Me.PasteToolStripMenuItem, "PasteToolStripMenuItem")
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        resources.ApplyResources(Me.RefreshToolStripMenuItem, "RefreshToolStripMenuItem")
        '
        'NewFolderToolStripMenuItem
        '
        Me.NewFolderToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.NewFolderToolStripMenuItem.Name = "NewFolderToolStripMenuItem"
        resources.ApplyResources(Me.NewFolderToolStripMenuItem, "NewFolderToolStripMenuItem")
        '
        'imgREmoteImage
        '
        Me.imgREmoteImage.ImageStream = CType(resources.GetObject("imgREmoteImage.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgREmoteImage.TransparentColor = System.Drawing.Color.Transparent
        Me.imgREmoteImage.Images.SetKeyName(0, "")
        '
        'ctlTabPages
        '
        Me.ctlTabPages.CurrentPage = Nothing
        resources.ApplyResources(Me.ctlTabPages, "ctlTabPages")
        Me.ctlTabPages.Name = "ctlTabPages"
        Me.HelpProvider1.SetShowHelp(Me.ctlTabPages, CType(resources.GetObject("ctlTabPages.ShowHelp"), Boolean))
        Me.ctlTabPages.TabColor = System.Drawing.Color.LightSteelBlue
        Me.ctlTabPages.TopMargin = 3
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.dtgbackupProcess)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        Me.HelpProvider1.SetShowHelp(Me.Panel2, CType(resources.GetObject("Panel2.ShowHelp"), Boolean))
        '
        'dtgbackupProcess
        '
        Me.dtgbackupProcess.AllowUserToAddRows = False
        Me.dtgbackupProcess.AllowUserToDeleteRows = False
        Me.dtgbackupProcess.BackgroundColor = System.Drawing.Color.White
        Me.dtgbackupProcess.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dtgbackupProcess.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clnSource, Me.clnDest, Me.clnProgress, Me.clnNextdate, Me.clnTime, Me.ID, Me.clntype})
        Me.dtgbackupProcess.ContextMenuStrip = Me.ContextMenuStrip3
        resources.ApplyResources(Me.dtgbackupProcess, "dtgbackupProcess")
        Me.dtgbackupProcess.Name = "dtgbackupProcess"
        Me.dtgbackupProcess.ReadOnly = True
        Me.dtgbackupProcess.RowHeadersVisible = False
        Me.dtgbackupProcess.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.HelpProvider1.SetShowHelp(Me.dtgbackupProcess, CType(resources.GetObject("dtgbackupProcess.ShowHelp"), Boolean))
        '
        'clnSource
        '
        resources.ApplyResources(Me.clnSource, "clnSource")
        Me.clnSource.Name = "clnSource"
        Me.clnSource.ReadOnly = True
        '
        'clnDest
        '
        resources.ApplyResources(Me.clnDest, "clnDest")
        Me.clnDest.Name = "clnDest"
        Me.clnDest.ReadOnly = True
        '
        'clnProgress
        '
        resources.ApplyResources(Me.clnProgress, "clnProgress")
        Me.clnProgress.Name = "clnProgress"
        Me.clnProgress.ReadOnly = True
        '
        'clnNextdate
        '
        resources.ApplyResources(Me.clnNextdate, "clnNextdate")
        Me.clnNextdate.Name = "clnNextdate"
        Me.clnNextdate.ReadOnly = True
        '
        'clnTime
        '
        resources.ApplyResources(Me.clnTime, "clnTime")
        Me.clnTime.Name = "clnTime"
        Me.clnTime.ReadOnly = True
        '
        'ID
        '
        resources.ApplyResources(Me.ID, "ID")
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'clntype
        '
        resources.ApplyResources(Me.clntype, "clntype")
        Me.clntype.Name = "clntype"
        Me.clntype.ReadOnly = True
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StopToolStripMenuItem})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip3"
        Me.HelpProvider1.SetShowHelp(Me.ContextMenuStrip3, CType(resources.GetObject("ContextMenuStrip3.ShowHelp"), Boolean))
        resources.ApplyResources(Me.ContextMenuStrip3, "ContextMenuStrip3")
        '
        'StopToolStripMenuItem
        '
        Me.StopToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.StopToolStripMenuItem.Name = "StopToolStripMenuItem"
        resources.ApplyResources(Me.StopToolStripMenuItem, "StopToolStripMenuItem")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblPG)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        Me.HelpProvider1.SetShowHelp(Me.Panel1, CType(resources.GetObject("Panel1.ShowHelp"), Boolean))
        '
        'lblPG
        '
        resources.ApplyResources(Me.lblPG, "lblPG")
        Me.lblPG.ForeColor = System.Drawing.Color.Red
        Me.lblPG.Name = "lblPG"
        Me.HelpProvider1.SetShowHelp(Me.lblPG, CType(resources.GetObject("lblPG.ShowHelp"), Boolean))
        '
        'viewMenu
        '
        Me.viewMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuIcons, Me.mnuList, Me.mnuDetails, Me.mnuThumbnails, Me.mnuTiles})
        Me.viewMenu.Name = "viewMenu"
        Me.HelpProvider1.SetShowHelp(Me.viewMenu, CType(resources.GetObject("viewMenu.ShowHelp"), Boolean))
        resources.ApplyResources(Me.viewMenu, "viewMenu")
        '
        'mnuIcons
        '
        Me.mnuIcons.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.mnuIcons, "mnuIcons")
        Me.mnuIcons.Name = "mnuIcons"
        '
        'mnuList
        '
        Me.mnuList.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.mnuList, "mnuList")
        Me.mnuList.Name = "mnuList"
        '
        'mnuDetails
        '
        Me.mnuDetails.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.mnuDetails, "mnuDetails")
        Me.mnuDetails.Name = "mnuDetails"
        '
        'mnuThumbnails
        '
        Me.mnuThumbnails.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.mnuThumbnails, "mnuThumbnails")
        Me.mnuThumbnails.Name = "mnuThumbnails"
        '
        'mnuTiles
        '
        Me.mnuTiles.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.mnuTiles, "mnuTiles")
        Me.mnuTiles.Name = "mnuTiles"
        '
        'tnrHotSync
        '
        Me.tnrHotSync.Interval = 60000
        '
        'tmrAdvancebackup
        '
        Me.tmrAdvancebackup.Interval = 60000
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip4
        resources.ApplyResources(Me.NotifyIcon1, "NotifyIcon1")
        '
        'ContextMenuStrip4
        '
        Me.ContextMenuStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowToolStripMenuItem, Me.ToolStripMenuItem2})
        Me.ContextMenuStrip4.Name = "ContextMenuStrip3"
        Me.HelpProvider1.SetShowHelp(Me.ContextMenuStrip4, CType(resources.GetObject("ContextMenuStrip4.ShowHelp"), Boolean))
        resources.ApplyResources(Me.ContextMenuStrip4, "ContextMenuStrip4")
        '
        'ShowToolStripMenuItem
        '
        Me.ShowToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.ShowToolStripMenuItem.Name = "ShowToolStripMenuItem"
        resources.ApplyResources(Me.ShowToolStripMenuItem, "ShowToolStripMenuItem")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.BackColor = System.Drawing.Color.White
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'DataGridViewProgressColumn1
        '
        resources.ApplyResources(Me.DataGridViewProgressColumn1, "DataGridViewProgressColumn1")
        Me.DataGridViewProgressColumn1.Name = "DataGridViewProgressColumn1"
        '
        'tmrmail
        '
        Me.tmrmail.Enabled = True
        Me.tmrmail.Interval = 300000
        '
        'CultureManager1
        '
        Me.CultureManager1.ManagedControl = Me
        '
        'tmrAutoshut
        '
        Me.tmrAutoshut.Enabled = True
        Me.tmrAutoshut.Interval = 60000
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'tmrImageChange
        '
        Me.tmrImageChange.Interval = 10000
        '
        'tmrWebPageRefresh
        '
        Me.tmrWebPageRefresh.Enabled = True
        Me.tmrWebPageRefresh.Interval = 30000
        '
        'pnlTop
        '
        Me.pnlTop.BackgroundImage = My.Resources.Resources.top_banner
        resources.ApplyResources(Me.pnlTop, "pnlTop")
        Me.pnlTop.Controls.Add(Me.btnAutoShut)
        Me.pnlTop.Controls.Add(Me.btnLanguageChange)
        Me.pnlTop.Controls.Add(Me.btnFTP)
        Me.pnlTop.Controls.Add(Me.btnSamba)
        Me.pnlTop.Controls.Add(Me.btnSearch)
        Me.pnlTop.Name = "pnlTop"
        Me.HelpProvider1.SetShowHelp(Me.pnlTop, CType(resources.GetObject("pnlTop.ShowHelp"), Boolean))
        '
        'btnAutoShut
        '
        resources.ApplyResources(Me.btnAutoShut, "btnAutoShut")
        Me.btnAutoShut.BackColor = System.Drawing.Color.Transparent
        Me.btnAutoShut.FlatAppearance.BorderSize = 0
        Me.btnAutoShut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnAutoShut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnAutoShut.Name = "btnAutoShut"
        Me.HelpProvider1.SetShowHelp(Me.btnAutoShut, CType(resources.GetObject("btnAutoShut.ShowHelp"), Boolean))
        Me.btnAutoShut.UseVisualStyleBackColor = False
        '
        'btnLanguageChange
        '
        Me.btnLanguageChange.BackgroundImage = My.Resources.Resources.En_language
        resources.ApplyResources(Me.btnLanguageChange, "btnLanguageChange")
        Me.btnLanguageChange.FlatAppearance.BorderSize = 0
        Me.btnLanguageChange.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnLanguageChange.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnLanguageChange.Name = "btnLanguageChange"
        Me.HelpProvider1.SetShowHelp(Me.btnLanguageChange, CType(resources.GetObject("btnLanguageChange.ShowHelp"), Boolean))
        Me.btnLanguageChange.UseVisualStyleBackColor = True
        '
        'btnFTP
        '
        resources.ApplyResources(Me.btnFTP, "btnFTP")
        Me.btnFTP.FlatAppearance.BorderSize = 0
        Me.btnFTP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnFTP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnFTP.Name = "btnFTP"
        Me.HelpProvider1.SetShowHelp(Me.btnFTP, CType(resources.GetObject("btnFTP.ShowHelp"), Boolean))
        Me.btnFTP.UseVisualStyleBackColor = True
        '
        'btnSamba
        '
        resources.ApplyResources(Me.btnSamba, "btnSamba")
        Me.btnSamba.FlatAppearance.BorderSize = 0
        Me.btnSamba.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnSamba.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnSamba.Name = "btnSamba"
        Me.HelpProvider1.SetShowHelp(Me.btnSamba, CType(resources.GetObject("btnSamba.ShowHelp"), Boolean))
        Me.btnSamba.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        resources.ApplyResources(Me.btnSearch, "btnSearch")
        Me.btnSearch.FlatAppearance.BorderSize = 0
        Me.btnSearch.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnSearch.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnSearch.Name = "btnSearch"
        Me.HelpProvider1.SetShowHelp(Me.btnSearch, CType(resources.GetObject("btnSearch.ShowHelp"), Boolean))
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'btnStop
        '
        Me.btnStop.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnStop, "btnStop")
        Me.btnStop.FlatAppearance.BorderSize = 0
        Me.btnStop.Name = "btnStop"
        Me.HelpProvider1.SetShowHelp(Me.btnStop, CType(resources.GetObject("btnStop.ShowHelp"), Boolean))
        Me.btnStop.UseVisualStyleBackColor = False
        '
        'BtnStart
        '
        Me.BtnStart.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.BtnStart, "BtnStart")
        Me.BtnStart.FlatAppearance.BorderColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.BtnStart.FlatAppearance.BorderSize = 0
        Me.BtnStart.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.BtnStart.Name = "BtnStart"
        Me.HelpProvider1.SetShowHelp(Me.BtnStart, CType(resources.GetObject("BtnStart.ShowHelp"), Boolean))
        Me.BtnStart.UseVisualStyleBackColor = False
        '
        'btnView3
        '
        Me.btnView3.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnView3, "btnView3")
        Me.btnView3.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnView3.FlatAppearance.BorderSize = 0
        Me.btnView3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnView3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.btnView3.ForeColor = System.Drawing.Color.White
        Me.btnView3.Image = My.Resources.Resources.viewMenu
        Me.btnView3.Name = "btnView3"
        Me.HelpProvider1.SetShowHelp(Me.btnView3, CType(resources.GetObject("btnView3.ShowHelp"), Boolean))
        Me.btnView3.UseVisualStyleBackColor = False
        '
        'btnNew
        '
        resources.ApplyResources(Me.btnNew, "btnNew")
        Me.btnNew.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnNew.FlatAppearance.BorderSize = 0
        Me.btnNew.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnNew.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.btnNew.ForeColor = System.Drawing.Color.White
        Me.btnNew.Image = My.Resources.Resources.newFolder
        Me.btnNew.Name = "btnNew"
        Me.HelpProvider1.SetShowHelp(Me.btnNew, CType(resources.GetObject("btnNew.ShowHelp"), Boolean))
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'btnUpOne
        '
        resources.ApplyResources(Me.btnUpOne, "btnUpOne")
        Me.btnUpOne.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnUpOne.FlatAppearance.BorderSize = 0
        Me.btnUpOne.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnUpOne.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.btnUpOne.ForeColor = System.Drawing.Color.White
        Me.btnUpOne.Image = My.Resources.Resources.upOne
        Me.btnUpOne.Name = "btnUpOne"
        Me.HelpProvider1.SetShowHelp(Me.btnUpOne, CType(resources.GetObject("btnUpOne.ShowHelp"), Boolean))
        Me.btnUpOne.UseVisualStyleBackColor = True
        '
        'tmrCheckMaximize
        '
        Me.tmrCheckMaximize.Enabled = True
        Me.tmrCheckMaximize.Interval = 1000
        '
        'frmNewmain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmNewmain"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnlAutoShut.ResumeLayout(False)
        Me.grpAutoShut2.ResumeLayout(False)
        Me.grpAutoShut2.PerformLayout()
        Me.grpAutoShut1.ResumeLayout(False)
        Me.grpAutoShut1.PerformLayout()
        Me.pnlSearch.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlOpt.ResumeLayout(False)
        Me.pnlOpt.PerformLayout()
        Me.pnlSamba.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        Me.SplitContainer5.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.dtgbackupProcess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.viewMenu.ResumeLayout(False)
        Me.ContextMenuStrip4.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
