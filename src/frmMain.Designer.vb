Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmMain))
        bgwNIC = New ComponentModel.BackgroundWorker()
        cboNIC = New ComboBox()
        cboFormat = New ComboBox()
        Label1 = New Label()
        Label2 = New Label()
        lblDLSpeed = New Label()
        lblULSpeed = New Label()
        numDLMax = New NumericUpDown()
        numULMax = New NumericUpDown()
        sysTray = New NotifyIcon(components)
        mnuTray = New ContextMenuStrip(components)
        mnuTrayShow = New ToolStripMenuItem()
        mnuMainSpeedTest = New ToolStripMenuItem()
        ToolStripSeparator2 = New ToolStripSeparator()
        mnuTrayResetWindow = New ToolStripMenuItem()
        mnuTrayClearHistory = New ToolStripMenuItem()
        ToolStripSeparator3 = New ToolStripSeparator()
        mnuTrayExit = New ToolStripMenuItem()
        cboTrayIcon = New ComboBox()
        Label6 = New Label()
        ButThemeSwitch = New Button()
        butSettings = New Button()
        Label5 = New Label()
        Label8 = New Label()
        butMin = New Button()
        butClose = New Button()
        lblTitle = New Label()
        Panel1 = New Panel()
        pnlSettings = New TableLayoutPanel()
        Label20 = New Label()
        chkHideWindow = New CheckBox()
        Label7 = New Label()
        pnlHistory = New TableLayoutPanel()
        butHistoryClear = New Button()
        numHistorySeconds = New NumericUpDown()
        chkShowProgressbar = New CheckBox()
        chkRunAtStartup = New CheckBox()
        chkShowGridlines = New CheckBox()
        Label14 = New Label()
        chkVerticalProgress = New CheckBox()
        chkShowScale = New CheckBox()
        Label13 = New Label()
        chkFillGraph = New CheckBox()
        Label9 = New Label()
        chkShowGraph = New CheckBox()
        Label19 = New Label()
        Label11 = New Label()
        txtPingAddress = New TextBox()
        chkShowHistoryText = New CheckBox()
        Label3 = New Label()
        Label18 = New Label()
        numFontSize = New NumericUpDown()
        Label4 = New Label()
        Label15 = New Label()
        numHistorybarSize = New NumericUpDown()
        Label17 = New Label()
        Label10 = New Label()
        Label16 = New Label()
        Label12 = New Label()
        chkColourCodeProgress = New CheckBox()
        tblSettingsScreenshot = New TableLayoutPanel()
        numScreenshotTickCount = New NumericUpDown()
        txtScreenshotFilename = New TextBox()
        chkScreenshot = New CheckBox()
        butPIN = New Button()
        pnlMain = New TableLayoutPanel()
        pnlRAMText = New TableLayoutPanel()
        lblRAMAVG = New Label()
        lblRAMCurrent = New Label()
        pnlCPUText = New TableLayoutPanel()
        lblCPUAVG = New Label()
        lblCPUCurrent = New Label()
        progressPing = New IMonProgressBar()
        pnlULText = New TableLayoutPanel()
        lblULAVG = New Label()
        pnlDLText = New TableLayoutPanel()
        lblDLAVG = New Label()
        progressUL1 = New IMonProgressBar()
        pnlTitle = New Panel()
        butShow = New Button()
        progressDL1 = New IMonProgressBar()
        pnlPingText = New TableLayoutPanel()
        lblPingAVG = New Label()
        lblPingCurrent = New Label()
        progressCPU = New IMonProgressBar()
        progressRAM = New IMonProgressBar()
        mnuShow1 = New ContextMenuStrip(components)
        mnuShow1DL = New ToolStripMenuItem()
        mnuShow1UL = New ToolStripMenuItem()
        mnuShowPing = New ToolStripMenuItem()
        mnuShowCPU1 = New ToolStripMenuItem()
        mnuShowRAM1 = New ToolStripMenuItem()
        timMain = New Timer(components)
        pnlLoading = New Panel()
        lblLoading = New Label()
        SaveFileDialog1 = New SaveFileDialog()
        CType(numDLMax, ComponentModel.ISupportInitialize).BeginInit()
        CType(numULMax, ComponentModel.ISupportInitialize).BeginInit()
        mnuTray.SuspendLayout()
        Panel1.SuspendLayout()
        pnlSettings.SuspendLayout()
        pnlHistory.SuspendLayout()
        CType(numHistorySeconds, ComponentModel.ISupportInitialize).BeginInit()
        CType(numFontSize, ComponentModel.ISupportInitialize).BeginInit()
        CType(numHistorybarSize, ComponentModel.ISupportInitialize).BeginInit()
        tblSettingsScreenshot.SuspendLayout()
        CType(numScreenshotTickCount, ComponentModel.ISupportInitialize).BeginInit()
        pnlMain.SuspendLayout()
        pnlRAMText.SuspendLayout()
        pnlCPUText.SuspendLayout()
        pnlULText.SuspendLayout()
        pnlDLText.SuspendLayout()
        pnlTitle.SuspendLayout()
        pnlPingText.SuspendLayout()
        mnuShow1.SuspendLayout()
        pnlLoading.SuspendLayout()
        SuspendLayout()
        ' 
        ' bgwNIC
        ' 
        bgwNIC.WorkerReportsProgress = True
        bgwNIC.WorkerSupportsCancellation = True
        ' 
        ' cboNIC
        ' 
        cboNIC.Dock = DockStyle.Fill
        cboNIC.DropDownStyle = ComboBoxStyle.DropDownList
        cboNIC.FlatStyle = FlatStyle.Flat
        cboNIC.FormattingEnabled = True
        cboNIC.Location = New Point(370, 0)
        cboNIC.Margin = New Padding(0)
        cboNIC.Name = "cboNIC"
        cboNIC.Size = New Size(370, 38)
        cboNIC.TabIndex = 2
        ' 
        ' cboFormat
        ' 
        cboFormat.Dock = DockStyle.Fill
        cboFormat.DropDownStyle = ComboBoxStyle.DropDownList
        cboFormat.FlatStyle = FlatStyle.Flat
        cboFormat.FormattingEnabled = True
        cboFormat.Items.AddRange(New Object() {"MBits", "MBytes"})
        cboFormat.Location = New Point(370, 128)
        cboFormat.Margin = New Padding(0)
        cboFormat.Name = "cboFormat"
        cboFormat.Size = New Size(370, 38)
        cboFormat.TabIndex = 3
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Dock = DockStyle.Fill
        Label1.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label1.Location = New Point(4, 0)
        Label1.Margin = New Padding(4, 0, 4, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(362, 32)
        Label1.TabIndex = 3
        Label1.Text = "NIC"
        Label1.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Dock = DockStyle.Fill
        Label2.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label2.Location = New Point(4, 128)
        Label2.Margin = New Padding(4, 0, 4, 0)
        Label2.Name = "Label2"
        Label2.Size = New Size(362, 32)
        Label2.TabIndex = 4
        Label2.Text = "Scale"
        Label2.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' lblDLSpeed
        ' 
        lblDLSpeed.AutoSize = True
        lblDLSpeed.Dock = DockStyle.Fill
        lblDLSpeed.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        lblDLSpeed.Location = New Point(4, 0)
        lblDLSpeed.Margin = New Padding(4, 0, 4, 0)
        lblDLSpeed.Name = "lblDLSpeed"
        lblDLSpeed.Size = New Size(192, 1)
        lblDLSpeed.TabIndex = 7
        lblDLSpeed.Text = "-"
        lblDLSpeed.TextAlign = ContentAlignment.BottomLeft
        ' 
        ' lblULSpeed
        ' 
        lblULSpeed.AutoSize = True
        lblULSpeed.Dock = DockStyle.Fill
        lblULSpeed.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        lblULSpeed.Location = New Point(4, 0)
        lblULSpeed.Margin = New Padding(4, 0, 4, 0)
        lblULSpeed.Name = "lblULSpeed"
        lblULSpeed.Size = New Size(192, 1)
        lblULSpeed.TabIndex = 8
        lblULSpeed.Text = "-"
        lblULSpeed.TextAlign = ContentAlignment.BottomLeft
        ' 
        ' numDLMax
        ' 
        numDLMax.BorderStyle = BorderStyle.FixedSingle
        numDLMax.DecimalPlaces = 2
        numDLMax.Dock = DockStyle.Fill
        numDLMax.Location = New Point(370, 64)
        numDLMax.Margin = New Padding(0)
        numDLMax.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        numDLMax.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        numDLMax.Name = "numDLMax"
        numDLMax.Size = New Size(370, 35)
        numDLMax.TabIndex = 0
        ' 
        ' numULMax
        ' 
        numULMax.BorderStyle = BorderStyle.FixedSingle
        numULMax.DecimalPlaces = 2
        numULMax.Dock = DockStyle.Fill
        numULMax.Location = New Point(370, 96)
        numULMax.Margin = New Padding(0)
        numULMax.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        numULMax.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        numULMax.Name = "numULMax"
        numULMax.Size = New Size(370, 35)
        numULMax.TabIndex = 1
        ' 
        ' sysTray
        ' 
        sysTray.ContextMenuStrip = mnuTray
        sysTray.Icon = CType(resources.GetObject("sysTray.Icon"), Icon)
        sysTray.Text = "ISMon"
        sysTray.Visible = True
        ' 
        ' mnuTray
        ' 
        mnuTray.Items.AddRange(New ToolStripItem() {mnuTrayShow, mnuMainSpeedTest, ToolStripSeparator2, mnuTrayResetWindow, mnuTrayClearHistory, ToolStripSeparator3, mnuTrayExit})
        mnuTray.Name = "mnuTray"
        mnuTray.Size = New Size(294, 160)
        ' 
        ' mnuTrayShow
        ' 
        mnuTrayShow.Name = "mnuTrayShow"
        mnuTrayShow.Size = New Size(293, 36)
        mnuTrayShow.Text = "Open"
        ' 
        ' mnuMainSpeedTest
        ' 
        mnuMainSpeedTest.Name = "mnuMainSpeedTest"
        mnuMainSpeedTest.Size = New Size(293, 36)
        mnuMainSpeedTest.Text = "Speed test"
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(290, 6)
        ' 
        ' mnuTrayResetWindow
        ' 
        mnuTrayResetWindow.Name = "mnuTrayResetWindow"
        mnuTrayResetWindow.Size = New Size(293, 36)
        mnuTrayResetWindow.Text = "Reset window position"
        ' 
        ' mnuTrayClearHistory
        ' 
        mnuTrayClearHistory.Name = "mnuTrayClearHistory"
        mnuTrayClearHistory.Size = New Size(293, 36)
        mnuTrayClearHistory.Text = "Clear history"
        ' 
        ' ToolStripSeparator3
        ' 
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        ToolStripSeparator3.Size = New Size(290, 6)
        ' 
        ' mnuTrayExit
        ' 
        mnuTrayExit.Name = "mnuTrayExit"
        mnuTrayExit.Size = New Size(293, 36)
        mnuTrayExit.Text = "Exit"
        ' 
        ' cboTrayIcon
        ' 
        cboTrayIcon.Dock = DockStyle.Fill
        cboTrayIcon.DropDownStyle = ComboBoxStyle.DropDownList
        cboTrayIcon.FlatStyle = FlatStyle.Flat
        cboTrayIcon.FormattingEnabled = True
        cboTrayIcon.Items.AddRange(New Object() {"Download Speed", "Upload Speed", "Ping Latency", "CPU", "RAM"})
        cboTrayIcon.Location = New Point(370, 480)
        cboTrayIcon.Margin = New Padding(0)
        cboTrayIcon.Name = "cboTrayIcon"
        cboTrayIcon.Size = New Size(370, 38)
        cboTrayIcon.TabIndex = 4
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Dock = DockStyle.Fill
        Label6.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label6.Location = New Point(4, 480)
        Label6.Margin = New Padding(4, 0, 4, 0)
        Label6.Name = "Label6"
        Label6.Size = New Size(362, 32)
        Label6.TabIndex = 14
        Label6.Text = "Tray icon display"
        Label6.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' ButThemeSwitch
        ' 
        pnlSettings.SetColumnSpan(ButThemeSwitch, 2)
        ButThemeSwitch.Dock = DockStyle.Fill
        ButThemeSwitch.FlatStyle = FlatStyle.Flat
        ButThemeSwitch.Location = New Point(4, 644)
        ButThemeSwitch.Margin = New Padding(4)
        ButThemeSwitch.Name = "ButThemeSwitch"
        ButThemeSwitch.Size = New Size(732, 24)
        ButThemeSwitch.TabIndex = 5
        ButThemeSwitch.Text = "Switch Theme"
        ButThemeSwitch.UseVisualStyleBackColor = True
        ' 
        ' butSettings
        ' 
        butSettings.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
        butSettings.FlatStyle = FlatStyle.Flat
        butSettings.Font = New Font("Segoe UI", 6.857143F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        butSettings.Location = New Point(467, 0)
        butSettings.Margin = New Padding(4)
        butSettings.Name = "butSettings"
        butSettings.Size = New Size(110, 42)
        butSettings.TabIndex = 16
        butSettings.Text = "˅ Settings"
        butSettings.UseVisualStyleBackColor = True
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Dock = DockStyle.Fill
        Label5.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label5.Location = New Point(4, 64)
        Label5.Margin = New Padding(4, 0, 4, 0)
        Label5.Name = "Label5"
        Label5.Size = New Size(362, 32)
        Label5.TabIndex = 17
        Label5.Text = "Download speed max"
        Label5.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Dock = DockStyle.Fill
        Label8.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label8.Location = New Point(4, 96)
        Label8.Margin = New Padding(4, 0, 4, 0)
        Label8.Name = "Label8"
        Label8.Size = New Size(362, 32)
        Label8.TabIndex = 18
        Label8.Text = "Upload speed max"
        Label8.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' butMin
        ' 
        butMin.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
        butMin.FlatStyle = FlatStyle.Flat
        butMin.Font = New Font("Segoe UI", 6.857143F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        butMin.Location = New Point(668, 0)
        butMin.Margin = New Padding(4, 4, 0, 4)
        butMin.Name = "butMin"
        butMin.Size = New Size(39, 42)
        butMin.TabIndex = 19
        butMin.Text = "–"
        butMin.UseVisualStyleBackColor = True
        ' 
        ' butClose
        ' 
        butClose.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
        butClose.FlatStyle = FlatStyle.Flat
        butClose.Font = New Font("Segoe UI", 6.857143F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        butClose.Location = New Point(708, 0)
        butClose.Margin = New Padding(0, 4, 4, 4)
        butClose.Name = "butClose"
        butClose.Size = New Size(39, 42)
        butClose.TabIndex = 20
        butClose.Text = "X"
        butClose.UseVisualStyleBackColor = True
        ' 
        ' lblTitle
        ' 
        lblTitle.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        lblTitle.BackColor = SystemColors.Control
        lblTitle.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblTitle.Location = New Point(0, 0)
        lblTitle.Margin = New Padding(4, 0, 4, 0)
        lblTitle.Name = "lblTitle"
        lblTitle.Padding = New Padding(3, 5, 0, 0)
        lblTitle.Size = New Size(751, 46)
        lblTitle.TabIndex = 21
        lblTitle.Text = "ISMon"
        ' 
        ' Panel1
        ' 
        pnlMain.SetColumnSpan(Panel1, 2)
        Panel1.Controls.Add(pnlSettings)
        Panel1.Dock = DockStyle.Fill
        Panel1.Location = New Point(4, -425)
        Panel1.Margin = New Padding(4)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(743, 672)
        Panel1.TabIndex = 22
        ' 
        ' pnlSettings
        ' 
        pnlSettings.ColumnCount = 2
        pnlSettings.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
        pnlSettings.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
        pnlSettings.Controls.Add(Label20, 0, 17)
        pnlSettings.Controls.Add(chkHideWindow, 1, 19)
        pnlSettings.Controls.Add(Label7, 0, 19)
        pnlSettings.Controls.Add(pnlHistory, 1, 6)
        pnlSettings.Controls.Add(chkShowProgressbar, 1, 13)
        pnlSettings.Controls.Add(chkRunAtStartup, 1, 18)
        pnlSettings.Controls.Add(chkShowGridlines, 1, 11)
        pnlSettings.Controls.Add(Label14, 0, 18)
        pnlSettings.Controls.Add(chkVerticalProgress, 1, 16)
        pnlSettings.Controls.Add(chkShowScale, 1, 14)
        pnlSettings.Controls.Add(Label13, 0, 16)
        pnlSettings.Controls.Add(cboTrayIcon, 1, 15)
        pnlSettings.Controls.Add(chkFillGraph, 1, 8)
        pnlSettings.Controls.Add(Label6, 0, 15)
        pnlSettings.Controls.Add(Label9, 0, 13)
        pnlSettings.Controls.Add(chkShowGraph, 1, 12)
        pnlSettings.Controls.Add(Label19, 0, 1)
        pnlSettings.Controls.Add(Label11, 0, 14)
        pnlSettings.Controls.Add(Label1, 0, 0)
        pnlSettings.Controls.Add(cboNIC, 1, 0)
        pnlSettings.Controls.Add(txtPingAddress, 1, 1)
        pnlSettings.Controls.Add(chkShowHistoryText, 1, 10)
        pnlSettings.Controls.Add(Label5, 0, 2)
        pnlSettings.Controls.Add(Label3, 0, 11)
        pnlSettings.Controls.Add(Label18, 0, 12)
        pnlSettings.Controls.Add(numDLMax, 1, 2)
        pnlSettings.Controls.Add(numFontSize, 1, 9)
        pnlSettings.Controls.Add(Label8, 0, 3)
        pnlSettings.Controls.Add(Label4, 0, 8)
        pnlSettings.Controls.Add(Label15, 0, 6)
        pnlSettings.Controls.Add(numHistorybarSize, 1, 5)
        pnlSettings.Controls.Add(numULMax, 1, 3)
        pnlSettings.Controls.Add(Label17, 0, 10)
        pnlSettings.Controls.Add(Label2, 0, 4)
        pnlSettings.Controls.Add(Label10, 0, 9)
        pnlSettings.Controls.Add(cboFormat, 1, 4)
        pnlSettings.Controls.Add(Label16, 0, 5)
        pnlSettings.Controls.Add(Label12, 0, 7)
        pnlSettings.Controls.Add(chkColourCodeProgress, 1, 7)
        pnlSettings.Controls.Add(ButThemeSwitch, 0, 20)
        pnlSettings.Controls.Add(tblSettingsScreenshot, 1, 17)
        pnlSettings.Dock = DockStyle.Fill
        pnlSettings.Location = New Point(0, 0)
        pnlSettings.Margin = New Padding(0)
        pnlSettings.Name = "pnlSettings"
        pnlSettings.Padding = New Padding(0, 0, 3, 0)
        pnlSettings.RowCount = 21
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.RowStyles.Add(New RowStyle(SizeType.Percent, 4.761904F))
        pnlSettings.Size = New Size(743, 672)
        pnlSettings.TabIndex = 25
        ' 
        ' Label20
        ' 
        Label20.AutoSize = True
        Label20.Dock = DockStyle.Fill
        Label20.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label20.Location = New Point(4, 544)
        Label20.Margin = New Padding(4, 0, 4, 0)
        Label20.Name = "Label20"
        Label20.Size = New Size(362, 32)
        Label20.TabIndex = 49
        Label20.Text = "Automatic screenshot"
        Label20.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' chkHideWindow
        ' 
        chkHideWindow.AutoSize = True
        chkHideWindow.Dock = DockStyle.Fill
        chkHideWindow.FlatStyle = FlatStyle.Flat
        chkHideWindow.Location = New Point(374, 612)
        chkHideWindow.Margin = New Padding(4)
        chkHideWindow.Name = "chkHideWindow"
        chkHideWindow.Size = New Size(362, 24)
        chkHideWindow.TabIndex = 48
        chkHideWindow.UseVisualStyleBackColor = True
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Dock = DockStyle.Fill
        Label7.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label7.Location = New Point(4, 608)
        Label7.Margin = New Padding(4, 0, 4, 0)
        Label7.Name = "Label7"
        Label7.Size = New Size(362, 32)
        Label7.TabIndex = 47
        Label7.Text = "Hide window (taskbar)"
        Label7.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' pnlHistory
        ' 
        pnlHistory.ColumnCount = 2
        pnlHistory.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
        pnlHistory.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
        pnlHistory.Controls.Add(butHistoryClear, 1, 0)
        pnlHistory.Controls.Add(numHistorySeconds, 0, 0)
        pnlHistory.Dock = DockStyle.Fill
        pnlHistory.Location = New Point(370, 192)
        pnlHistory.Margin = New Padding(0)
        pnlHistory.Name = "pnlHistory"
        pnlHistory.RowCount = 1
        pnlHistory.RowStyles.Add(New RowStyle(SizeType.Percent, 100F))
        pnlHistory.RowStyles.Add(New RowStyle(SizeType.Absolute, 20F))
        pnlHistory.Size = New Size(370, 32)
        pnlHistory.TabIndex = 29
        ' 
        ' butHistoryClear
        ' 
        butHistoryClear.Dock = DockStyle.Fill
        butHistoryClear.FlatStyle = FlatStyle.Flat
        butHistoryClear.Font = New Font("Segoe UI", 6.857143F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        butHistoryClear.Location = New Point(185, 0)
        butHistoryClear.Margin = New Padding(0, 0, 0, 3)
        butHistoryClear.Name = "butHistoryClear"
        butHistoryClear.Size = New Size(185, 29)
        butHistoryClear.TabIndex = 33
        butHistoryClear.Text = "Clear"
        butHistoryClear.UseVisualStyleBackColor = True
        ' 
        ' numHistorySeconds
        ' 
        numHistorySeconds.BorderStyle = BorderStyle.FixedSingle
        numHistorySeconds.Dock = DockStyle.Fill
        numHistorySeconds.Location = New Point(0, 0)
        numHistorySeconds.Margin = New Padding(0)
        numHistorySeconds.Maximum = New Decimal(New Integer() {600, 0, 0, 0})
        numHistorySeconds.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        numHistorySeconds.Name = "numHistorySeconds"
        numHistorySeconds.Size = New Size(185, 35)
        numHistorySeconds.TabIndex = 32
        numHistorySeconds.Value = New Decimal(New Integer() {30, 0, 0, 0})
        ' 
        ' chkShowProgressbar
        ' 
        chkShowProgressbar.AutoSize = True
        chkShowProgressbar.Dock = DockStyle.Fill
        chkShowProgressbar.FlatStyle = FlatStyle.Flat
        chkShowProgressbar.Location = New Point(374, 420)
        chkShowProgressbar.Margin = New Padding(4)
        chkShowProgressbar.Name = "chkShowProgressbar"
        chkShowProgressbar.Size = New Size(362, 24)
        chkShowProgressbar.TabIndex = 44
        chkShowProgressbar.UseVisualStyleBackColor = True
        ' 
        ' chkRunAtStartup
        ' 
        chkRunAtStartup.AutoSize = True
        chkRunAtStartup.Dock = DockStyle.Fill
        chkRunAtStartup.FlatStyle = FlatStyle.Flat
        chkRunAtStartup.Location = New Point(374, 580)
        chkRunAtStartup.Margin = New Padding(4)
        chkRunAtStartup.Name = "chkRunAtStartup"
        chkRunAtStartup.Size = New Size(362, 24)
        chkRunAtStartup.TabIndex = 24
        chkRunAtStartup.UseVisualStyleBackColor = True
        ' 
        ' chkShowGridlines
        ' 
        chkShowGridlines.AutoSize = True
        chkShowGridlines.Dock = DockStyle.Fill
        chkShowGridlines.FlatStyle = FlatStyle.Flat
        chkShowGridlines.Location = New Point(374, 356)
        chkShowGridlines.Margin = New Padding(4)
        chkShowGridlines.Name = "chkShowGridlines"
        chkShowGridlines.Size = New Size(362, 24)
        chkShowGridlines.TabIndex = 40
        chkShowGridlines.UseVisualStyleBackColor = True
        ' 
        ' Label14
        ' 
        Label14.AutoSize = True
        Label14.Dock = DockStyle.Fill
        Label14.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label14.Location = New Point(4, 576)
        Label14.Margin = New Padding(4, 0, 4, 0)
        Label14.Name = "Label14"
        Label14.Size = New Size(362, 32)
        Label14.TabIndex = 28
        Label14.Text = "Run at startup"
        Label14.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' chkVerticalProgress
        ' 
        chkVerticalProgress.AutoSize = True
        chkVerticalProgress.Dock = DockStyle.Fill
        chkVerticalProgress.FlatStyle = FlatStyle.Flat
        chkVerticalProgress.Location = New Point(374, 516)
        chkVerticalProgress.Margin = New Padding(4)
        chkVerticalProgress.Name = "chkVerticalProgress"
        chkVerticalProgress.Size = New Size(362, 24)
        chkVerticalProgress.TabIndex = 20
        chkVerticalProgress.UseVisualStyleBackColor = True
        ' 
        ' chkShowScale
        ' 
        chkShowScale.AutoSize = True
        chkShowScale.Dock = DockStyle.Fill
        chkShowScale.FlatStyle = FlatStyle.Flat
        chkShowScale.Location = New Point(374, 452)
        chkShowScale.Margin = New Padding(4)
        chkShowScale.Name = "chkShowScale"
        chkShowScale.Size = New Size(362, 24)
        chkShowScale.TabIndex = 23
        chkShowScale.UseVisualStyleBackColor = True
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Dock = DockStyle.Fill
        Label13.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label13.Location = New Point(4, 512)
        Label13.Margin = New Padding(4, 0, 4, 0)
        Label13.Name = "Label13"
        Label13.Size = New Size(362, 32)
        Label13.TabIndex = 27
        Label13.Text = "Vertical progressbar"
        Label13.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' chkFillGraph
        ' 
        chkFillGraph.AutoSize = True
        chkFillGraph.Dock = DockStyle.Fill
        chkFillGraph.FlatStyle = FlatStyle.Flat
        chkFillGraph.Location = New Point(374, 260)
        chkFillGraph.Margin = New Padding(4)
        chkFillGraph.Name = "chkFillGraph"
        chkFillGraph.Size = New Size(362, 24)
        chkFillGraph.TabIndex = 42
        chkFillGraph.UseVisualStyleBackColor = True
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Dock = DockStyle.Fill
        Label9.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label9.Location = New Point(4, 416)
        Label9.Margin = New Padding(4, 0, 4, 0)
        Label9.Name = "Label9"
        Label9.Size = New Size(362, 32)
        Label9.TabIndex = 43
        Label9.Text = "Show progressbar"
        Label9.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' chkShowGraph
        ' 
        chkShowGraph.AutoSize = True
        chkShowGraph.Dock = DockStyle.Fill
        chkShowGraph.FlatStyle = FlatStyle.Flat
        chkShowGraph.Location = New Point(374, 388)
        chkShowGraph.Margin = New Padding(4)
        chkShowGraph.Name = "chkShowGraph"
        chkShowGraph.Size = New Size(362, 24)
        chkShowGraph.TabIndex = 38
        chkShowGraph.UseVisualStyleBackColor = True
        ' 
        ' Label19
        ' 
        Label19.AutoSize = True
        Label19.Dock = DockStyle.Fill
        Label19.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label19.Location = New Point(4, 32)
        Label19.Margin = New Padding(4, 0, 4, 0)
        Label19.Name = "Label19"
        Label19.Size = New Size(362, 32)
        Label19.TabIndex = 45
        Label19.Text = "Ping address"
        Label19.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Dock = DockStyle.Fill
        Label11.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label11.Location = New Point(4, 448)
        Label11.Margin = New Padding(4, 0, 4, 0)
        Label11.Name = "Label11"
        Label11.Size = New Size(362, 32)
        Label11.TabIndex = 25
        Label11.Text = "Show scale"
        Label11.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtPingAddress
        ' 
        txtPingAddress.BorderStyle = BorderStyle.FixedSingle
        txtPingAddress.Dock = DockStyle.Fill
        txtPingAddress.Location = New Point(370, 32)
        txtPingAddress.Margin = New Padding(0)
        txtPingAddress.Name = "txtPingAddress"
        txtPingAddress.Size = New Size(370, 35)
        txtPingAddress.TabIndex = 46
        ' 
        ' chkShowHistoryText
        ' 
        chkShowHistoryText.AutoSize = True
        chkShowHistoryText.Dock = DockStyle.Fill
        chkShowHistoryText.FlatStyle = FlatStyle.Flat
        chkShowHistoryText.Location = New Point(374, 324)
        chkShowHistoryText.Margin = New Padding(4)
        chkShowHistoryText.Name = "chkShowHistoryText"
        chkShowHistoryText.Size = New Size(362, 24)
        chkShowHistoryText.TabIndex = 36
        chkShowHistoryText.UseVisualStyleBackColor = True
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Dock = DockStyle.Fill
        Label3.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label3.Location = New Point(4, 352)
        Label3.Margin = New Padding(4, 0, 4, 0)
        Label3.Name = "Label3"
        Label3.Size = New Size(362, 32)
        Label3.TabIndex = 39
        Label3.Text = "Show gridlines"
        Label3.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label18
        ' 
        Label18.AutoSize = True
        Label18.Dock = DockStyle.Fill
        Label18.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label18.Location = New Point(4, 384)
        Label18.Margin = New Padding(4, 0, 4, 0)
        Label18.Name = "Label18"
        Label18.Size = New Size(362, 32)
        Label18.TabIndex = 37
        Label18.Text = "Show history graph"
        Label18.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' numFontSize
        ' 
        numFontSize.BorderStyle = BorderStyle.FixedSingle
        numFontSize.Dock = DockStyle.Fill
        numFontSize.Location = New Point(370, 288)
        numFontSize.Margin = New Padding(0)
        numFontSize.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        numFontSize.Name = "numFontSize"
        numFontSize.Size = New Size(370, 35)
        numFontSize.TabIndex = 21
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Dock = DockStyle.Fill
        Label4.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label4.Location = New Point(4, 256)
        Label4.Margin = New Padding(4, 0, 4, 0)
        Label4.Name = "Label4"
        Label4.Size = New Size(362, 32)
        Label4.TabIndex = 41
        Label4.Text = "Fill history graph"
        Label4.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Dock = DockStyle.Fill
        Label15.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label15.Location = New Point(4, 192)
        Label15.Margin = New Padding(4, 0, 4, 0)
        Label15.Name = "Label15"
        Label15.Size = New Size(362, 32)
        Label15.TabIndex = 30
        Label15.Text = "History (seconds)"
        Label15.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' numHistorybarSize
        ' 
        numHistorybarSize.BorderStyle = BorderStyle.FixedSingle
        numHistorybarSize.Dock = DockStyle.Fill
        numHistorybarSize.Location = New Point(370, 160)
        numHistorybarSize.Margin = New Padding(0)
        numHistorybarSize.Maximum = New Decimal(New Integer() {95, 0, 0, 0})
        numHistorybarSize.Name = "numHistorybarSize"
        numHistorybarSize.Size = New Size(370, 35)
        numHistorybarSize.TabIndex = 34
        numHistorybarSize.Value = New Decimal(New Integer() {5, 0, 0, 0})
        ' 
        ' Label17
        ' 
        Label17.AutoSize = True
        Label17.Dock = DockStyle.Fill
        Label17.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label17.Location = New Point(4, 320)
        Label17.Margin = New Padding(4, 0, 4, 0)
        Label17.Name = "Label17"
        Label17.Size = New Size(362, 32)
        Label17.TabIndex = 35
        Label17.Text = "Show average text"
        Label17.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Dock = DockStyle.Fill
        Label10.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label10.Location = New Point(4, 288)
        Label10.Margin = New Padding(4, 0, 4, 0)
        Label10.Name = "Label10"
        Label10.Size = New Size(362, 32)
        Label10.TabIndex = 22
        Label10.Text = "Font size"
        Label10.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label16
        ' 
        Label16.AutoSize = True
        Label16.Dock = DockStyle.Fill
        Label16.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label16.Location = New Point(4, 160)
        Label16.Margin = New Padding(4, 0, 4, 0)
        Label16.Name = "Label16"
        Label16.Size = New Size(362, 32)
        Label16.TabIndex = 33
        Label16.Text = "Average bar size (%)"
        Label16.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Dock = DockStyle.Fill
        Label12.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        Label12.Location = New Point(4, 224)
        Label12.Margin = New Padding(4, 0, 4, 0)
        Label12.Name = "Label12"
        Label12.Size = New Size(362, 32)
        Label12.TabIndex = 26
        Label12.Text = "Colour code progressbar"
        Label12.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' chkColourCodeProgress
        ' 
        chkColourCodeProgress.AutoSize = True
        chkColourCodeProgress.Dock = DockStyle.Fill
        chkColourCodeProgress.FlatStyle = FlatStyle.Flat
        chkColourCodeProgress.Location = New Point(374, 228)
        chkColourCodeProgress.Margin = New Padding(4)
        chkColourCodeProgress.Name = "chkColourCodeProgress"
        chkColourCodeProgress.Size = New Size(362, 24)
        chkColourCodeProgress.TabIndex = 19
        chkColourCodeProgress.UseVisualStyleBackColor = True
        ' 
        ' tblSettingsScreenshot
        ' 
        tblSettingsScreenshot.ColumnCount = 3
        tblSettingsScreenshot.ColumnStyles.Add(New ColumnStyle())
        tblSettingsScreenshot.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 80F))
        tblSettingsScreenshot.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 20F))
        tblSettingsScreenshot.Controls.Add(numScreenshotTickCount, 2, 0)
        tblSettingsScreenshot.Controls.Add(txtScreenshotFilename, 1, 0)
        tblSettingsScreenshot.Controls.Add(chkScreenshot, 0, 0)
        tblSettingsScreenshot.Dock = DockStyle.Fill
        tblSettingsScreenshot.Location = New Point(370, 544)
        tblSettingsScreenshot.Margin = New Padding(0)
        tblSettingsScreenshot.Name = "tblSettingsScreenshot"
        tblSettingsScreenshot.RowCount = 1
        tblSettingsScreenshot.RowStyles.Add(New RowStyle(SizeType.Percent, 100F))
        tblSettingsScreenshot.Size = New Size(370, 32)
        tblSettingsScreenshot.TabIndex = 50
        ' 
        ' numScreenshotTickCount
        ' 
        numScreenshotTickCount.BorderStyle = BorderStyle.FixedSingle
        numScreenshotTickCount.Dock = DockStyle.Fill
        numScreenshotTickCount.Location = New Point(301, 0)
        numScreenshotTickCount.Margin = New Padding(0)
        numScreenshotTickCount.Maximum = New Decimal(New Integer() {600, 0, 0, 0})
        numScreenshotTickCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        numScreenshotTickCount.Name = "numScreenshotTickCount"
        numScreenshotTickCount.Size = New Size(69, 35)
        numScreenshotTickCount.TabIndex = 48
        numScreenshotTickCount.Value = New Decimal(New Integer() {60, 0, 0, 0})
        ' 
        ' txtScreenshotFilename
        ' 
        txtScreenshotFilename.BorderStyle = BorderStyle.FixedSingle
        txtScreenshotFilename.Dock = DockStyle.Fill
        txtScreenshotFilename.Font = New Font("Segoe UI", 8.142858F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtScreenshotFilename.Location = New Point(28, 1)
        txtScreenshotFilename.Margin = New Padding(0, 1, 0, 0)
        txtScreenshotFilename.Name = "txtScreenshotFilename"
        txtScreenshotFilename.Size = New Size(273, 33)
        txtScreenshotFilename.TabIndex = 47
        ' 
        ' chkScreenshot
        ' 
        chkScreenshot.AutoSize = True
        chkScreenshot.Dock = DockStyle.Fill
        chkScreenshot.FlatStyle = FlatStyle.Flat
        chkScreenshot.Location = New Point(4, 4)
        chkScreenshot.Margin = New Padding(4)
        chkScreenshot.Name = "chkScreenshot"
        chkScreenshot.Size = New Size(20, 24)
        chkScreenshot.TabIndex = 21
        chkScreenshot.UseVisualStyleBackColor = True
        ' 
        ' butPIN
        ' 
        butPIN.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
        butPIN.FlatStyle = FlatStyle.Flat
        butPIN.Font = New Font("Segoe UI", 6.857143F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        butPIN.Location = New Point(578, 0)
        butPIN.Margin = New Padding(4)
        butPIN.Name = "butPIN"
        butPIN.Size = New Size(76, 42)
        butPIN.TabIndex = 25
        butPIN.Text = "Pin"
        butPIN.UseVisualStyleBackColor = True
        ' 
        ' pnlMain
        ' 
        pnlMain.BackColor = SystemColors.Window
        pnlMain.ColumnCount = 2
        pnlMain.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 200F))
        pnlMain.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100F))
        pnlMain.Controls.Add(pnlRAMText, 0, 5)
        pnlMain.Controls.Add(pnlCPUText, 0, 4)
        pnlMain.Controls.Add(progressPing, 1, 3)
        pnlMain.Controls.Add(pnlULText, 0, 2)
        pnlMain.Controls.Add(pnlDLText, 0, 1)
        pnlMain.Controls.Add(Panel1, 0, 6)
        pnlMain.Controls.Add(progressUL1, 1, 2)
        pnlMain.Controls.Add(pnlTitle, 0, 0)
        pnlMain.Controls.Add(progressDL1, 1, 1)
        pnlMain.Controls.Add(pnlPingText, 0, 3)
        pnlMain.Controls.Add(progressCPU, 1, 4)
        pnlMain.Controls.Add(progressRAM, 1, 5)
        pnlMain.Dock = DockStyle.Fill
        pnlMain.Location = New Point(6, 6)
        pnlMain.Margin = New Padding(0)
        pnlMain.Name = "pnlMain"
        pnlMain.RowCount = 7
        pnlMain.RowStyles.Add(New RowStyle(SizeType.Absolute, 46F))
        pnlMain.RowStyles.Add(New RowStyle(SizeType.Percent, 20F))
        pnlMain.RowStyles.Add(New RowStyle(SizeType.Percent, 20F))
        pnlMain.RowStyles.Add(New RowStyle(SizeType.Percent, 20F))
        pnlMain.RowStyles.Add(New RowStyle(SizeType.Percent, 20F))
        pnlMain.RowStyles.Add(New RowStyle(SizeType.Percent, 20F))
        pnlMain.RowStyles.Add(New RowStyle(SizeType.Absolute, 680F))
        pnlMain.Size = New Size(751, 251)
        pnlMain.TabIndex = 26
        ' 
        ' pnlRAMText
        ' 
        pnlRAMText.ColumnCount = 1
        pnlRAMText.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100F))
        pnlRAMText.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 20F))
        pnlRAMText.Controls.Add(lblRAMAVG, 0, 1)
        pnlRAMText.Controls.Add(lblRAMCurrent, 0, 0)
        pnlRAMText.Dock = DockStyle.Fill
        pnlRAMText.Location = New Point(0, -334)
        pnlRAMText.Margin = New Padding(0)
        pnlRAMText.Name = "pnlRAMText"
        pnlRAMText.RowCount = 2
        pnlRAMText.RowStyles.Add(New RowStyle(SizeType.Percent, 66.67F))
        pnlRAMText.RowStyles.Add(New RowStyle(SizeType.Percent, 33.33F))
        pnlRAMText.RowStyles.Add(New RowStyle(SizeType.Absolute, 20F))
        pnlRAMText.Size = New Size(200, 1)
        pnlRAMText.TabIndex = 42
        ' 
        ' lblRAMAVG
        ' 
        lblRAMAVG.AutoSize = True
        lblRAMAVG.Font = New Font("Segoe UI", 7.8F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblRAMAVG.Location = New Point(8, 0)
        lblRAMAVG.Margin = New Padding(8, 0, 4, 0)
        lblRAMAVG.Name = "lblRAMAVG"
        lblRAMAVG.Size = New Size(20, 1)
        lblRAMAVG.TabIndex = 11
        lblRAMAVG.Text = "-"
        ' 
        ' lblRAMCurrent
        ' 
        lblRAMCurrent.AutoSize = True
        lblRAMCurrent.Dock = DockStyle.Fill
        lblRAMCurrent.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        lblRAMCurrent.Location = New Point(4, 0)
        lblRAMCurrent.Margin = New Padding(4, 0, 4, 0)
        lblRAMCurrent.Name = "lblRAMCurrent"
        lblRAMCurrent.Size = New Size(192, 1)
        lblRAMCurrent.TabIndex = 9
        lblRAMCurrent.Text = "-"
        lblRAMCurrent.TextAlign = ContentAlignment.BottomLeft
        ' 
        ' pnlCPUText
        ' 
        pnlCPUText.ColumnCount = 1
        pnlCPUText.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100F))
        pnlCPUText.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 20F))
        pnlCPUText.Controls.Add(lblCPUAVG, 0, 1)
        pnlCPUText.Controls.Add(lblCPUCurrent, 0, 0)
        pnlCPUText.Dock = DockStyle.Fill
        pnlCPUText.Location = New Point(0, -239)
        pnlCPUText.Margin = New Padding(0)
        pnlCPUText.Name = "pnlCPUText"
        pnlCPUText.RowCount = 2
        pnlCPUText.RowStyles.Add(New RowStyle(SizeType.Percent, 66.67F))
        pnlCPUText.RowStyles.Add(New RowStyle(SizeType.Percent, 33.33F))
        pnlCPUText.RowStyles.Add(New RowStyle(SizeType.Absolute, 20F))
        pnlCPUText.Size = New Size(200, 1)
        pnlCPUText.TabIndex = 41
        ' 
        ' lblCPUAVG
        ' 
        lblCPUAVG.AutoSize = True
        lblCPUAVG.Font = New Font("Segoe UI", 7.8F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblCPUAVG.Location = New Point(8, 0)
        lblCPUAVG.Margin = New Padding(8, 0, 4, 0)
        lblCPUAVG.Name = "lblCPUAVG"
        lblCPUAVG.Size = New Size(20, 1)
        lblCPUAVG.TabIndex = 11
        lblCPUAVG.Text = "-"
        ' 
        ' lblCPUCurrent
        ' 
        lblCPUCurrent.AutoSize = True
        lblCPUCurrent.Dock = DockStyle.Fill
        lblCPUCurrent.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        lblCPUCurrent.Location = New Point(4, 0)
        lblCPUCurrent.Margin = New Padding(4, 0, 4, 0)
        lblCPUCurrent.Name = "lblCPUCurrent"
        lblCPUCurrent.Size = New Size(192, 1)
        lblCPUCurrent.TabIndex = 9
        lblCPUCurrent.Text = "-"
        lblCPUCurrent.TextAlign = ContentAlignment.BottomLeft
        ' 
        ' progressPing
        ' 
        progressPing.BorderStyle = BorderStyle.FixedSingle
        progressPing.Dock = DockStyle.Fill
        progressPing.Location = New Point(204, -140)
        progressPing.Margin = New Padding(4, 4, 4, 4)
        progressPing.Name = "progressPing"
        progressPing.Size = New Size(543, 1)
        progressPing.TabIndex = 38
        ' 
        ' pnlULText
        ' 
        pnlULText.ColumnCount = 1
        pnlULText.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100F))
        pnlULText.Controls.Add(lblULAVG, 0, 1)
        pnlULText.Controls.Add(lblULSpeed, 0, 0)
        pnlULText.Dock = DockStyle.Fill
        pnlULText.Location = New Point(0, -49)
        pnlULText.Margin = New Padding(0)
        pnlULText.Name = "pnlULText"
        pnlULText.RowCount = 2
        pnlULText.RowStyles.Add(New RowStyle(SizeType.Percent, 66.666664F))
        pnlULText.RowStyles.Add(New RowStyle(SizeType.Percent, 33.333332F))
        pnlULText.Size = New Size(200, 1)
        pnlULText.TabIndex = 28
        ' 
        ' lblULAVG
        ' 
        lblULAVG.AutoSize = True
        lblULAVG.Font = New Font("Segoe UI", 7.8F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblULAVG.Location = New Point(8, 0)
        lblULAVG.Margin = New Padding(8, 0, 4, 0)
        lblULAVG.Name = "lblULAVG"
        lblULAVG.Size = New Size(20, 1)
        lblULAVG.TabIndex = 9
        lblULAVG.Text = "-"
        ' 
        ' pnlDLText
        ' 
        pnlDLText.ColumnCount = 1
        pnlDLText.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100F))
        pnlDLText.Controls.Add(lblDLAVG, 0, 1)
        pnlDLText.Controls.Add(lblDLSpeed, 0, 0)
        pnlDLText.Dock = DockStyle.Fill
        pnlDLText.Location = New Point(0, 46)
        pnlDLText.Margin = New Padding(0)
        pnlDLText.Name = "pnlDLText"
        pnlDLText.RowCount = 2
        pnlDLText.RowStyles.Add(New RowStyle(SizeType.Percent, 66.666664F))
        pnlDLText.RowStyles.Add(New RowStyle(SizeType.Percent, 33.333332F))
        pnlDLText.Size = New Size(200, 1)
        pnlDLText.TabIndex = 27
        ' 
        ' lblDLAVG
        ' 
        lblDLAVG.AutoSize = True
        lblDLAVG.Font = New Font("Segoe UI", 7.8F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblDLAVG.Location = New Point(8, 0)
        lblDLAVG.Margin = New Padding(8, 0, 4, 0)
        lblDLAVG.Name = "lblDLAVG"
        lblDLAVG.Size = New Size(20, 1)
        lblDLAVG.TabIndex = 8
        lblDLAVG.Text = "-"
        ' 
        ' progressUL1
        ' 
        progressUL1.BorderStyle = BorderStyle.FixedSingle
        progressUL1.Dock = DockStyle.Fill
        progressUL1.Location = New Point(204, -45)
        progressUL1.Margin = New Padding(4, 4, 4, 4)
        progressUL1.Name = "progressUL1"
        progressUL1.Size = New Size(543, 1)
        progressUL1.TabIndex = 30
        ' 
        ' pnlTitle
        ' 
        pnlMain.SetColumnSpan(pnlTitle, 2)
        pnlTitle.Controls.Add(butShow)
        pnlTitle.Controls.Add(butClose)
        pnlTitle.Controls.Add(butMin)
        pnlTitle.Controls.Add(butPIN)
        pnlTitle.Controls.Add(butSettings)
        pnlTitle.Controls.Add(lblTitle)
        pnlTitle.Dock = DockStyle.Fill
        pnlTitle.Location = New Point(0, 0)
        pnlTitle.Margin = New Padding(0)
        pnlTitle.Name = "pnlTitle"
        pnlTitle.Size = New Size(751, 46)
        pnlTitle.TabIndex = 27
        ' 
        ' butShow
        ' 
        butShow.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
        butShow.FlatStyle = FlatStyle.Flat
        butShow.Font = New Font("Segoe UI", 6.857143F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        butShow.Location = New Point(376, 0)
        butShow.Margin = New Padding(0)
        butShow.Name = "butShow"
        butShow.Size = New Size(90, 42)
        butShow.TabIndex = 26
        butShow.Text = "˅ Show"
        butShow.UseVisualStyleBackColor = True
        ' 
        ' progressDL1
        ' 
        progressDL1.BorderStyle = BorderStyle.FixedSingle
        progressDL1.Dock = DockStyle.Fill
        progressDL1.Location = New Point(204, 50)
        progressDL1.Margin = New Padding(4, 4, 4, 4)
        progressDL1.Name = "progressDL1"
        progressDL1.Size = New Size(543, 1)
        progressDL1.TabIndex = 29
        ' 
        ' pnlPingText
        ' 
        pnlPingText.ColumnCount = 1
        pnlPingText.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100F))
        pnlPingText.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 20F))
        pnlPingText.Controls.Add(lblPingAVG, 0, 1)
        pnlPingText.Controls.Add(lblPingCurrent, 0, 0)
        pnlPingText.Dock = DockStyle.Fill
        pnlPingText.Location = New Point(0, -144)
        pnlPingText.Margin = New Padding(0)
        pnlPingText.Name = "pnlPingText"
        pnlPingText.RowCount = 2
        pnlPingText.RowStyles.Add(New RowStyle(SizeType.Percent, 66.67F))
        pnlPingText.RowStyles.Add(New RowStyle(SizeType.Percent, 33.33F))
        pnlPingText.RowStyles.Add(New RowStyle(SizeType.Absolute, 20F))
        pnlPingText.Size = New Size(200, 1)
        pnlPingText.TabIndex = 37
        ' 
        ' lblPingAVG
        ' 
        lblPingAVG.AutoSize = True
        lblPingAVG.Font = New Font("Segoe UI", 7.8F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblPingAVG.Location = New Point(8, 0)
        lblPingAVG.Margin = New Padding(8, 0, 4, 0)
        lblPingAVG.Name = "lblPingAVG"
        lblPingAVG.Size = New Size(20, 1)
        lblPingAVG.TabIndex = 11
        lblPingAVG.Text = "-"
        ' 
        ' lblPingCurrent
        ' 
        lblPingCurrent.AutoSize = True
        lblPingCurrent.Dock = DockStyle.Fill
        lblPingCurrent.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
        lblPingCurrent.Location = New Point(4, 0)
        lblPingCurrent.Margin = New Padding(4, 0, 4, 0)
        lblPingCurrent.Name = "lblPingCurrent"
        lblPingCurrent.Size = New Size(192, 1)
        lblPingCurrent.TabIndex = 9
        lblPingCurrent.Text = "-"
        lblPingCurrent.TextAlign = ContentAlignment.BottomLeft
        ' 
        ' progressCPU
        ' 
        progressCPU.BorderStyle = BorderStyle.FixedSingle
        progressCPU.Dock = DockStyle.Fill
        progressCPU.Location = New Point(204, -235)
        progressCPU.Margin = New Padding(4, 4, 4, 4)
        progressCPU.Name = "progressCPU"
        progressCPU.Size = New Size(543, 1)
        progressCPU.TabIndex = 39
        ' 
        ' progressRAM
        ' 
        progressRAM.BorderStyle = BorderStyle.FixedSingle
        progressRAM.Dock = DockStyle.Fill
        progressRAM.Location = New Point(204, -330)
        progressRAM.Margin = New Padding(4, 4, 4, 4)
        progressRAM.Name = "progressRAM"
        progressRAM.Size = New Size(543, 1)
        progressRAM.TabIndex = 40
        ' 
        ' mnuShow1
        ' 
        mnuShow1.Items.AddRange(New ToolStripItem() {mnuShow1DL, mnuShow1UL, mnuShowPing, mnuShowCPU1, mnuShowRAM1})
        mnuShow1.Name = "ContextMenuStrip1"
        mnuShow1.Size = New Size(271, 222)
        ' 
        ' mnuShow1DL
        ' 
        mnuShow1DL.Name = "mnuShow1DL"
        mnuShow1DL.Size = New Size(270, 36)
        mnuShow1DL.Text = "Show DL"
        ' 
        ' mnuShow1UL
        ' 
        mnuShow1UL.Name = "mnuShow1UL"
        mnuShow1UL.Size = New Size(270, 36)
        mnuShow1UL.Text = "Show UL"
        ' 
        ' mnuShowPing
        ' 
        mnuShowPing.Name = "mnuShowPing"
        mnuShowPing.Size = New Size(270, 36)
        mnuShowPing.Text = "Show Ping"
        ' 
        ' mnuShowCPU1
        ' 
        mnuShowCPU1.Name = "mnuShowCPU1"
        mnuShowCPU1.Size = New Size(270, 36)
        mnuShowCPU1.Text = "Show CPU"
        ' 
        ' mnuShowRAM1
        ' 
        mnuShowRAM1.Name = "mnuShowRAM1"
        mnuShowRAM1.Size = New Size(270, 36)
        mnuShowRAM1.Text = "Show RAM"
        ' 
        ' timMain
        ' 
        timMain.Interval = 1000
        ' 
        ' pnlLoading
        ' 
        pnlLoading.Controls.Add(lblLoading)
        pnlLoading.Dock = DockStyle.Fill
        pnlLoading.Location = New Point(6, 6)
        pnlLoading.Margin = New Padding(0)
        pnlLoading.Name = "pnlLoading"
        pnlLoading.Size = New Size(751, 251)
        pnlLoading.TabIndex = 27
        ' 
        ' lblLoading
        ' 
        lblLoading.BackColor = SystemColors.Window
        lblLoading.Dock = DockStyle.Fill
        lblLoading.Font = New Font("Segoe UI", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblLoading.Location = New Point(0, 0)
        lblLoading.Name = "lblLoading"
        lblLoading.Size = New Size(751, 251)
        lblLoading.TabIndex = 0
        lblLoading.Text = "ISMon loading..."
        lblLoading.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' frmMain
        ' 
        AutoScaleDimensions = New SizeF(12F, 30F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = SystemColors.Control
        ClientSize = New Size(763, 263)
        Controls.Add(pnlLoading)
        Controls.Add(pnlMain)
        FormBorderStyle = FormBorderStyle.None
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Margin = New Padding(4)
        MaximizeBox = False
        Name = "frmMain"
        Padding = New Padding(6)
        Text = "ISMon"
        CType(numDLMax, ComponentModel.ISupportInitialize).EndInit()
        CType(numULMax, ComponentModel.ISupportInitialize).EndInit()
        mnuTray.ResumeLayout(False)
        Panel1.ResumeLayout(False)
        pnlSettings.ResumeLayout(False)
        pnlSettings.PerformLayout()
        pnlHistory.ResumeLayout(False)
        CType(numHistorySeconds, ComponentModel.ISupportInitialize).EndInit()
        CType(numFontSize, ComponentModel.ISupportInitialize).EndInit()
        CType(numHistorybarSize, ComponentModel.ISupportInitialize).EndInit()
        tblSettingsScreenshot.ResumeLayout(False)
        tblSettingsScreenshot.PerformLayout()
        CType(numScreenshotTickCount, ComponentModel.ISupportInitialize).EndInit()
        pnlMain.ResumeLayout(False)
        pnlRAMText.ResumeLayout(False)
        pnlRAMText.PerformLayout()
        pnlCPUText.ResumeLayout(False)
        pnlCPUText.PerformLayout()
        pnlULText.ResumeLayout(False)
        pnlULText.PerformLayout()
        pnlDLText.ResumeLayout(False)
        pnlDLText.PerformLayout()
        pnlTitle.ResumeLayout(False)
        pnlPingText.ResumeLayout(False)
        pnlPingText.PerformLayout()
        mnuShow1.ResumeLayout(False)
        pnlLoading.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

End Class
