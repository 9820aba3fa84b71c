Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.LearnInButton = New System.Windows.Forms.Button()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HistoryReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.HomeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SerialPortToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommandToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DDoDiagnosticsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DDoDiagnosticsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.DDoDiagnosticsToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox2 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.DDoDiagnosticsToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DDoDiagnosticsToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DDoDiagnosticsToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox4 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ChirpMonitorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.JoinNetworkExternallyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RequestLocalSIDMapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestNodeZWaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlarmZWaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlarmStopZWaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FaultZWaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetRMIDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetMonitorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.E8ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.E6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.E2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.D1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.DisableDataSaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NetworkOrganiseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckMissingNodesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReorganiseNetworkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.GermanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.FrenchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.NederlandsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MessagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserManualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.NodeDisplayBox = New System.Windows.Forms.PictureBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SiteNameText = New System.Windows.Forms.TextBox()
        Me.LogoDisplayBox = New System.Windows.Forms.PictureBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.InstallerButton = New System.Windows.Forms.Button()
        Me.SearchButton = New System.Windows.Forms.Button()
        Me.HealthButton = New System.Windows.Forms.Button()
        Me.InstallerDisplayBox = New System.Windows.Forms.PictureBox()
        Me.InstallerDetailsLabel = New System.Windows.Forms.Label()
        Me.SiteDetailsLabel = New System.Windows.Forms.Label()
        Me.InstallerNameLabel = New System.Windows.Forms.Label()
        Me.InstallerCompanyLabel = New System.Windows.Forms.Label()
        Me.InstallerCountryLabel = New System.Windows.Forms.Label()
        Me.SiteCityLabel = New System.Windows.Forms.Label()
        Me.SiteAddressLabel = New System.Windows.Forms.Label()
        Me.SiteNameLabel = New System.Windows.Forms.Label()
        Me.SiteOwnerLabel = New System.Windows.Forms.Label()
        Me.SitePostCodeLabel = New System.Windows.Forms.Label()
        Me.SiteCountryLabel = New System.Windows.Forms.Label()
        Me.SiteDateLabel = New System.Windows.Forms.Label()
        Me.InstallerOkButton = New System.Windows.Forms.Button()
        Me.InstallerCancelButton = New System.Windows.Forms.Button()
        Me.InstallerNameText = New System.Windows.Forms.TextBox()
        Me.InstallerCompanyText = New System.Windows.Forms.TextBox()
        Me.InstallerCountryText = New System.Windows.Forms.TextBox()
        Me.SiteCityText = New System.Windows.Forms.TextBox()
        Me.SiteAddressText = New System.Windows.Forms.TextBox()
        Me.SiteOwnerText = New System.Windows.Forms.TextBox()
        Me.SitePostCodeText = New System.Windows.Forms.TextBox()
        Me.SiteCountryText = New System.Windows.Forms.TextBox()
        Me.SiteDateText = New System.Windows.Forms.TextBox()
        Me.HealthDisplayBox = New System.Windows.Forms.PictureBox()
        Me.HealthCancelButton = New System.Windows.Forms.Button()
        Me.HealthOkButton = New System.Windows.Forms.Button()
        Me.InstallerCountryList = New System.Windows.Forms.ComboBox()
        Me.SiteDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.HealthStatusLabel = New System.Windows.Forms.Label()
        Me.HealthStatusText = New System.Windows.Forms.TextBox()
        Me.HealthSpinner = New System.Windows.Forms.PictureBox()
        Me.HealthStatusLabel2 = New System.Windows.Forms.Label()
        Me.HighlightLabel = New System.Windows.Forms.Label()
        Me.SiteCountryList = New System.Windows.Forms.ComboBox()
        Me.InstallerGroupBox = New System.Windows.Forms.GroupBox()
        Me.SiteGroupBox = New System.Windows.Forms.GroupBox()
        Me.PrintHistoryButton = New System.Windows.Forms.Button()
        Me.PrintEventsButton = New System.Windows.Forms.Button()
        Me.HomePageDisplayBox = New System.Windows.Forms.PictureBox()
        Me.HealthLocateButton = New System.Windows.Forms.Button()
        Me.HealthStatusText1 = New System.Windows.Forms.TextBox()
        Me.HealthStatusText2 = New System.Windows.Forms.TextBox()
        Me.HealthStatusText3 = New System.Windows.Forms.TextBox()
        Me.HealthStatusText4 = New System.Windows.Forms.TextBox()
        Me.HealthStatusText5 = New System.Windows.Forms.TextBox()
        Me.HealthStatusText6 = New System.Windows.Forms.TextBox()
        Me.HealthStatusText7 = New System.Windows.Forms.TextBox()
        Me.HealthStatusText8 = New System.Windows.Forms.TextBox()
        Me.Transparentbox1 = New System.Windows.Forms.PictureBox()
        Me.TESTTEXT = New System.Windows.Forms.TextBox()
        Me.DirectoryEntry1 = New System.DirectoryServices.DirectoryEntry()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        CType(Me.NodeDisplayBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogoDisplayBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InstallerDisplayBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HealthDisplayBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HealthSpinner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.InstallerGroupBox.SuspendLayout()
        Me.SiteGroupBox.SuspendLayout()
        CType(Me.HomePageDisplayBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Transparentbox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'OpenFileDialog
        Me.OpenFileDialog.FileName = "OpenFileDialog"
        'LearnInButton
        resources.ApplyResources(Me.LearnInButton, "LearnInButton")
        Me.LearnInButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.LearnInButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LearnInButton.Name = "LearnInButton"
        Me.LearnInButton.UseVisualStyleBackColor = False
        'FileToolStripMenuItem
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.ToolStripSeparator14, Me.SaveToolStripMenuItem, Me.HistoryReportToolStripMenuItem, Me.ToolStripSeparator4, Me.PrintToolStripMenuItem, Me.ToolStripSeparator6, Me.ExitToolStripMenuItem})
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        'OpenToolStripMenuItem
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        resources.ApplyResources(Me.OpenToolStripMenuItem, "OpenToolStripMenuItem")
        'ToolStripSeparator14
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        resources.ApplyResources(Me.ToolStripSeparator14, "ToolStripSeparator14")
        'SaveToolStripMenuItem
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        resources.ApplyResources(Me.SaveToolStripMenuItem, "SaveToolStripMenuItem")
        'HistoryReportToolStripMenuItem
        Me.HistoryReportToolStripMenuItem.Name = "HistoryReportToolStripMenuItem"
        resources.ApplyResources(Me.HistoryReportToolStripMenuItem, "HistoryReportToolStripMenuItem")
        'ToolStripSeparator4
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        'PrintToolStripMenuItem
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        resources.ApplyResources(Me.PrintToolStripMenuItem, "PrintToolStripMenuItem")
        'ToolStripSeparator6
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        'ExitToolStripMenuItem
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        resources.ApplyResources(Me.ExitToolStripMenuItem, "ExitToolStripMenuItem")
        'MenuStrip1
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.HomeToolStripMenuItem, Me.SerialPortToolStripMenuItem, Me.CommandToolStripMenuItem, Me.NetworkOrganiseToolStripMenuItem, Me.LanguageToolStripMenuItem, Me.ViewToolStripMenuItem, Me.HelpToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        'HomeToolStripMenuItem
        Me.HomeToolStripMenuItem.Name = "HomeToolStripMenuItem"
        resources.ApplyResources(Me.HomeToolStripMenuItem, "HomeToolStripMenuItem")
        'SerialPortToolStripMenuItem
        Me.SerialPortToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DetectToolStripMenuItem, Me.SetupToolStripMenuItem})
        Me.SerialPortToolStripMenuItem.Name = "SerialPortToolStripMenuItem"
        resources.ApplyResources(Me.SerialPortToolStripMenuItem, "SerialPortToolStripMenuItem")
        'DetectToolStripMenuItem
        Me.DetectToolStripMenuItem.Name = "DetectToolStripMenuItem"
        resources.ApplyResources(Me.DetectToolStripMenuItem, "DetectToolStripMenuItem")
        'SetupToolStripMenuItem
        Me.SetupToolStripMenuItem.Name = "SetupToolStripMenuItem"
        resources.ApplyResources(Me.SetupToolStripMenuItem, "SetupToolStripMenuItem")
        'CommandToolStripMenuItem
        Me.CommandToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DDoDiagnosticsToolStripMenuItem, Me.ToolStripSeparator1, Me.DDoDiagnosticsToolStripMenuItem1, Me.ToolStripSeparator3, Me.DDoDiagnosticsToolStripMenuItem4, Me.ToolStripSeparator5, Me.DDoDiagnosticsToolStripMenuItem6, Me.ToolStripSeparator2, Me.DDoDiagnosticsToolStripMenuItem7, Me.DDoDiagnosticsToolStripMenuItem8, Me.ToolStripSeparator8, Me.ChirpMonitorToolStripMenuItem, Me.ToolStripSeparator13, Me.JoinNetworkExternallyToolStripMenuItem, Me.ToolStripMenuItem1, Me.RequestLocalSIDMapToolStripMenuItem, Me.TestNodeZWaveToolStripMenuItem, Me.AlarmZWaveToolStripMenuItem, Me.AlarmStopZWaveToolStripMenuItem, Me.FaultZWaveToolStripMenuItem, Me.GetRMIDToolStripMenuItem, Me.ResetMonitorToolStripMenuItem, Me.E8ToolStripMenuItem, Me.E6ToolStripMenuItem, Me.E2ToolStripMenuItem, Me.D1ToolStripMenuItem, Me.DisableDataSaveToolStripMenuItem})
        resources.ApplyResources(Me.CommandToolStripMenuItem, "CommandToolStripMenuItem")
        Me.CommandToolStripMenuItem.Name = "CommandToolStripMenuItem"
        'DDoDiagnosticsToolStripMenuItem
        Me.DDoDiagnosticsToolStripMenuItem.Name = "DDoDiagnosticsToolStripMenuItem"
        resources.ApplyResources(Me.DDoDiagnosticsToolStripMenuItem, "DDoDiagnosticsToolStripMenuItem")
        'ToolStripSeparator1
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        'DDoDiagnosticsToolStripMenuItem1
        Me.DDoDiagnosticsToolStripMenuItem1.Name = "DDoDiagnosticsToolStripMenuItem1"
        resources.ApplyResources(Me.DDoDiagnosticsToolStripMenuItem1, "DDoDiagnosticsToolStripMenuItem1")
        'ToolStripSeparator3
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        'DDoDiagnosticsToolStripMenuItem4
        Me.DDoDiagnosticsToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox2})
        Me.DDoDiagnosticsToolStripMenuItem4.Name = "DDoDiagnosticsToolStripMenuItem4"
        resources.ApplyResources(Me.DDoDiagnosticsToolStripMenuItem4, "DDoDiagnosticsToolStripMenuItem4")
        'ToolStripComboBox2
        Me.ToolStripComboBox2.BackColor = System.Drawing.Color.Beige
        resources.ApplyResources(Me.ToolStripComboBox2, "ToolStripComboBox2")
        Me.ToolStripComboBox2.Name = "ToolStripComboBox2"
        'ToolStripSeparator5
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        'DDoDiagnosticsToolStripMenuItem6
        Me.DDoDiagnosticsToolStripMenuItem6.Name = "DDoDiagnosticsToolStripMenuItem6"
        resources.ApplyResources(Me.DDoDiagnosticsToolStripMenuItem6, "DDoDiagnosticsToolStripMenuItem6")
        'ToolStripSeparator2
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        'DDoDiagnosticsToolStripMenuItem7
        Me.DDoDiagnosticsToolStripMenuItem7.Name = "DDoDiagnosticsToolStripMenuItem7"
        resources.ApplyResources(Me.DDoDiagnosticsToolStripMenuItem7, "DDoDiagnosticsToolStripMenuItem7")
        'DDoDiagnosticsToolStripMenuItem8
        Me.DDoDiagnosticsToolStripMenuItem8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox4})
        Me.DDoDiagnosticsToolStripMenuItem8.Name = "DDoDiagnosticsToolStripMenuItem8"
        resources.ApplyResources(Me.DDoDiagnosticsToolStripMenuItem8, "DDoDiagnosticsToolStripMenuItem8")
        'ToolStripComboBox4
        Me.ToolStripComboBox4.BackColor = System.Drawing.Color.Beige
        resources.ApplyResources(Me.ToolStripComboBox4, "ToolStripComboBox4")
        Me.ToolStripComboBox4.Name = "ToolStripComboBox4"
        'ToolStripSeparator8
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        'ChirpMonitorToolStripMenuItem
        Me.ChirpMonitorToolStripMenuItem.Name = "ChirpMonitorToolStripMenuItem"
        resources.ApplyResources(Me.ChirpMonitorToolStripMenuItem, "ChirpMonitorToolStripMenuItem")
        'ToolStripSeparator13
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        resources.ApplyResources(Me.ToolStripSeparator13, "ToolStripSeparator13")
        'JoinNetworkExternallyToolStripMenuItem
        Me.JoinNetworkExternallyToolStripMenuItem.Name = "JoinNetworkExternallyToolStripMenuItem"
        resources.ApplyResources(Me.JoinNetworkExternallyToolStripMenuItem, "JoinNetworkExternallyToolStripMenuItem")
        'ToolStripMenuItem1
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        'RequestLocalSIDMapToolStripMenuItem
        Me.RequestLocalSIDMapToolStripMenuItem.Name = "RequestLocalSIDMapToolStripMenuItem"
        resources.ApplyResources(Me.RequestLocalSIDMapToolStripMenuItem, "RequestLocalSIDMapToolStripMenuItem")
        'TestNodeZWaveToolStripMenuItem
        resources.ApplyResources(Me.TestNodeZWaveToolStripMenuItem, "TestNodeZWaveToolStripMenuItem")
        Me.TestNodeZWaveToolStripMenuItem.Name = "TestNodeZWaveToolStripMenuItem"
        'AlarmZWaveToolStripMenuItem
        resources.ApplyResources(Me.AlarmZWaveToolStripMenuItem, "AlarmZWaveToolStripMenuItem")
        Me.AlarmZWaveToolStripMenuItem.Name = "AlarmZWaveToolStripMenuItem"
        'AlarmStopZWaveToolStripMenuItem
        resources.ApplyResources(Me.AlarmStopZWaveToolStripMenuItem, "AlarmStopZWaveToolStripMenuItem")
        Me.AlarmStopZWaveToolStripMenuItem.Name = "AlarmStopZWaveToolStripMenuItem"
        'FaultZWaveToolStripMenuItem
        resources.ApplyResources(Me.FaultZWaveToolStripMenuItem, "FaultZWaveToolStripMenuItem")
        Me.FaultZWaveToolStripMenuItem.Name = "FaultZWaveToolStripMenuItem"
        'GetRMIDToolStripMenuItem
        Me.GetRMIDToolStripMenuItem.Name = "GetRMIDToolStripMenuItem"
        resources.ApplyResources(Me.GetRMIDToolStripMenuItem, "GetRMIDToolStripMenuItem")
        'ResetMonitorToolStripMenuItem
        Me.ResetMonitorToolStripMenuItem.Name = "ResetMonitorToolStripMenuItem"
        resources.ApplyResources(Me.ResetMonitorToolStripMenuItem, "ResetMonitorToolStripMenuItem")
        'E8ToolStripMenuItem
        Me.E8ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox1})
        Me.E8ToolStripMenuItem.Name = "E8ToolStripMenuItem"
        resources.ApplyResources(Me.E8ToolStripMenuItem, "E8ToolStripMenuItem")
        'ToolStripComboBox1
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        resources.ApplyResources(Me.ToolStripComboBox1, "ToolStripComboBox1")
        'E6ToolStripMenuItem
        Me.E6ToolStripMenuItem.Name = "E6ToolStripMenuItem"
        resources.ApplyResources(Me.E6ToolStripMenuItem, "E6ToolStripMenuItem")
        'E2ToolStripMenuItem
        Me.E2ToolStripMenuItem.Name = "E2ToolStripMenuItem"
        resources.ApplyResources(Me.E2ToolStripMenuItem, "E2ToolStripMenuItem")
        'D1ToolStripMenuItem
        Me.D1ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox1})
        Me.D1ToolStripMenuItem.Name = "D1ToolStripMenuItem"
        resources.ApplyResources(Me.D1ToolStripMenuItem, "D1ToolStripMenuItem")
        'ToolStripTextBox1
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        resources.ApplyResources(Me.ToolStripTextBox1, "ToolStripTextBox1")
        'DisableDataSaveToolStripMenuItem
        Me.DisableDataSaveToolStripMenuItem.Name = "DisableDataSaveToolStripMenuItem"
        resources.ApplyResources(Me.DisableDataSaveToolStripMenuItem, "DisableDataSaveToolStripMenuItem")
        'NetworkOrganiseToolStripMenuItem
        Me.NetworkOrganiseToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckMissingNodesToolStripMenuItem, Me.ToolStripSeparator7, Me.ReorganiseNetworkToolStripMenuItem})
        resources.ApplyResources(Me.NetworkOrganiseToolStripMenuItem, "NetworkOrganiseToolStripMenuItem")
        Me.NetworkOrganiseToolStripMenuItem.Name = "NetworkOrganiseToolStripMenuItem"
        'CheckMissingNodesToolStripMenuItem
        Me.CheckMissingNodesToolStripMenuItem.Name = "CheckMissingNodesToolStripMenuItem"
        resources.ApplyResources(Me.CheckMissingNodesToolStripMenuItem, "CheckMissingNodesToolStripMenuItem")
        'ToolStripSeparator7
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        'ReorganiseNetworkToolStripMenuItem
        resources.ApplyResources(Me.ReorganiseNetworkToolStripMenuItem, "ReorganiseNetworkToolStripMenuItem")
        Me.ReorganiseNetworkToolStripMenuItem.Name = "ReorganiseNetworkToolStripMenuItem"
        'LanguageToolStripMenuItem
        Me.LanguageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishToolStripMenuItem, Me.ToolStripSeparator10, Me.GermanToolStripMenuItem, Me.ToolStripSeparator11, Me.FrenchToolStripMenuItem, Me.ToolStripSeparator12, Me.NederlandsToolStripMenuItem})
        Me.LanguageToolStripMenuItem.Name = "LanguageToolStripMenuItem"
        resources.ApplyResources(Me.LanguageToolStripMenuItem, "LanguageToolStripMenuItem")
        'EnglishToolStripMenuItem
        resources.ApplyResources(Me.EnglishToolStripMenuItem, "EnglishToolStripMenuItem")
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        'ToolStripSeparator10
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        'GermanToolStripMenuItem
        resources.ApplyResources(Me.GermanToolStripMenuItem, "GermanToolStripMenuItem")
        Me.GermanToolStripMenuItem.Name = "GermanToolStripMenuItem"
        'ToolStripSeparator11
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
        'FrenchToolStripMenuItem
        resources.ApplyResources(Me.FrenchToolStripMenuItem, "FrenchToolStripMenuItem")
        Me.FrenchToolStripMenuItem.Name = "FrenchToolStripMenuItem"
        'ToolStripSeparator12
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        resources.ApplyResources(Me.ToolStripSeparator12, "ToolStripSeparator12")
        'NederlandsToolStripMenuItem
        resources.ApplyResources(Me.NederlandsToolStripMenuItem, "NederlandsToolStripMenuItem")
        Me.NederlandsToolStripMenuItem.Name = "NederlandsToolStripMenuItem"
        'ViewToolStripMenuItem
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MessagesToolStripMenuItem})
        resources.ApplyResources(Me.ViewToolStripMenuItem, "ViewToolStripMenuItem")
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        'MessagesToolStripMenuItem
        Me.MessagesToolStripMenuItem.Name = "MessagesToolStripMenuItem"
        resources.ApplyResources(Me.MessagesToolStripMenuItem, "MessagesToolStripMenuItem")
        'HelpToolStripMenuItem
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UserManualToolStripMenuItem, Me.ToolStripSeparator9, Me.HelpToolStripMenuItem1})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        resources.ApplyResources(Me.HelpToolStripMenuItem, "HelpToolStripMenuItem")
        'UserManualToolStripMenuItem
        resources.ApplyResources(Me.UserManualToolStripMenuItem, "UserManualToolStripMenuItem")
        Me.UserManualToolStripMenuItem.Name = "UserManualToolStripMenuItem"
        'ToolStripSeparator9
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        'HelpToolStripMenuItem1
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        resources.ApplyResources(Me.HelpToolStripMenuItem1, "HelpToolStripMenuItem1")
        'Timer1
        Me.Timer1.Interval = 500
        'NodeDisplayBox
        resources.ApplyResources(Me.NodeDisplayBox, "NodeDisplayBox")
        Me.NodeDisplayBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.NodeDisplayBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NodeDisplayBox.Name = "NodeDisplayBox"
        Me.NodeDisplayBox.TabStop = False
        'Timer2
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 1000
        'ToolTip3
        Me.ToolTip3.ToolTipTitle = "OK"
        'SiteNameText
        resources.ApplyResources(Me.SiteNameText, "SiteNameText")
        Me.SiteNameText.Name = "SiteNameText"
        Me.ToolTip3.SetToolTip(Me.SiteNameText, resources.GetString("SiteNameText.ToolTip"))
        'LogoDisplayBox
        Me.LogoDisplayBox.BackgroundImage = My.Resources.Resources.BrideNix2Logo2
        resources.ApplyResources(Me.LogoDisplayBox, "LogoDisplayBox")
        Me.LogoDisplayBox.Name = "LogoDisplayBox"
        Me.LogoDisplayBox.TabStop = False
        'CheckBox1
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.ForeColor = System.Drawing.Color.Green
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = False
        'Label2
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        'Label1
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        'InstallerButton
        Me.InstallerButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        resources.ApplyResources(Me.InstallerButton, "InstallerButton")
        Me.InstallerButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.InstallerButton.FlatAppearance.BorderSize = 2
        Me.InstallerButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.InstallerButton.Name = "InstallerButton"
        Me.InstallerButton.UseVisualStyleBackColor = False
        'SearchButton
        Me.SearchButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        resources.ApplyResources(Me.SearchButton, "SearchButton")
        Me.SearchButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.SearchButton.FlatAppearance.BorderSize = 2
        Me.SearchButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.SearchButton.Name = "SearchButton"
        Me.SearchButton.UseVisualStyleBackColor = False
        'HealthButton
        Me.HealthButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        resources.ApplyResources(Me.HealthButton, "HealthButton")
        Me.HealthButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.HealthButton.FlatAppearance.BorderSize = 2
        Me.HealthButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.HealthButton.Name = "HealthButton"
        Me.HealthButton.UseVisualStyleBackColor = False
        'InstallerDisplayBox
        resources.ApplyResources(Me.InstallerDisplayBox, "InstallerDisplayBox")
        Me.InstallerDisplayBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.InstallerDisplayBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.InstallerDisplayBox.Name = "InstallerDisplayBox"
        Me.InstallerDisplayBox.TabStop = False
        'InstallerDetailsLabel
        resources.ApplyResources(Me.InstallerDetailsLabel, "InstallerDetailsLabel")
        Me.InstallerDetailsLabel.Name = "InstallerDetailsLabel"
        'SiteDetailsLabel
        resources.ApplyResources(Me.SiteDetailsLabel, "SiteDetailsLabel")
        Me.SiteDetailsLabel.Name = "SiteDetailsLabel"
        'InstallerNameLabel
        resources.ApplyResources(Me.InstallerNameLabel, "InstallerNameLabel")
        Me.InstallerNameLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.InstallerNameLabel.Name = "InstallerNameLabel"
        'InstallerCompanyLabel
        resources.ApplyResources(Me.InstallerCompanyLabel, "InstallerCompanyLabel")
        Me.InstallerCompanyLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.InstallerCompanyLabel.Name = "InstallerCompanyLabel"
        'InstallerCountryLabel
        resources.ApplyResources(Me.InstallerCountryLabel, "InstallerCountryLabel")
        Me.InstallerCountryLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.InstallerCountryLabel.Name = "InstallerCountryLabel"
        'SiteCityLabel
        resources.ApplyResources(Me.SiteCityLabel, "SiteCityLabel")
        Me.SiteCityLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SiteCityLabel.Name = "SiteCityLabel"
        'SiteAddressLabel
        resources.ApplyResources(Me.SiteAddressLabel, "SiteAddressLabel")
        Me.SiteAddressLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SiteAddressLabel.Name = "SiteAddressLabel"
        'SiteNameLabel
        resources.ApplyResources(Me.SiteNameLabel, "SiteNameLabel")
        Me.SiteNameLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SiteNameLabel.Name = "SiteNameLabel"
        'SiteOwnerLabel
        resources.ApplyResources(Me.SiteOwnerLabel, "SiteOwnerLabel")
        Me.SiteOwnerLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SiteOwnerLabel.Name = "SiteOwnerLabel"
        'SitePostCodeLabel
        resources.ApplyResources(Me.SitePostCodeLabel, "SitePostCodeLabel")
        Me.SitePostCodeLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SitePostCodeLabel.Name = "SitePostCodeLabel"
        'SiteCountryLabel
        resources.ApplyResources(Me.SiteCountryLabel, "SiteCountryLabel")
        Me.SiteCountryLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SiteCountryLabel.Name = "SiteCountryLabel"
        'SiteDateLabel
        resources.ApplyResources(Me.SiteDateLabel, "SiteDateLabel")
        Me.SiteDateLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SiteDateLabel.Name = "SiteDateLabel"
        'InstallerOkButton
        Me.InstallerOkButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.InstallerOkButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.InstallerOkButton.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.InstallerOkButton, "InstallerOkButton")
        Me.InstallerOkButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.InstallerOkButton.Name = "InstallerOkButton"
        Me.InstallerOkButton.UseVisualStyleBackColor = False
        'InstallerCancelButton
        Me.InstallerCancelButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.InstallerCancelButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.InstallerCancelButton.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.InstallerCancelButton, "InstallerCancelButton")
        Me.InstallerCancelButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.InstallerCancelButton.Name = "InstallerCancelButton"
        Me.InstallerCancelButton.UseVisualStyleBackColor = False
        'InstallerNameText
        resources.ApplyResources(Me.InstallerNameText, "InstallerNameText")
        Me.InstallerNameText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.InstallerNameText.Name = "InstallerNameText"
        'InstallerCompanyText
        resources.ApplyResources(Me.InstallerCompanyText, "InstallerCompanyText")
        Me.InstallerCompanyText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.InstallerCompanyText.Name = "InstallerCompanyText"
        'InstallerCountryText
        resources.ApplyResources(Me.InstallerCountryText, "InstallerCountryText")
        Me.InstallerCountryText.Name = "InstallerCountryText"
        'SiteCityText
        resources.ApplyResources(Me.SiteCityText, "SiteCityText")
        Me.SiteCityText.Name = "SiteCityText"
        'SiteAddressText
        resources.ApplyResources(Me.SiteAddressText, "SiteAddressText")
        Me.SiteAddressText.Name = "SiteAddressText"
        'SiteOwnerText
        resources.ApplyResources(Me.SiteOwnerText, "SiteOwnerText")
        Me.SiteOwnerText.Name = "SiteOwnerText"
        'SitePostCodeText
        resources.ApplyResources(Me.SitePostCodeText, "SitePostCodeText")
        Me.SitePostCodeText.Name = "SitePostCodeText"
        'SiteCountryText
        resources.ApplyResources(Me.SiteCountryText, "SiteCountryText")
        Me.SiteCountryText.Name = "SiteCountryText"
        'SiteDateText
        resources.ApplyResources(Me.SiteDateText, "SiteDateText")
        Me.SiteDateText.Name = "SiteDateText"
        'HealthDisplayBox
        resources.ApplyResources(Me.HealthDisplayBox, "HealthDisplayBox")
        Me.HealthDisplayBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.HealthDisplayBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HealthDisplayBox.Name = "HealthDisplayBox"
        Me.HealthDisplayBox.TabStop = False
        'HealthCancelButton
        Me.HealthCancelButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.HealthCancelButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.HealthCancelButton.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.HealthCancelButton, "HealthCancelButton")
        Me.HealthCancelButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.HealthCancelButton.Name = "HealthCancelButton"
        Me.HealthCancelButton.UseVisualStyleBackColor = False
        'HealthOkButton
        Me.HealthOkButton.BackColor = System.Drawing.Color.LightGray
        Me.HealthOkButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.HealthOkButton.FlatAppearance.BorderSize = 2
        resources.ApplyResources(Me.HealthOkButton, "HealthOkButton")
        Me.HealthOkButton.Name = "HealthOkButton"
        Me.HealthOkButton.UseVisualStyleBackColor = False
        'InstallerCountryList
        resources.ApplyResources(Me.InstallerCountryList, "InstallerCountryList")
        Me.InstallerCountryList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.InstallerCountryList.FormattingEnabled = True
        Me.InstallerCountryList.Items.AddRange(New Object() {resources.GetString("InstallerCountryList.Items")})
        Me.InstallerCountryList.Name = "InstallerCountryList"
        'SiteDateTimePicker
        resources.ApplyResources(Me.SiteDateTimePicker, "SiteDateTimePicker")
        Me.SiteDateTimePicker.Name = "SiteDateTimePicker"
        'HealthStatusLabel
        Me.HealthStatusLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.HealthStatusLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.HealthStatusLabel, "HealthStatusLabel")
        Me.HealthStatusLabel.Name = "HealthStatusLabel"
        'HealthStatusText
        Me.HealthStatusText.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.HealthStatusText.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.HealthStatusText, "HealthStatusText")
        Me.HealthStatusText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.HealthStatusText.Name = "HealthStatusText"
        'HealthSpinner
        Me.HealthSpinner.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        resources.ApplyResources(Me.HealthSpinner, "HealthSpinner")
        Me.HealthSpinner.Name = "HealthSpinner"
        Me.HealthSpinner.TabStop = False
        'HealthStatusLabel2
        Me.HealthStatusLabel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.HealthStatusLabel2.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.HealthStatusLabel2, "HealthStatusLabel2")
        Me.HealthStatusLabel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.HealthStatusLabel2.Name = "HealthStatusLabel2"
        'HighlightLabel
        Me.HighlightLabel.BackColor = System.Drawing.Color.Gainsboro
        Me.HighlightLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HighlightLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.HighlightLabel, "HighlightLabel")
        Me.HighlightLabel.Name = "HighlightLabel"
        'SiteCountryList
        resources.ApplyResources(Me.SiteCountryList, "SiteCountryList")
        Me.SiteCountryList.FormattingEnabled = True
        Me.SiteCountryList.Items.AddRange(New Object() {resources.GetString("SiteCountryList.Items")})
        Me.SiteCountryList.Name = "SiteCountryList"
        'InstallerGroupBox
        Me.InstallerGroupBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.InstallerGroupBox.Controls.Add(Me.InstallerNameLabel)
        Me.InstallerGroupBox.Controls.Add(Me.InstallerCompanyLabel)
        Me.InstallerGroupBox.Controls.Add(Me.InstallerCountryLabel)
        Me.InstallerGroupBox.Controls.Add(Me.InstallerNameText)
        Me.InstallerGroupBox.Controls.Add(Me.InstallerCompanyText)
        Me.InstallerGroupBox.Controls.Add(Me.InstallerCountryList)
        Me.InstallerGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        resources.ApplyResources(Me.InstallerGroupBox, "InstallerGroupBox")
        Me.InstallerGroupBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.InstallerGroupBox.Name = "InstallerGroupBox"
        Me.InstallerGroupBox.TabStop = False
        'SiteGroupBox
        Me.SiteGroupBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SiteGroupBox.Controls.Add(Me.SiteNameLabel)
        Me.SiteGroupBox.Controls.Add(Me.SiteCountryList)
        Me.SiteGroupBox.Controls.Add(Me.SiteAddressLabel)
        Me.SiteGroupBox.Controls.Add(Me.SiteCityLabel)
        Me.SiteGroupBox.Controls.Add(Me.SiteCountryLabel)
        Me.SiteGroupBox.Controls.Add(Me.SitePostCodeLabel)
        Me.SiteGroupBox.Controls.Add(Me.SiteOwnerLabel)
        Me.SiteGroupBox.Controls.Add(Me.SiteDateLabel)
        Me.SiteGroupBox.Controls.Add(Me.SiteNameText)
        Me.SiteGroupBox.Controls.Add(Me.SiteDateTimePicker)
        Me.SiteGroupBox.Controls.Add(Me.SiteAddressText)
        Me.SiteGroupBox.Controls.Add(Me.SiteCityText)
        Me.SiteGroupBox.Controls.Add(Me.SitePostCodeText)
        Me.SiteGroupBox.Controls.Add(Me.SiteOwnerText)
        Me.SiteGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        resources.ApplyResources(Me.SiteGroupBox, "SiteGroupBox")
        Me.SiteGroupBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.SiteGroupBox.Name = "SiteGroupBox"
        Me.SiteGroupBox.TabStop = False
        'PrintHistoryButton
        Me.PrintHistoryButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        resources.ApplyResources(Me.PrintHistoryButton, "PrintHistoryButton")
        Me.PrintHistoryButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.PrintHistoryButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.PrintHistoryButton.Name = "PrintHistoryButton"
        Me.PrintHistoryButton.UseVisualStyleBackColor = False
        'PrintEventsButton
        Me.PrintEventsButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        resources.ApplyResources(Me.PrintEventsButton, "PrintEventsButton")
        Me.PrintEventsButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.PrintEventsButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.PrintEventsButton.Name = "PrintEventsButton"
        Me.PrintEventsButton.UseVisualStyleBackColor = False
        'HomePageDisplayBox
        resources.ApplyResources(Me.HomePageDisplayBox, "HomePageDisplayBox")
        Me.HomePageDisplayBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.HomePageDisplayBox.BackgroundImage = My.Resources.Resources.HomePage
        Me.HomePageDisplayBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HomePageDisplayBox.Name = "HomePageDisplayBox"
        Me.HomePageDisplayBox.TabStop = False
        'HealthLocateButton
        Me.HealthLocateButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.HealthLocateButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        resources.ApplyResources(Me.HealthLocateButton, "HealthLocateButton")
        Me.HealthLocateButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.HealthLocateButton.Name = "HealthLocateButton"
        Me.HealthLocateButton.UseVisualStyleBackColor = False
        'HealthStatusText1
        Me.HealthStatusText1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.HealthStatusText1.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.HealthStatusText1, "HealthStatusText1")
        Me.HealthStatusText1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.HealthStatusText1.Name = "HealthStatusText1"
        'HealthStatusText2
        Me.HealthStatusText2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.HealthStatusText2.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.HealthStatusText2, "HealthStatusText2")
        Me.HealthStatusText2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.HealthStatusText2.Name = "HealthStatusText2"
        'HealthStatusText3
        Me.HealthStatusText3.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.HealthStatusText3.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.HealthStatusText3, "HealthStatusText3")
        Me.HealthStatusText3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.HealthStatusText3.Name = "HealthStatusText3"
        'HealthStatusText4
        Me.HealthStatusText4.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.HealthStatusText4.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.HealthStatusText4, "HealthStatusText4")
        Me.HealthStatusText4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.HealthStatusText4.Name = "HealthStatusText4"
        'HealthStatusText5
        Me.HealthStatusText5.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.HealthStatusText5.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.HealthStatusText5, "HealthStatusText5")
        Me.HealthStatusText5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.HealthStatusText5.Name = "HealthStatusText5"
        'HealthStatusText6
        Me.HealthStatusText6.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.HealthStatusText6.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.HealthStatusText6, "HealthStatusText6")
        Me.HealthStatusText6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.HealthStatusText6.Name = "HealthStatusText6"
        'HealthStatusText7
        Me.HealthStatusText7.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.HealthStatusText7.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.HealthStatusText7, "HealthStatusText7")
        Me.HealthStatusText7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.HealthStatusText7.Name = "HealthStatusText7"
        'HealthStatusText8
        Me.HealthStatusText8.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.HealthStatusText8.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.HealthStatusText8, "HealthStatusText8")
        Me.HealthStatusText8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.HealthStatusText8.Name = "HealthStatusText8"
        'Transparentbox1
        resources.ApplyResources(Me.Transparentbox1, "Transparentbox1")
        Me.Transparentbox1.Name = "Transparentbox1"
        Me.Transparentbox1.TabStop = False
        'TESTTEXT
        resources.ApplyResources(Me.TESTTEXT, "TESTTEXT")
        Me.TESTTEXT.Name = "TESTTEXT"
        'Timer3
        Me.Timer3.Interval = 2500
        'Form1
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.TESTTEXT)
        Me.Controls.Add(Me.Transparentbox1)
        Me.Controls.Add(Me.HealthStatusText8)
        Me.Controls.Add(Me.HealthStatusText7)
        Me.Controls.Add(Me.HealthStatusText6)
        Me.Controls.Add(Me.HealthStatusText5)
        Me.Controls.Add(Me.HealthStatusText4)
        Me.Controls.Add(Me.HealthStatusText3)
        Me.Controls.Add(Me.HealthStatusText2)
        Me.Controls.Add(Me.HealthStatusText1)
        Me.Controls.Add(Me.HealthLocateButton)
        Me.Controls.Add(Me.HomePageDisplayBox)
        Me.Controls.Add(Me.PrintEventsButton)
        Me.Controls.Add(Me.PrintHistoryButton)
        Me.Controls.Add(Me.SiteGroupBox)
        Me.Controls.Add(Me.InstallerGroupBox)
        Me.Controls.Add(Me.HighlightLabel)
        Me.Controls.Add(Me.HealthStatusLabel2)
        Me.Controls.Add(Me.HealthSpinner)
        Me.Controls.Add(Me.InstallerCountryText)
        Me.Controls.Add(Me.HealthStatusText)
        Me.Controls.Add(Me.HealthStatusLabel)
        Me.Controls.Add(Me.HealthCancelButton)
        Me.Controls.Add(Me.HealthOkButton)
        Me.Controls.Add(Me.HealthDisplayBox)
        Me.Controls.Add(Me.SiteDateText)
        Me.Controls.Add(Me.SiteCountryText)
        Me.Controls.Add(Me.InstallerCancelButton)
        Me.Controls.Add(Me.InstallerOkButton)
        Me.Controls.Add(Me.SiteDetailsLabel)
        Me.Controls.Add(Me.InstallerDetailsLabel)
        Me.Controls.Add(Me.InstallerDisplayBox)
        Me.Controls.Add(Me.HealthButton)
        Me.Controls.Add(Me.SearchButton)
        Me.Controls.Add(Me.InstallerButton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.LogoDisplayBox)
        Me.Controls.Add(Me.NodeDisplayBox)
        Me.Controls.Add(Me.LearnInButton)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.NodeDisplayBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogoDisplayBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InstallerDisplayBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HealthDisplayBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HealthSpinner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.InstallerGroupBox.ResumeLayout(False)
        Me.InstallerGroupBox.PerformLayout()
        Me.SiteGroupBox.ResumeLayout(False)
        Me.SiteGroupBox.PerformLayout()
        CType(Me.HomePageDisplayBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Transparentbox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
