Partial Class ConnectionPropertiesControl
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabPageNotes = New System.Windows.Forms.TabPage()
        Me.TextBoxNotes = New System.Windows.Forms.TextBox()
        Me.TabPageSecurity = New System.Windows.Forms.TabPage()
        Me.GroupBoxTSGateway = New System.Windows.Forms.GroupBox()
        Me.LabelTSG2 = New System.Windows.Forms.Label()
        Me.LabelTSG5 = New System.Windows.Forms.Label()
        Me.LabelTSG4 = New System.Windows.Forms.Label()
        Me.LabelTSG3 = New System.Windows.Forms.Label()
        Me.LabelTSG1 = New System.Windows.Forms.Label()
        Me.ComboBoxLogonMethod = New System.Windows.Forms.ComboBox()
        Me.TextBoxGatewayUsername = New System.Windows.Forms.TextBox()
        Me.TextBoxGatewayDomain = New System.Windows.Forms.TextBox()
        Me.TextBoxGatewayPassword = New System.Windows.Forms.TextBox()
        Me.TextBoxTSGatewayServer = New System.Windows.Forms.TextBox()
        Me.CheckBoxBypassTSGateway = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAutoDetectTSGateway = New System.Windows.Forms.CheckBox()
        Me.CheckBoxUseTSGateway = New System.Windows.Forms.CheckBox()
        Me.GroupBoxSecurity = New System.Windows.Forms.GroupBox()
        Me.RadioButtonSecurityRDP = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSecurityTLSRequired = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSecurityTLSAttempt = New System.Windows.Forms.RadioButton()
        Me.CheckBoxEnableNetworkLevelAuthentication = New System.Windows.Forms.CheckBox()
        Me.TabPageExperience = New System.Windows.Forms.TabPage()
        Me.GroupBoxAllow = New System.Windows.Forms.GroupBox()
        Me.CheckBoxCacheBitmaps = New System.Windows.Forms.CheckBox()
        Me.CheckBoxDesktopBackground = New System.Windows.Forms.CheckBox()
        Me.CheckBoxFontSmoothing = New System.Windows.Forms.CheckBox()
        Me.CheckBoxDesktopComposition = New System.Windows.Forms.CheckBox()
        Me.CheckBoxCursorBlinking = New System.Windows.Forms.CheckBox()
        Me.CheckBoxShowContents = New System.Windows.Forms.CheckBox()
        Me.CheckBoxCursorShadows = New System.Windows.Forms.CheckBox()
        Me.CheckBoxThemes = New System.Windows.Forms.CheckBox()
        Me.CheckBoxMenuWindowAnimations = New System.Windows.Forms.CheckBox()
        Me.CheckBoxDisableCompression = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSuspendNetworkTraffic = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAutoReconnect = New System.Windows.Forms.CheckBox()
        Me.TabPagePrograms = New System.Windows.Forms.TabPage()
        Me.LabelShell2 = New System.Windows.Forms.Label()
        Me.LabelShell1 = New System.Windows.Forms.Label()
        Me.TextBoxProgramFolder = New System.Windows.Forms.TextBox()
        Me.TextBoxProgramPath = New System.Windows.Forms.TextBox()
        Me.CheckBoxProgramStart = New System.Windows.Forms.CheckBox()
        Me.TabPageResources = New System.Windows.Forms.TabPage()
        Me.SplitContainerResources = New System.Windows.Forms.SplitContainer()
        Me.GroupBoxWindowsKeyCombinations = New System.Windows.Forms.GroupBox()
        Me.RadioButtonWindowsKeyLeave = New System.Windows.Forms.RadioButton()
        Me.RadioButtonWindowsKeySend = New System.Windows.Forms.RadioButton()
        Me.GroupBoxRemoteSound = New System.Windows.Forms.GroupBox()
        Me.RadioButtonSoundBring = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSoundLeave = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSoundDoNotPlay = New System.Windows.Forms.RadioButton()
        Me.GroupBoxRedirectLocalResources = New System.Windows.Forms.GroupBox()
        Me.ButtonSelectDevices = New System.Windows.Forms.Button()
        Me.ButtonSelectDrives = New System.Windows.Forms.Button()
        Me.CheckBoxDevices = New System.Windows.Forms.CheckBox()
        Me.CheckBoxClipboard = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSmartCards = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSerialPorts = New System.Windows.Forms.CheckBox()
        Me.CheckBoxPrinters = New System.Windows.Forms.CheckBox()
        Me.CheckBoxDiskDrives = New System.Windows.Forms.CheckBox()
        Me.TabPageDisplay = New System.Windows.Forms.TabPage()
        Me.SplitContainerDisplay = New System.Windows.Forms.SplitContainer()
        Me.GroupBoxScreenSize = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.NumericUpDownHeight = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownWidth = New System.Windows.Forms.NumericUpDown()
        Me.RadioButtonCustomSize = New System.Windows.Forms.RadioButton()
        Me.RadioButtonFitToAppWindow = New System.Windows.Forms.RadioButton()
        Me.RadioButtonFitToTabPane = New System.Windows.Forms.RadioButton()
        Me.GroupBoxColorDepth = New System.Windows.Forms.GroupBox()
        Me.RadioButton32Bit = New System.Windows.Forms.RadioButton()
        Me.RadioButton24Bit = New System.Windows.Forms.RadioButton()
        Me.RadioButton16Bit = New System.Windows.Forms.RadioButton()
        Me.RadioButton15Bit = New System.Windows.Forms.RadioButton()
        Me.RadioButton8Bit = New System.Windows.Forms.RadioButton()
        Me.CheckBoxScaleToFit = New System.Windows.Forms.CheckBox()
        Me.CheckBoxMaintainAspectRatio = New System.Windows.Forms.CheckBox()
        Me.CheckBoxHideStatusBar = New System.Windows.Forms.CheckBox()
        Me.TabPageLogon = New System.Windows.Forms.TabPage()
        Me.AvianButtonTabColor = New NorveTec.Controls.AvianButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelPW = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckBoxRedial = New System.Windows.Forms.CheckBox()
        Me.ButtonSyncNames = New System.Windows.Forms.Button()
        Me.ButtonInfo = New System.Windows.Forms.Button()
        Me.CheckBoxConnectConsole = New System.Windows.Forms.CheckBox()
        Me.NumericUpDownPort = New System.Windows.Forms.NumericUpDown()
        Me.TextBoxDomain = New System.Windows.Forms.TextBox()
        Me.TextBoxPassword = New System.Windows.Forms.TextBox()
        Me.TextBoxDisplayName = New System.Windows.Forms.TextBox()
        Me.TextBoxUsername = New System.Windows.Forms.TextBox()
        Me.ComboBoxComputer = New System.Windows.Forms.ComboBox()
        Me.TabControlConnectTo = New System.Windows.Forms.TabControl()
        Me.TabPageScripts = New System.Windows.Forms.TabPage()
        Me.ButtonAfterConnected = New System.Windows.Forms.Button()
        Me.ButtonAfterDisconnected = New System.Windows.Forms.Button()
        Me.ButtonAfterDisconnectedClear = New System.Windows.Forms.Button()
        Me.ButtonAfterConnectedClear = New System.Windows.Forms.Button()
        Me.ButtonBeforeConnectingClear = New System.Windows.Forms.Button()
        Me.ButtonBeforeConnecting = New System.Windows.Forms.Button()
        Me.CheckBoxRunScriptBeforeConnecting = New System.Windows.Forms.CheckBox()
        Me.CheckBoxRunScriptAfterDisconnected = New System.Windows.Forms.CheckBox()
        Me.CheckBoxIfScriptFailsContinue = New System.Windows.Forms.CheckBox()
        Me.CheckBoxRunScriptAfterConnected = New System.Windows.Forms.CheckBox()
        Me.TextBoxAfterDisconnected = New NorveTec.Controls.TextboxScript()
        Me.TextBoxBeforeConnecting = New NorveTec.Controls.TextboxScript()
        Me.TextBoxAfterConnected = New NorveTec.Controls.TextboxScript()
        Me.TimerDoConnect = New System.Windows.Forms.Timer(Me.components)
        Me.TabPageNotes.SuspendLayout()
        Me.TabPageSecurity.SuspendLayout()
        Me.GroupBoxTSGateway.SuspendLayout()
        Me.GroupBoxSecurity.SuspendLayout()
        Me.TabPageExperience.SuspendLayout()
        Me.GroupBoxAllow.SuspendLayout()
        Me.TabPagePrograms.SuspendLayout()
        Me.TabPageResources.SuspendLayout()
        CType(Me.SplitContainerResources, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerResources.Panel1.SuspendLayout()
        Me.SplitContainerResources.Panel2.SuspendLayout()
        Me.SplitContainerResources.SuspendLayout()
        Me.GroupBoxWindowsKeyCombinations.SuspendLayout()
        Me.GroupBoxRemoteSound.SuspendLayout()
        Me.GroupBoxRedirectLocalResources.SuspendLayout()
        Me.TabPageDisplay.SuspendLayout()
        CType(Me.SplitContainerDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerDisplay.Panel1.SuspendLayout()
        Me.SplitContainerDisplay.Panel2.SuspendLayout()
        Me.SplitContainerDisplay.SuspendLayout()
        Me.GroupBoxScreenSize.SuspendLayout()
        CType(Me.NumericUpDownHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxColorDepth.SuspendLayout()
        Me.TabPageLogon.SuspendLayout()
        CType(Me.NumericUpDownPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlConnectTo.SuspendLayout()
        Me.TabPageScripts.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPageNotes
        '
        Me.TabPageNotes.Controls.Add(Me.TextBoxNotes)
        Me.TabPageNotes.Location = New System.Drawing.Point(4, 22)
        Me.TabPageNotes.Name = "TabPageNotes"
        Me.TabPageNotes.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageNotes.Size = New System.Drawing.Size(547, 272)
        Me.TabPageNotes.TabIndex = 6
        Me.TabPageNotes.Text = "Notes"
        Me.TabPageNotes.UseVisualStyleBackColor = True
        '
        'TextBoxNotes
        '
        Me.TextBoxNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxNotes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBoxNotes.Location = New System.Drawing.Point(3, 3)
        Me.TextBoxNotes.Multiline = True
        Me.TextBoxNotes.Name = "TextBoxNotes"
        Me.TextBoxNotes.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxNotes.Size = New System.Drawing.Size(541, 266)
        Me.TextBoxNotes.TabIndex = 0
        '
        'TabPageSecurity
        '
        Me.TabPageSecurity.Controls.Add(Me.GroupBoxTSGateway)
        Me.TabPageSecurity.Controls.Add(Me.GroupBoxSecurity)
        Me.TabPageSecurity.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSecurity.Name = "TabPageSecurity"
        Me.TabPageSecurity.Size = New System.Drawing.Size(547, 272)
        Me.TabPageSecurity.TabIndex = 4
        Me.TabPageSecurity.Text = "Advanced"
        Me.TabPageSecurity.UseVisualStyleBackColor = True
        '
        'GroupBoxTSGateway
        '
        Me.GroupBoxTSGateway.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxTSGateway.Controls.Add(Me.LabelTSG2)
        Me.GroupBoxTSGateway.Controls.Add(Me.LabelTSG5)
        Me.GroupBoxTSGateway.Controls.Add(Me.LabelTSG4)
        Me.GroupBoxTSGateway.Controls.Add(Me.LabelTSG3)
        Me.GroupBoxTSGateway.Controls.Add(Me.LabelTSG1)
        Me.GroupBoxTSGateway.Controls.Add(Me.ComboBoxLogonMethod)
        Me.GroupBoxTSGateway.Controls.Add(Me.TextBoxGatewayUsername)
        Me.GroupBoxTSGateway.Controls.Add(Me.TextBoxGatewayDomain)
        Me.GroupBoxTSGateway.Controls.Add(Me.TextBoxGatewayPassword)
        Me.GroupBoxTSGateway.Controls.Add(Me.TextBoxTSGatewayServer)
        Me.GroupBoxTSGateway.Controls.Add(Me.CheckBoxBypassTSGateway)
        Me.GroupBoxTSGateway.Controls.Add(Me.CheckBoxAutoDetectTSGateway)
        Me.GroupBoxTSGateway.Controls.Add(Me.CheckBoxUseTSGateway)
        Me.GroupBoxTSGateway.Enabled = False
        Me.GroupBoxTSGateway.Location = New System.Drawing.Point(3, 44)
        Me.GroupBoxTSGateway.Name = "GroupBoxTSGateway"
        Me.GroupBoxTSGateway.Size = New System.Drawing.Size(541, 127)
        Me.GroupBoxTSGateway.TabIndex = 1
        Me.GroupBoxTSGateway.TabStop = False
        Me.GroupBoxTSGateway.Text = "Remote Desktop Gateway"
        '
        'LabelTSG2
        '
        Me.LabelTSG2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTSG2.AutoSize = True
        Me.LabelTSG2.Location = New System.Drawing.Point(362, 37)
        Me.LabelTSG2.Name = "LabelTSG2"
        Me.LabelTSG2.Size = New System.Drawing.Size(78, 13)
        Me.LabelTSG2.TabIndex = 9
        Me.LabelTSG2.Text = "Logon method:"
        '
        'LabelTSG5
        '
        Me.LabelTSG5.AutoSize = True
        Me.LabelTSG5.Location = New System.Drawing.Point(1, 105)
        Me.LabelTSG5.Name = "LabelTSG5"
        Me.LabelTSG5.Size = New System.Drawing.Size(46, 13)
        Me.LabelTSG5.TabIndex = 9
        Me.LabelTSG5.Text = "Domain:"
        '
        'LabelTSG4
        '
        Me.LabelTSG4.AutoSize = True
        Me.LabelTSG4.Location = New System.Drawing.Point(1, 83)
        Me.LabelTSG4.Name = "LabelTSG4"
        Me.LabelTSG4.Size = New System.Drawing.Size(56, 13)
        Me.LabelTSG4.TabIndex = 9
        Me.LabelTSG4.Text = "Password:"
        '
        'LabelTSG3
        '
        Me.LabelTSG3.AutoSize = True
        Me.LabelTSG3.Location = New System.Drawing.Point(1, 61)
        Me.LabelTSG3.Name = "LabelTSG3"
        Me.LabelTSG3.Size = New System.Drawing.Size(58, 13)
        Me.LabelTSG3.TabIndex = 9
        Me.LabelTSG3.Text = "Username:"
        '
        'LabelTSG1
        '
        Me.LabelTSG1.AutoSize = True
        Me.LabelTSG1.Location = New System.Drawing.Point(1, 38)
        Me.LabelTSG1.Name = "LabelTSG1"
        Me.LabelTSG1.Size = New System.Drawing.Size(41, 13)
        Me.LabelTSG1.TabIndex = 9
        Me.LabelTSG1.Text = "Server:"
        '
        'ComboBoxLogonMethod
        '
        Me.ComboBoxLogonMethod.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxLogonMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxLogonMethod.Enabled = False
        Me.ComboBoxLogonMethod.FormattingEnabled = True
        Me.ComboBoxLogonMethod.Items.AddRange(New Object() {"Auto", "NTLM", "Smart Card"})
        Me.ComboBoxLogonMethod.Location = New System.Drawing.Point(445, 34)
        Me.ComboBoxLogonMethod.Name = "ComboBoxLogonMethod"
        Me.ComboBoxLogonMethod.Size = New System.Drawing.Size(91, 21)
        Me.ComboBoxLogonMethod.TabIndex = 4
        '
        'TextBoxGatewayUsername
        '
        Me.TextBoxGatewayUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxGatewayUsername.Enabled = False
        Me.TextBoxGatewayUsername.Location = New System.Drawing.Point(65, 58)
        Me.TextBoxGatewayUsername.Name = "TextBoxGatewayUsername"
        Me.TextBoxGatewayUsername.Size = New System.Drawing.Size(348, 20)
        Me.TextBoxGatewayUsername.TabIndex = 5
        '
        'TextBoxGatewayDomain
        '
        Me.TextBoxGatewayDomain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxGatewayDomain.Enabled = False
        Me.TextBoxGatewayDomain.Location = New System.Drawing.Point(65, 102)
        Me.TextBoxGatewayDomain.Name = "TextBoxGatewayDomain"
        Me.TextBoxGatewayDomain.Size = New System.Drawing.Size(348, 20)
        Me.TextBoxGatewayDomain.TabIndex = 7
        '
        'TextBoxGatewayPassword
        '
        Me.TextBoxGatewayPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxGatewayPassword.Enabled = False
        Me.TextBoxGatewayPassword.Location = New System.Drawing.Point(65, 80)
        Me.TextBoxGatewayPassword.Name = "TextBoxGatewayPassword"
        Me.TextBoxGatewayPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxGatewayPassword.Size = New System.Drawing.Size(348, 20)
        Me.TextBoxGatewayPassword.TabIndex = 6
        Me.TextBoxGatewayPassword.UseSystemPasswordChar = True
        '
        'TextBoxTSGatewayServer
        '
        Me.TextBoxTSGatewayServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxTSGatewayServer.Enabled = False
        Me.TextBoxTSGatewayServer.Location = New System.Drawing.Point(48, 35)
        Me.TextBoxTSGatewayServer.Name = "TextBoxTSGatewayServer"
        Me.TextBoxTSGatewayServer.Size = New System.Drawing.Size(308, 20)
        Me.TextBoxTSGatewayServer.TabIndex = 3
        '
        'CheckBoxBypassTSGateway
        '
        Me.CheckBoxBypassTSGateway.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxBypassTSGateway.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CheckBoxBypassTSGateway.Enabled = False
        Me.CheckBoxBypassTSGateway.Location = New System.Drawing.Point(418, 60)
        Me.CheckBoxBypassTSGateway.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxBypassTSGateway.Name = "CheckBoxBypassTSGateway"
        Me.CheckBoxBypassTSGateway.Size = New System.Drawing.Size(123, 56)
        Me.CheckBoxBypassTSGateway.TabIndex = 8
        Me.CheckBoxBypassTSGateway.Text = "Bypass gateway server for local addresses"
        Me.CheckBoxBypassTSGateway.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CheckBoxBypassTSGateway.UseVisualStyleBackColor = True
        '
        'CheckBoxAutoDetectTSGateway
        '
        Me.CheckBoxAutoDetectTSGateway.AutoSize = True
        Me.CheckBoxAutoDetectTSGateway.Enabled = False
        Me.CheckBoxAutoDetectTSGateway.Location = New System.Drawing.Point(103, 16)
        Me.CheckBoxAutoDetectTSGateway.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxAutoDetectTSGateway.Name = "CheckBoxAutoDetectTSGateway"
        Me.CheckBoxAutoDetectTSGateway.Size = New System.Drawing.Size(176, 17)
        Me.CheckBoxAutoDetectTSGateway.TabIndex = 1
        Me.CheckBoxAutoDetectTSGateway.Text = "Use automatic gateway settings"
        Me.CheckBoxAutoDetectTSGateway.UseVisualStyleBackColor = True
        '
        'CheckBoxUseTSGateway
        '
        Me.CheckBoxUseTSGateway.AutoSize = True
        Me.CheckBoxUseTSGateway.Enabled = False
        Me.CheckBoxUseTSGateway.Location = New System.Drawing.Point(4, 16)
        Me.CheckBoxUseTSGateway.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxUseTSGateway.Name = "CheckBoxUseTSGateway"
        Me.CheckBoxUseTSGateway.Size = New System.Drawing.Size(88, 17)
        Me.CheckBoxUseTSGateway.TabIndex = 0
        Me.CheckBoxUseTSGateway.Text = "Use gateway"
        Me.CheckBoxUseTSGateway.UseVisualStyleBackColor = True
        '
        'GroupBoxSecurity
        '
        Me.GroupBoxSecurity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxSecurity.Controls.Add(Me.RadioButtonSecurityRDP)
        Me.GroupBoxSecurity.Controls.Add(Me.RadioButtonSecurityTLSRequired)
        Me.GroupBoxSecurity.Controls.Add(Me.RadioButtonSecurityTLSAttempt)
        Me.GroupBoxSecurity.Enabled = False
        Me.GroupBoxSecurity.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxSecurity.Name = "GroupBoxSecurity"
        Me.GroupBoxSecurity.Size = New System.Drawing.Size(541, 38)
        Me.GroupBoxSecurity.TabIndex = 0
        Me.GroupBoxSecurity.TabStop = False
        Me.GroupBoxSecurity.Text = "Server Security and Authentication"
        '
        'RadioButtonSecurityRDP
        '
        Me.RadioButtonSecurityRDP.AutoSize = True
        Me.RadioButtonSecurityRDP.Enabled = False
        Me.RadioButtonSecurityRDP.Location = New System.Drawing.Point(6, 15)
        Me.RadioButtonSecurityRDP.Margin = New System.Windows.Forms.Padding(2)
        Me.RadioButtonSecurityRDP.Name = "RadioButtonSecurityRDP"
        Me.RadioButtonSecurityRDP.Size = New System.Drawing.Size(112, 17)
        Me.RadioButtonSecurityRDP.TabIndex = 0
        Me.RadioButtonSecurityRDP.Text = "Legacy encryption"
        Me.RadioButtonSecurityRDP.UseVisualStyleBackColor = True
        '
        'RadioButtonSecurityTLSRequired
        '
        Me.RadioButtonSecurityTLSRequired.AutoSize = True
        Me.RadioButtonSecurityTLSRequired.Enabled = False
        Me.RadioButtonSecurityTLSRequired.Location = New System.Drawing.Point(229, 15)
        Me.RadioButtonSecurityTLSRequired.Margin = New System.Windows.Forms.Padding(2)
        Me.RadioButtonSecurityTLSRequired.Name = "RadioButtonSecurityTLSRequired"
        Me.RadioButtonSecurityTLSRequired.Size = New System.Drawing.Size(85, 17)
        Me.RadioButtonSecurityTLSRequired.TabIndex = 2
        Me.RadioButtonSecurityTLSRequired.Text = "Require TLS"
        Me.RadioButtonSecurityTLSRequired.UseVisualStyleBackColor = True
        '
        'RadioButtonSecurityTLSAttempt
        '
        Me.RadioButtonSecurityTLSAttempt.AutoSize = True
        Me.RadioButtonSecurityTLSAttempt.Checked = True
        Me.RadioButtonSecurityTLSAttempt.Enabled = False
        Me.RadioButtonSecurityTLSAttempt.Location = New System.Drawing.Point(132, 15)
        Me.RadioButtonSecurityTLSAttempt.Margin = New System.Windows.Forms.Padding(2)
        Me.RadioButtonSecurityTLSAttempt.Name = "RadioButtonSecurityTLSAttempt"
        Me.RadioButtonSecurityTLSAttempt.Size = New System.Drawing.Size(84, 17)
        Me.RadioButtonSecurityTLSAttempt.TabIndex = 1
        Me.RadioButtonSecurityTLSAttempt.TabStop = True
        Me.RadioButtonSecurityTLSAttempt.Text = "Attempt TLS"
        Me.RadioButtonSecurityTLSAttempt.UseVisualStyleBackColor = True
        '
        'CheckBoxEnableNetworkLevelAuthentication
        '
        Me.CheckBoxEnableNetworkLevelAuthentication.AutoSize = True
        Me.CheckBoxEnableNetworkLevelAuthentication.Enabled = False
        Me.CheckBoxEnableNetworkLevelAuthentication.Location = New System.Drawing.Point(200, 139)
        Me.CheckBoxEnableNetworkLevelAuthentication.Name = "CheckBoxEnableNetworkLevelAuthentication"
        Me.CheckBoxEnableNetworkLevelAuthentication.Size = New System.Drawing.Size(232, 17)
        Me.CheckBoxEnableNetworkLevelAuthentication.TabIndex = 14
        Me.CheckBoxEnableNetworkLevelAuthentication.Text = "Enable &Network Level Authentication (NLA)"
        Me.CheckBoxEnableNetworkLevelAuthentication.UseVisualStyleBackColor = True
        '
        'TabPageExperience
        '
        Me.TabPageExperience.Controls.Add(Me.GroupBoxAllow)
        Me.TabPageExperience.Controls.Add(Me.CheckBoxDisableCompression)
        Me.TabPageExperience.Controls.Add(Me.CheckBoxSuspendNetworkTraffic)
        Me.TabPageExperience.Controls.Add(Me.CheckBoxAutoReconnect)
        Me.TabPageExperience.Location = New System.Drawing.Point(4, 22)
        Me.TabPageExperience.Name = "TabPageExperience"
        Me.TabPageExperience.Size = New System.Drawing.Size(547, 272)
        Me.TabPageExperience.TabIndex = 3
        Me.TabPageExperience.Text = "Experience"
        Me.TabPageExperience.UseVisualStyleBackColor = True
        '
        'GroupBoxAllow
        '
        Me.GroupBoxAllow.Controls.Add(Me.CheckBoxCacheBitmaps)
        Me.GroupBoxAllow.Controls.Add(Me.CheckBoxDesktopBackground)
        Me.GroupBoxAllow.Controls.Add(Me.CheckBoxFontSmoothing)
        Me.GroupBoxAllow.Controls.Add(Me.CheckBoxDesktopComposition)
        Me.GroupBoxAllow.Controls.Add(Me.CheckBoxCursorBlinking)
        Me.GroupBoxAllow.Controls.Add(Me.CheckBoxShowContents)
        Me.GroupBoxAllow.Controls.Add(Me.CheckBoxCursorShadows)
        Me.GroupBoxAllow.Controls.Add(Me.CheckBoxThemes)
        Me.GroupBoxAllow.Controls.Add(Me.CheckBoxMenuWindowAnimations)
        Me.GroupBoxAllow.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxAllow.Name = "GroupBoxAllow"
        Me.GroupBoxAllow.Size = New System.Drawing.Size(470, 121)
        Me.GroupBoxAllow.TabIndex = 7
        Me.GroupBoxAllow.TabStop = False
        Me.GroupBoxAllow.Text = "Allow The Following:"
        '
        'CheckBoxCacheBitmaps
        '
        Me.CheckBoxCacheBitmaps.AutoSize = True
        Me.CheckBoxCacheBitmaps.Checked = True
        Me.CheckBoxCacheBitmaps.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxCacheBitmaps.Location = New System.Drawing.Point(233, 79)
        Me.CheckBoxCacheBitmaps.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxCacheBitmaps.Name = "CheckBoxCacheBitmaps"
        Me.CheckBoxCacheBitmaps.Size = New System.Drawing.Size(99, 17)
        Me.CheckBoxCacheBitmaps.TabIndex = 7
        Me.CheckBoxCacheBitmaps.Text = "Bitmap caching"
        Me.CheckBoxCacheBitmaps.UseVisualStyleBackColor = True
        '
        'CheckBoxDesktopBackground
        '
        Me.CheckBoxDesktopBackground.AutoSize = True
        Me.CheckBoxDesktopBackground.Location = New System.Drawing.Point(9, 19)
        Me.CheckBoxDesktopBackground.Margin = New System.Windows.Forms.Padding(6, 3, 3, 2)
        Me.CheckBoxDesktopBackground.Name = "CheckBoxDesktopBackground"
        Me.CheckBoxDesktopBackground.Size = New System.Drawing.Size(126, 17)
        Me.CheckBoxDesktopBackground.TabIndex = 0
        Me.CheckBoxDesktopBackground.Text = "Desktop background"
        Me.CheckBoxDesktopBackground.UseVisualStyleBackColor = True
        '
        'CheckBoxFontSmoothing
        '
        Me.CheckBoxFontSmoothing.AutoSize = True
        Me.CheckBoxFontSmoothing.Enabled = False
        Me.CheckBoxFontSmoothing.Location = New System.Drawing.Point(233, 39)
        Me.CheckBoxFontSmoothing.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxFontSmoothing.Name = "CheckBoxFontSmoothing"
        Me.CheckBoxFontSmoothing.Size = New System.Drawing.Size(98, 17)
        Me.CheckBoxFontSmoothing.TabIndex = 3
        Me.CheckBoxFontSmoothing.Text = "Font smoothing"
        Me.CheckBoxFontSmoothing.UseVisualStyleBackColor = True
        '
        'CheckBoxDesktopComposition
        '
        Me.CheckBoxDesktopComposition.AutoSize = True
        Me.CheckBoxDesktopComposition.Enabled = False
        Me.CheckBoxDesktopComposition.Location = New System.Drawing.Point(9, 39)
        Me.CheckBoxDesktopComposition.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxDesktopComposition.Name = "CheckBoxDesktopComposition"
        Me.CheckBoxDesktopComposition.Size = New System.Drawing.Size(125, 17)
        Me.CheckBoxDesktopComposition.TabIndex = 2
        Me.CheckBoxDesktopComposition.Text = "Desktop composition"
        Me.CheckBoxDesktopComposition.UseVisualStyleBackColor = True
        '
        'CheckBoxCursorBlinking
        '
        Me.CheckBoxCursorBlinking.AutoSize = True
        Me.CheckBoxCursorBlinking.Checked = True
        Me.CheckBoxCursorBlinking.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxCursorBlinking.Location = New System.Drawing.Point(9, 79)
        Me.CheckBoxCursorBlinking.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxCursorBlinking.Name = "CheckBoxCursorBlinking"
        Me.CheckBoxCursorBlinking.Size = New System.Drawing.Size(95, 17)
        Me.CheckBoxCursorBlinking.TabIndex = 6
        Me.CheckBoxCursorBlinking.Text = "Blinking cursor"
        Me.CheckBoxCursorBlinking.UseVisualStyleBackColor = True
        '
        'CheckBoxShowContents
        '
        Me.CheckBoxShowContents.AutoSize = True
        Me.CheckBoxShowContents.Location = New System.Drawing.Point(9, 99)
        Me.CheckBoxShowContents.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxShowContents.Name = "CheckBoxShowContents"
        Me.CheckBoxShowContents.Size = New System.Drawing.Size(219, 17)
        Me.CheckBoxShowContents.TabIndex = 8
        Me.CheckBoxShowContents.Text = "Show contents of window while dragging"
        Me.CheckBoxShowContents.UseVisualStyleBackColor = True
        '
        'CheckBoxCursorShadows
        '
        Me.CheckBoxCursorShadows.AutoSize = True
        Me.CheckBoxCursorShadows.Checked = True
        Me.CheckBoxCursorShadows.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxCursorShadows.Location = New System.Drawing.Point(233, 19)
        Me.CheckBoxCursorShadows.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxCursorShadows.Name = "CheckBoxCursorShadows"
        Me.CheckBoxCursorShadows.Size = New System.Drawing.Size(137, 17)
        Me.CheckBoxCursorShadows.TabIndex = 1
        Me.CheckBoxCursorShadows.Text = "Shadows under cursors"
        Me.CheckBoxCursorShadows.UseVisualStyleBackColor = True
        '
        'CheckBoxThemes
        '
        Me.CheckBoxThemes.AutoSize = True
        Me.CheckBoxThemes.Location = New System.Drawing.Point(233, 59)
        Me.CheckBoxThemes.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxThemes.Name = "CheckBoxThemes"
        Me.CheckBoxThemes.Size = New System.Drawing.Size(64, 17)
        Me.CheckBoxThemes.TabIndex = 5
        Me.CheckBoxThemes.Text = "Themes"
        Me.CheckBoxThemes.UseVisualStyleBackColor = True
        '
        'CheckBoxMenuWindowAnimations
        '
        Me.CheckBoxMenuWindowAnimations.AutoSize = True
        Me.CheckBoxMenuWindowAnimations.Location = New System.Drawing.Point(9, 59)
        Me.CheckBoxMenuWindowAnimations.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxMenuWindowAnimations.Name = "CheckBoxMenuWindowAnimations"
        Me.CheckBoxMenuWindowAnimations.Size = New System.Drawing.Size(161, 17)
        Me.CheckBoxMenuWindowAnimations.TabIndex = 4
        Me.CheckBoxMenuWindowAnimations.Text = "Menu and window animation"
        Me.CheckBoxMenuWindowAnimations.UseVisualStyleBackColor = True
        '
        'CheckBoxDisableCompression
        '
        Me.CheckBoxDisableCompression.AutoSize = True
        Me.CheckBoxDisableCompression.Location = New System.Drawing.Point(6, 172)
        Me.CheckBoxDisableCompression.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxDisableCompression.Name = "CheckBoxDisableCompression"
        Me.CheckBoxDisableCompression.Size = New System.Drawing.Size(342, 17)
        Me.CheckBoxDisableCompression.TabIndex = 10
        Me.CheckBoxDisableCompression.Text = "Disable Remote Desktop Protocol compression (not recommended)"
        Me.CheckBoxDisableCompression.UseVisualStyleBackColor = True
        '
        'CheckBoxSuspendNetworkTraffic
        '
        Me.CheckBoxSuspendNetworkTraffic.AutoSize = True
        Me.CheckBoxSuspendNetworkTraffic.Location = New System.Drawing.Point(6, 151)
        Me.CheckBoxSuspendNetworkTraffic.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxSuspendNetworkTraffic.Name = "CheckBoxSuspendNetworkTraffic"
        Me.CheckBoxSuspendNetworkTraffic.Size = New System.Drawing.Size(245, 17)
        Me.CheckBoxSuspendNetworkTraffic.TabIndex = 9
        Me.CheckBoxSuspendNetworkTraffic.Text = "Suspend network traffic when tab is not visible"
        Me.CheckBoxSuspendNetworkTraffic.UseVisualStyleBackColor = True
        '
        'CheckBoxAutoReconnect
        '
        Me.CheckBoxAutoReconnect.AutoSize = True
        Me.CheckBoxAutoReconnect.Location = New System.Drawing.Point(6, 130)
        Me.CheckBoxAutoReconnect.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxAutoReconnect.Name = "CheckBoxAutoReconnect"
        Me.CheckBoxAutoReconnect.Size = New System.Drawing.Size(255, 17)
        Me.CheckBoxAutoReconnect.TabIndex = 8
        Me.CheckBoxAutoReconnect.Text = "Automatically reconnect if connection is dropped"
        Me.CheckBoxAutoReconnect.UseVisualStyleBackColor = True
        '
        'TabPagePrograms
        '
        Me.TabPagePrograms.Controls.Add(Me.LabelShell2)
        Me.TabPagePrograms.Controls.Add(Me.LabelShell1)
        Me.TabPagePrograms.Controls.Add(Me.TextBoxProgramFolder)
        Me.TabPagePrograms.Controls.Add(Me.TextBoxProgramPath)
        Me.TabPagePrograms.Controls.Add(Me.CheckBoxProgramStart)
        Me.TabPagePrograms.Location = New System.Drawing.Point(4, 22)
        Me.TabPagePrograms.Name = "TabPagePrograms"
        Me.TabPagePrograms.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPagePrograms.Size = New System.Drawing.Size(547, 272)
        Me.TabPagePrograms.TabIndex = 5
        Me.TabPagePrograms.Text = "Shell"
        Me.TabPagePrograms.UseVisualStyleBackColor = True
        '
        'LabelShell2
        '
        Me.LabelShell2.AutoSize = True
        Me.LabelShell2.Enabled = False
        Me.LabelShell2.Location = New System.Drawing.Point(16, 75)
        Me.LabelShell2.Name = "LabelShell2"
        Me.LabelShell2.Size = New System.Drawing.Size(169, 13)
        Me.LabelShell2.TabIndex = 6
        Me.LabelShell2.Text = "Start in the following remote folder:"
        '
        'LabelShell1
        '
        Me.LabelShell1.AutoSize = True
        Me.LabelShell1.Enabled = False
        Me.LabelShell1.Location = New System.Drawing.Point(16, 30)
        Me.LabelShell1.Name = "LabelShell1"
        Me.LabelShell1.Size = New System.Drawing.Size(137, 13)
        Me.LabelShell1.TabIndex = 6
        Me.LabelShell1.Text = "Remote path and file name:"
        '
        'TextBoxProgramFolder
        '
        Me.TextBoxProgramFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxProgramFolder.Enabled = False
        Me.TextBoxProgramFolder.Location = New System.Drawing.Point(16, 91)
        Me.TextBoxProgramFolder.Name = "TextBoxProgramFolder"
        Me.TextBoxProgramFolder.Size = New System.Drawing.Size(410, 20)
        Me.TextBoxProgramFolder.TabIndex = 4
        '
        'TextBoxProgramPath
        '
        Me.TextBoxProgramPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxProgramPath.Enabled = False
        Me.TextBoxProgramPath.Location = New System.Drawing.Point(16, 46)
        Me.TextBoxProgramPath.Name = "TextBoxProgramPath"
        Me.TextBoxProgramPath.Size = New System.Drawing.Size(410, 20)
        Me.TextBoxProgramPath.TabIndex = 2
        '
        'CheckBoxProgramStart
        '
        Me.CheckBoxProgramStart.AutoSize = True
        Me.CheckBoxProgramStart.Location = New System.Drawing.Point(6, 8)
        Me.CheckBoxProgramStart.Name = "CheckBoxProgramStart"
        Me.CheckBoxProgramStart.Size = New System.Drawing.Size(312, 17)
        Me.CheckBoxProgramStart.TabIndex = 0
        Me.CheckBoxProgramStart.Text = "Use the following alternate shell instead of Windows Explorer"
        Me.CheckBoxProgramStart.UseVisualStyleBackColor = True
        '
        'TabPageResources
        '
        Me.TabPageResources.Controls.Add(Me.SplitContainerResources)
        Me.TabPageResources.Location = New System.Drawing.Point(4, 22)
        Me.TabPageResources.Name = "TabPageResources"
        Me.TabPageResources.Size = New System.Drawing.Size(547, 272)
        Me.TabPageResources.TabIndex = 2
        Me.TabPageResources.Text = "Resources"
        Me.TabPageResources.UseVisualStyleBackColor = True
        '
        'SplitContainerResources
        '
        Me.SplitContainerResources.IsSplitterFixed = True
        Me.SplitContainerResources.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainerResources.Name = "SplitContainerResources"
        '
        'SplitContainerResources.Panel1
        '
        Me.SplitContainerResources.Panel1.Controls.Add(Me.GroupBoxWindowsKeyCombinations)
        Me.SplitContainerResources.Panel1.Controls.Add(Me.GroupBoxRemoteSound)
        Me.SplitContainerResources.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        '
        'SplitContainerResources.Panel2
        '
        Me.SplitContainerResources.Panel2.Controls.Add(Me.GroupBoxRedirectLocalResources)
        Me.SplitContainerResources.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.SplitContainerResources.Size = New System.Drawing.Size(505, 204)
        Me.SplitContainerResources.SplitterDistance = 240
        Me.SplitContainerResources.SplitterWidth = 3
        Me.SplitContainerResources.TabIndex = 3
        '
        'GroupBoxWindowsKeyCombinations
        '
        Me.GroupBoxWindowsKeyCombinations.Controls.Add(Me.RadioButtonWindowsKeyLeave)
        Me.GroupBoxWindowsKeyCombinations.Controls.Add(Me.RadioButtonWindowsKeySend)
        Me.GroupBoxWindowsKeyCombinations.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBoxWindowsKeyCombinations.Location = New System.Drawing.Point(0, 96)
        Me.GroupBoxWindowsKeyCombinations.Name = "GroupBoxWindowsKeyCombinations"
        Me.GroupBoxWindowsKeyCombinations.Size = New System.Drawing.Size(237, 74)
        Me.GroupBoxWindowsKeyCombinations.TabIndex = 1
        Me.GroupBoxWindowsKeyCombinations.TabStop = False
        Me.GroupBoxWindowsKeyCombinations.Text = "Windows Key Combinations"
        '
        'RadioButtonWindowsKeyLeave
        '
        Me.RadioButtonWindowsKeyLeave.AutoSize = True
        Me.RadioButtonWindowsKeyLeave.Checked = True
        Me.RadioButtonWindowsKeyLeave.Location = New System.Drawing.Point(9, 42)
        Me.RadioButtonWindowsKeyLeave.Name = "RadioButtonWindowsKeyLeave"
        Me.RadioButtonWindowsKeyLeave.Size = New System.Drawing.Size(136, 17)
        Me.RadioButtonWindowsKeyLeave.TabIndex = 1
        Me.RadioButtonWindowsKeyLeave.TabStop = True
        Me.RadioButtonWindowsKeyLeave.Text = "Leave on this computer"
        Me.RadioButtonWindowsKeyLeave.UseVisualStyleBackColor = True
        '
        'RadioButtonWindowsKeySend
        '
        Me.RadioButtonWindowsKeySend.AutoSize = True
        Me.RadioButtonWindowsKeySend.Location = New System.Drawing.Point(9, 19)
        Me.RadioButtonWindowsKeySend.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.RadioButtonWindowsKeySend.Name = "RadioButtonWindowsKeySend"
        Me.RadioButtonWindowsKeySend.Size = New System.Drawing.Size(144, 17)
        Me.RadioButtonWindowsKeySend.TabIndex = 0
        Me.RadioButtonWindowsKeySend.Text = "Send to remote computer"
        Me.RadioButtonWindowsKeySend.UseVisualStyleBackColor = True
        '
        'GroupBoxRemoteSound
        '
        Me.GroupBoxRemoteSound.Controls.Add(Me.RadioButtonSoundBring)
        Me.GroupBoxRemoteSound.Controls.Add(Me.RadioButtonSoundLeave)
        Me.GroupBoxRemoteSound.Controls.Add(Me.RadioButtonSoundDoNotPlay)
        Me.GroupBoxRemoteSound.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBoxRemoteSound.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxRemoteSound.Name = "GroupBoxRemoteSound"
        Me.GroupBoxRemoteSound.Size = New System.Drawing.Size(237, 96)
        Me.GroupBoxRemoteSound.TabIndex = 0
        Me.GroupBoxRemoteSound.TabStop = False
        Me.GroupBoxRemoteSound.Text = "Remote Sound"
        '
        'RadioButtonSoundBring
        '
        Me.RadioButtonSoundBring.AutoSize = True
        Me.RadioButtonSoundBring.Checked = True
        Me.RadioButtonSoundBring.Location = New System.Drawing.Point(9, 65)
        Me.RadioButtonSoundBring.Name = "RadioButtonSoundBring"
        Me.RadioButtonSoundBring.Size = New System.Drawing.Size(127, 17)
        Me.RadioButtonSoundBring.TabIndex = 2
        Me.RadioButtonSoundBring.TabStop = True
        Me.RadioButtonSoundBring.Text = "Bring to this computer"
        Me.RadioButtonSoundBring.UseVisualStyleBackColor = True
        '
        'RadioButtonSoundLeave
        '
        Me.RadioButtonSoundLeave.AutoSize = True
        Me.RadioButtonSoundLeave.Location = New System.Drawing.Point(9, 42)
        Me.RadioButtonSoundLeave.Name = "RadioButtonSoundLeave"
        Me.RadioButtonSoundLeave.Size = New System.Drawing.Size(149, 17)
        Me.RadioButtonSoundLeave.TabIndex = 1
        Me.RadioButtonSoundLeave.Text = "Leave at remote computer"
        Me.RadioButtonSoundLeave.UseVisualStyleBackColor = True
        '
        'RadioButtonSoundDoNotPlay
        '
        Me.RadioButtonSoundDoNotPlay.AutoSize = True
        Me.RadioButtonSoundDoNotPlay.Location = New System.Drawing.Point(9, 19)
        Me.RadioButtonSoundDoNotPlay.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.RadioButtonSoundDoNotPlay.Name = "RadioButtonSoundDoNotPlay"
        Me.RadioButtonSoundDoNotPlay.Size = New System.Drawing.Size(79, 17)
        Me.RadioButtonSoundDoNotPlay.TabIndex = 0
        Me.RadioButtonSoundDoNotPlay.Text = "Do not play"
        Me.RadioButtonSoundDoNotPlay.UseVisualStyleBackColor = True
        '
        'GroupBoxRedirectLocalResources
        '
        Me.GroupBoxRedirectLocalResources.Controls.Add(Me.ButtonSelectDevices)
        Me.GroupBoxRedirectLocalResources.Controls.Add(Me.ButtonSelectDrives)
        Me.GroupBoxRedirectLocalResources.Controls.Add(Me.CheckBoxDevices)
        Me.GroupBoxRedirectLocalResources.Controls.Add(Me.CheckBoxClipboard)
        Me.GroupBoxRedirectLocalResources.Controls.Add(Me.CheckBoxSmartCards)
        Me.GroupBoxRedirectLocalResources.Controls.Add(Me.CheckBoxSerialPorts)
        Me.GroupBoxRedirectLocalResources.Controls.Add(Me.CheckBoxPrinters)
        Me.GroupBoxRedirectLocalResources.Controls.Add(Me.CheckBoxDiskDrives)
        Me.GroupBoxRedirectLocalResources.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBoxRedirectLocalResources.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxRedirectLocalResources.Name = "GroupBoxRedirectLocalResources"
        Me.GroupBoxRedirectLocalResources.Size = New System.Drawing.Size(259, 168)
        Me.GroupBoxRedirectLocalResources.TabIndex = 0
        Me.GroupBoxRedirectLocalResources.TabStop = False
        Me.GroupBoxRedirectLocalResources.Text = "Redirect Local Resources"
        '
        'ButtonSelectDevices
        '
        Me.ButtonSelectDevices.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectDevices.Enabled = False
        Me.ButtonSelectDevices.Location = New System.Drawing.Point(154, 40)
        Me.ButtonSelectDevices.Name = "ButtonSelectDevices"
        Me.ButtonSelectDevices.Size = New System.Drawing.Size(99, 21)
        Me.ButtonSelectDevices.TabIndex = 3
        Me.ButtonSelectDevices.Text = "Select Devices..."
        Me.ButtonSelectDevices.UseVisualStyleBackColor = True
        '
        'ButtonSelectDrives
        '
        Me.ButtonSelectDrives.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectDrives.Enabled = False
        Me.ButtonSelectDrives.Location = New System.Drawing.Point(154, 17)
        Me.ButtonSelectDrives.Name = "ButtonSelectDrives"
        Me.ButtonSelectDrives.Size = New System.Drawing.Size(99, 21)
        Me.ButtonSelectDrives.TabIndex = 1
        Me.ButtonSelectDrives.Text = "Select Drives..."
        Me.ButtonSelectDrives.UseVisualStyleBackColor = True
        '
        'CheckBoxDevices
        '
        Me.CheckBoxDevices.AutoSize = True
        Me.CheckBoxDevices.Enabled = False
        Me.CheckBoxDevices.Location = New System.Drawing.Point(9, 43)
        Me.CheckBoxDevices.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.CheckBoxDevices.Name = "CheckBoxDevices"
        Me.CheckBoxDevices.Size = New System.Drawing.Size(65, 17)
        Me.CheckBoxDevices.TabIndex = 2
        Me.CheckBoxDevices.Text = "Devices"
        Me.CheckBoxDevices.UseVisualStyleBackColor = True
        '
        'CheckBoxClipboard
        '
        Me.CheckBoxClipboard.AutoSize = True
        Me.CheckBoxClipboard.Checked = True
        Me.CheckBoxClipboard.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxClipboard.Enabled = False
        Me.CheckBoxClipboard.Location = New System.Drawing.Point(9, 67)
        Me.CheckBoxClipboard.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.CheckBoxClipboard.Name = "CheckBoxClipboard"
        Me.CheckBoxClipboard.Size = New System.Drawing.Size(70, 17)
        Me.CheckBoxClipboard.TabIndex = 4
        Me.CheckBoxClipboard.Text = "Clipboard"
        Me.CheckBoxClipboard.UseVisualStyleBackColor = True
        '
        'CheckBoxSmartCards
        '
        Me.CheckBoxSmartCards.AutoSize = True
        Me.CheckBoxSmartCards.Location = New System.Drawing.Point(9, 139)
        Me.CheckBoxSmartCards.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.CheckBoxSmartCards.Name = "CheckBoxSmartCards"
        Me.CheckBoxSmartCards.Size = New System.Drawing.Size(82, 17)
        Me.CheckBoxSmartCards.TabIndex = 7
        Me.CheckBoxSmartCards.Text = "Smart cards"
        Me.CheckBoxSmartCards.UseVisualStyleBackColor = True
        '
        'CheckBoxSerialPorts
        '
        Me.CheckBoxSerialPorts.AutoSize = True
        Me.CheckBoxSerialPorts.Location = New System.Drawing.Point(9, 115)
        Me.CheckBoxSerialPorts.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.CheckBoxSerialPorts.Name = "CheckBoxSerialPorts"
        Me.CheckBoxSerialPorts.Size = New System.Drawing.Size(78, 17)
        Me.CheckBoxSerialPorts.TabIndex = 6
        Me.CheckBoxSerialPorts.Text = "Serial ports"
        Me.CheckBoxSerialPorts.UseVisualStyleBackColor = True
        '
        'CheckBoxPrinters
        '
        Me.CheckBoxPrinters.AutoSize = True
        Me.CheckBoxPrinters.Location = New System.Drawing.Point(9, 91)
        Me.CheckBoxPrinters.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.CheckBoxPrinters.Name = "CheckBoxPrinters"
        Me.CheckBoxPrinters.Size = New System.Drawing.Size(61, 17)
        Me.CheckBoxPrinters.TabIndex = 5
        Me.CheckBoxPrinters.Text = "Printers"
        Me.CheckBoxPrinters.UseVisualStyleBackColor = True
        '
        'CheckBoxDiskDrives
        '
        Me.CheckBoxDiskDrives.AutoSize = True
        Me.CheckBoxDiskDrives.Location = New System.Drawing.Point(9, 20)
        Me.CheckBoxDiskDrives.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.CheckBoxDiskDrives.Name = "CheckBoxDiskDrives"
        Me.CheckBoxDiskDrives.Size = New System.Drawing.Size(78, 17)
        Me.CheckBoxDiskDrives.TabIndex = 0
        Me.CheckBoxDiskDrives.Text = "Disk drives"
        Me.CheckBoxDiskDrives.UseVisualStyleBackColor = True
        '
        'TabPageDisplay
        '
        Me.TabPageDisplay.Controls.Add(Me.SplitContainerDisplay)
        Me.TabPageDisplay.Controls.Add(Me.CheckBoxScaleToFit)
        Me.TabPageDisplay.Controls.Add(Me.CheckBoxMaintainAspectRatio)
        Me.TabPageDisplay.Controls.Add(Me.CheckBoxHideStatusBar)
        Me.TabPageDisplay.Location = New System.Drawing.Point(4, 22)
        Me.TabPageDisplay.Name = "TabPageDisplay"
        Me.TabPageDisplay.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageDisplay.Size = New System.Drawing.Size(547, 272)
        Me.TabPageDisplay.TabIndex = 1
        Me.TabPageDisplay.Text = "Display"
        Me.TabPageDisplay.UseVisualStyleBackColor = True
        '
        'SplitContainerDisplay
        '
        Me.SplitContainerDisplay.IsSplitterFixed = True
        Me.SplitContainerDisplay.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainerDisplay.Name = "SplitContainerDisplay"
        '
        'SplitContainerDisplay.Panel1
        '
        Me.SplitContainerDisplay.Panel1.Controls.Add(Me.GroupBoxScreenSize)
        Me.SplitContainerDisplay.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        '
        'SplitContainerDisplay.Panel2
        '
        Me.SplitContainerDisplay.Panel2.Controls.Add(Me.GroupBoxColorDepth)
        Me.SplitContainerDisplay.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.SplitContainerDisplay.Size = New System.Drawing.Size(445, 145)
        Me.SplitContainerDisplay.SplitterDistance = 221
        Me.SplitContainerDisplay.SplitterWidth = 3
        Me.SplitContainerDisplay.TabIndex = 4
        '
        'GroupBoxScreenSize
        '
        Me.GroupBoxScreenSize.Controls.Add(Me.Label8)
        Me.GroupBoxScreenSize.Controls.Add(Me.Label7)
        Me.GroupBoxScreenSize.Controls.Add(Me.NumericUpDownHeight)
        Me.GroupBoxScreenSize.Controls.Add(Me.NumericUpDownWidth)
        Me.GroupBoxScreenSize.Controls.Add(Me.RadioButtonCustomSize)
        Me.GroupBoxScreenSize.Controls.Add(Me.RadioButtonFitToAppWindow)
        Me.GroupBoxScreenSize.Controls.Add(Me.RadioButtonFitToTabPane)
        Me.GroupBoxScreenSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxScreenSize.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxScreenSize.Name = "GroupBoxScreenSize"
        Me.GroupBoxScreenSize.Size = New System.Drawing.Size(218, 145)
        Me.GroupBoxScreenSize.TabIndex = 0
        Me.GroupBoxScreenSize.TabStop = False
        Me.GroupBoxScreenSize.Text = "Screen Size"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(107, 116)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Height"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(107, 90)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Width"
        '
        'NumericUpDownHeight
        '
        Me.NumericUpDownHeight.Enabled = False
        Me.NumericUpDownHeight.Location = New System.Drawing.Point(27, 114)
        Me.NumericUpDownHeight.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.NumericUpDownHeight.Minimum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.NumericUpDownHeight.Name = "NumericUpDownHeight"
        Me.NumericUpDownHeight.Size = New System.Drawing.Size(76, 20)
        Me.NumericUpDownHeight.TabIndex = 5
        Me.NumericUpDownHeight.Value = New Decimal(New Integer() {1080, 0, 0, 0})
        '
        'NumericUpDownWidth
        '
        Me.NumericUpDownWidth.Enabled = False
        Me.NumericUpDownWidth.Location = New System.Drawing.Point(27, 88)
        Me.NumericUpDownWidth.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.NumericUpDownWidth.Minimum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.NumericUpDownWidth.Name = "NumericUpDownWidth"
        Me.NumericUpDownWidth.Size = New System.Drawing.Size(76, 20)
        Me.NumericUpDownWidth.TabIndex = 3
        Me.NumericUpDownWidth.Value = New Decimal(New Integer() {1920, 0, 0, 0})
        '
        'RadioButtonCustomSize
        '
        Me.RadioButtonCustomSize.AutoSize = True
        Me.RadioButtonCustomSize.Location = New System.Drawing.Point(9, 65)
        Me.RadioButtonCustomSize.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.RadioButtonCustomSize.Name = "RadioButtonCustomSize"
        Me.RadioButtonCustomSize.Size = New System.Drawing.Size(69, 17)
        Me.RadioButtonCustomSize.TabIndex = 2
        Me.RadioButtonCustomSize.Text = "Custom..."
        Me.RadioButtonCustomSize.UseVisualStyleBackColor = True
        '
        'RadioButtonFitToAppWindow
        '
        Me.RadioButtonFitToAppWindow.AutoSize = True
        Me.RadioButtonFitToAppWindow.Location = New System.Drawing.Point(9, 19)
        Me.RadioButtonFitToAppWindow.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.RadioButtonFitToAppWindow.Name = "RadioButtonFitToAppWindow"
        Me.RadioButtonFitToAppWindow.Size = New System.Drawing.Size(141, 17)
        Me.RadioButtonFitToAppWindow.TabIndex = 0
        Me.RadioButtonFitToAppWindow.Text = "Fit to application window"
        Me.RadioButtonFitToAppWindow.UseVisualStyleBackColor = True
        '
        'RadioButtonFitToTabPane
        '
        Me.RadioButtonFitToTabPane.AutoSize = True
        Me.RadioButtonFitToTabPane.Checked = True
        Me.RadioButtonFitToTabPane.Location = New System.Drawing.Point(9, 42)
        Me.RadioButtonFitToTabPane.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.RadioButtonFitToTabPane.Name = "RadioButtonFitToTabPane"
        Me.RadioButtonFitToTabPane.Size = New System.Drawing.Size(93, 17)
        Me.RadioButtonFitToTabPane.TabIndex = 1
        Me.RadioButtonFitToTabPane.TabStop = True
        Me.RadioButtonFitToTabPane.Text = "Fit to tab pane"
        Me.RadioButtonFitToTabPane.UseVisualStyleBackColor = True
        '
        'GroupBoxColorDepth
        '
        Me.GroupBoxColorDepth.Controls.Add(Me.RadioButton32Bit)
        Me.GroupBoxColorDepth.Controls.Add(Me.RadioButton24Bit)
        Me.GroupBoxColorDepth.Controls.Add(Me.RadioButton16Bit)
        Me.GroupBoxColorDepth.Controls.Add(Me.RadioButton15Bit)
        Me.GroupBoxColorDepth.Controls.Add(Me.RadioButton8Bit)
        Me.GroupBoxColorDepth.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxColorDepth.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxColorDepth.Name = "GroupBoxColorDepth"
        Me.GroupBoxColorDepth.Size = New System.Drawing.Size(218, 145)
        Me.GroupBoxColorDepth.TabIndex = 0
        Me.GroupBoxColorDepth.TabStop = False
        Me.GroupBoxColorDepth.Text = "Color Depth"
        '
        'RadioButton32Bit
        '
        Me.RadioButton32Bit.AutoSize = True
        Me.RadioButton32Bit.Enabled = False
        Me.RadioButton32Bit.Location = New System.Drawing.Point(9, 111)
        Me.RadioButton32Bit.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.RadioButton32Bit.Name = "RadioButton32Bit"
        Me.RadioButton32Bit.Size = New System.Drawing.Size(135, 17)
        Me.RadioButton32Bit.TabIndex = 4
        Me.RadioButton32Bit.Text = "32 bit (4.3 billion colors)"
        Me.RadioButton32Bit.UseVisualStyleBackColor = True
        '
        'RadioButton24Bit
        '
        Me.RadioButton24Bit.AutoSize = True
        Me.RadioButton24Bit.Checked = True
        Me.RadioButton24Bit.Enabled = False
        Me.RadioButton24Bit.Location = New System.Drawing.Point(9, 88)
        Me.RadioButton24Bit.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.RadioButton24Bit.Name = "RadioButton24Bit"
        Me.RadioButton24Bit.Size = New System.Drawing.Size(143, 17)
        Me.RadioButton24Bit.TabIndex = 3
        Me.RadioButton24Bit.TabStop = True
        Me.RadioButton24Bit.Text = "24 bit (16.8 million colors)"
        Me.RadioButton24Bit.UseVisualStyleBackColor = True
        '
        'RadioButton16Bit
        '
        Me.RadioButton16Bit.AutoSize = True
        Me.RadioButton16Bit.Location = New System.Drawing.Point(9, 65)
        Me.RadioButton16Bit.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.RadioButton16Bit.Name = "RadioButton16Bit"
        Me.RadioButton16Bit.Size = New System.Drawing.Size(124, 17)
        Me.RadioButton16Bit.TabIndex = 2
        Me.RadioButton16Bit.Text = "16 bit (65,536 colors)"
        Me.RadioButton16Bit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.RadioButton16Bit.UseVisualStyleBackColor = True
        '
        'RadioButton15Bit
        '
        Me.RadioButton15Bit.AutoSize = True
        Me.RadioButton15Bit.Location = New System.Drawing.Point(9, 42)
        Me.RadioButton15Bit.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.RadioButton15Bit.Name = "RadioButton15Bit"
        Me.RadioButton15Bit.Size = New System.Drawing.Size(124, 17)
        Me.RadioButton15Bit.TabIndex = 1
        Me.RadioButton15Bit.Text = "15 bit (32,768 colors)"
        Me.RadioButton15Bit.UseVisualStyleBackColor = True
        '
        'RadioButton8Bit
        '
        Me.RadioButton8Bit.AutoSize = True
        Me.RadioButton8Bit.Location = New System.Drawing.Point(9, 19)
        Me.RadioButton8Bit.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.RadioButton8Bit.Name = "RadioButton8Bit"
        Me.RadioButton8Bit.Size = New System.Drawing.Size(103, 17)
        Me.RadioButton8Bit.TabIndex = 0
        Me.RadioButton8Bit.Text = "8 bit (256 colors)"
        Me.RadioButton8Bit.UseVisualStyleBackColor = True
        '
        'CheckBoxScaleToFit
        '
        Me.CheckBoxScaleToFit.AutoSize = True
        Me.CheckBoxScaleToFit.Location = New System.Drawing.Point(3, 151)
        Me.CheckBoxScaleToFit.Name = "CheckBoxScaleToFit"
        Me.CheckBoxScaleToFit.Size = New System.Drawing.Size(233, 17)
        Me.CheckBoxScaleToFit.TabIndex = 0
        Me.CheckBoxScaleToFit.Text = "Scale oversized desktop to fit (no scrollbars)"
        Me.CheckBoxScaleToFit.UseVisualStyleBackColor = True
        '
        'CheckBoxMaintainAspectRatio
        '
        Me.CheckBoxMaintainAspectRatio.AutoSize = True
        Me.CheckBoxMaintainAspectRatio.Enabled = False
        Me.CheckBoxMaintainAspectRatio.Location = New System.Drawing.Point(242, 151)
        Me.CheckBoxMaintainAspectRatio.Name = "CheckBoxMaintainAspectRatio"
        Me.CheckBoxMaintainAspectRatio.Size = New System.Drawing.Size(124, 17)
        Me.CheckBoxMaintainAspectRatio.TabIndex = 1
        Me.CheckBoxMaintainAspectRatio.Text = "Maintain aspect ratio"
        Me.CheckBoxMaintainAspectRatio.UseVisualStyleBackColor = True
        '
        'CheckBoxHideStatusBar
        '
        Me.CheckBoxHideStatusBar.AutoSize = True
        Me.CheckBoxHideStatusBar.Location = New System.Drawing.Point(3, 173)
        Me.CheckBoxHideStatusBar.Name = "CheckBoxHideStatusBar"
        Me.CheckBoxHideStatusBar.Size = New System.Drawing.Size(178, 17)
        Me.CheckBoxHideStatusBar.TabIndex = 2
        Me.CheckBoxHideStatusBar.Text = "Hide status bar while connected"
        Me.CheckBoxHideStatusBar.UseVisualStyleBackColor = True
        '
        'TabPageLogon
        '
        Me.TabPageLogon.Controls.Add(Me.AvianButtonTabColor)
        Me.TabPageLogon.Controls.Add(Me.Label4)
        Me.TabPageLogon.Controls.Add(Me.Label6)
        Me.TabPageLogon.Controls.Add(Me.Label5)
        Me.TabPageLogon.Controls.Add(Me.LabelPW)
        Me.TabPageLogon.Controls.Add(Me.Label3)
        Me.TabPageLogon.Controls.Add(Me.Label2)
        Me.TabPageLogon.Controls.Add(Me.Label1)
        Me.TabPageLogon.Controls.Add(Me.CheckBoxRedial)
        Me.TabPageLogon.Controls.Add(Me.ButtonSyncNames)
        Me.TabPageLogon.Controls.Add(Me.ButtonInfo)
        Me.TabPageLogon.Controls.Add(Me.CheckBoxConnectConsole)
        Me.TabPageLogon.Controls.Add(Me.NumericUpDownPort)
        Me.TabPageLogon.Controls.Add(Me.TextBoxDomain)
        Me.TabPageLogon.Controls.Add(Me.TextBoxPassword)
        Me.TabPageLogon.Controls.Add(Me.TextBoxDisplayName)
        Me.TabPageLogon.Controls.Add(Me.TextBoxUsername)
        Me.TabPageLogon.Controls.Add(Me.ComboBoxComputer)
        Me.TabPageLogon.Controls.Add(Me.CheckBoxEnableNetworkLevelAuthentication)
        Me.TabPageLogon.Location = New System.Drawing.Point(4, 22)
        Me.TabPageLogon.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.TabPageLogon.Name = "TabPageLogon"
        Me.TabPageLogon.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageLogon.Size = New System.Drawing.Size(547, 272)
        Me.TabPageLogon.TabIndex = 0
        Me.TabPageLogon.Text = "Logon"
        Me.TabPageLogon.UseVisualStyleBackColor = True
        '
        'AvianButtonTabColor
        '
        Me.AvianButtonTabColor.AutoWidth = False
        Me.AvianButtonTabColor.AutoWidthSidePadding = 3
        Me.AvianButtonTabColor.BackColor = System.Drawing.SystemColors.Control
        Me.AvianButtonTabColor.BackColorGray = System.Drawing.SystemColors.Control
        Me.AvianButtonTabColor.Border = True
        Me.AvianButtonTabColor.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.AvianButtonTabColor.Highlight = True
        Me.AvianButtonTabColor.Image = Nothing
        Me.AvianButtonTabColor.ImageGray = Nothing
        Me.AvianButtonTabColor.LeftText = ""
        Me.AvianButtonTabColor.Location = New System.Drawing.Point(87, 164)
        Me.AvianButtonTabColor.Name = "AvianButtonTabColor"
        Me.AvianButtonTabColor.Size = New System.Drawing.Size(91, 20)
        Me.AvianButtonTabColor.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        Me.AvianButtonTabColor.TabIndex = 16
        Me.AvianButtonTabColor.TextImagePadding = 3
        Me.AvianButtonTabColor.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 166)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Tab Color:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 140)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "RDP Port:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 114)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Domain:"
        '
        'LabelPW
        '
        Me.LabelPW.AutoSize = True
        Me.LabelPW.Location = New System.Drawing.Point(6, 88)
        Me.LabelPW.Name = "LabelPW"
        Me.LabelPW.Size = New System.Drawing.Size(56, 13)
        Me.LabelPW.TabIndex = 8
        Me.LabelPW.Text = "Password:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Username:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Computer:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Display Name:"
        '
        'CheckBoxRedial
        '
        Me.CheckBoxRedial.AutoSize = True
        Me.CheckBoxRedial.Location = New System.Drawing.Point(200, 183)
        Me.CheckBoxRedial.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxRedial.Name = "CheckBoxRedial"
        Me.CheckBoxRedial.Size = New System.Drawing.Size(158, 17)
        Me.CheckBoxRedial.TabIndex = 18
        Me.CheckBoxRedial.Text = "&Redial on connection failure"
        Me.CheckBoxRedial.UseVisualStyleBackColor = True
        '
        'ButtonSyncNames
        '
        Me.ButtonSyncNames.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSyncNames.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSyncNames.Location = New System.Drawing.Point(474, 6)
        Me.ButtonSyncNames.Name = "ButtonSyncNames"
        Me.ButtonSyncNames.Size = New System.Drawing.Size(67, 20)
        Me.ButtonSyncNames.TabIndex = 2
        Me.ButtonSyncNames.Text = "&Sync Name"
        Me.ButtonSyncNames.UseVisualStyleBackColor = True
        '
        'ButtonInfo
        '
        Me.ButtonInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonInfo.Location = New System.Drawing.Point(474, 32)
        Me.ButtonInfo.Name = "ButtonInfo"
        Me.ButtonInfo.Size = New System.Drawing.Size(67, 21)
        Me.ButtonInfo.TabIndex = 5
        Me.ButtonInfo.Text = "Comp I&nfo"
        Me.ButtonInfo.UseVisualStyleBackColor = True
        '
        'CheckBoxConnectConsole
        '
        Me.CheckBoxConnectConsole.AutoSize = True
        Me.CheckBoxConnectConsole.Location = New System.Drawing.Point(200, 161)
        Me.CheckBoxConnectConsole.Name = "CheckBoxConnectConsole"
        Me.CheckBoxConnectConsole.Size = New System.Drawing.Size(221, 17)
        Me.CheckBoxConnectConsole.TabIndex = 17
        Me.CheckBoxConnectConsole.Text = "Use console / &admin session (if available)"
        Me.CheckBoxConnectConsole.UseVisualStyleBackColor = True
        '
        'NumericUpDownPort
        '
        Me.NumericUpDownPort.Location = New System.Drawing.Point(87, 138)
        Me.NumericUpDownPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumericUpDownPort.Name = "NumericUpDownPort"
        Me.NumericUpDownPort.Size = New System.Drawing.Size(91, 20)
        Me.NumericUpDownPort.TabIndex = 13
        Me.NumericUpDownPort.Value = New Decimal(New Integer() {3389, 0, 0, 0})
        '
        'TextBoxDomain
        '
        Me.TextBoxDomain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDomain.Location = New System.Drawing.Point(87, 111)
        Me.TextBoxDomain.MaxLength = 127
        Me.TextBoxDomain.Name = "TextBoxDomain"
        Me.TextBoxDomain.Size = New System.Drawing.Size(454, 20)
        Me.TextBoxDomain.TabIndex = 11
        '
        'TextBoxPassword
        '
        Me.TextBoxPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxPassword.Location = New System.Drawing.Point(87, 85)
        Me.TextBoxPassword.MaxLength = 127
        Me.TextBoxPassword.Name = "TextBoxPassword"
        Me.TextBoxPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxPassword.Size = New System.Drawing.Size(454, 20)
        Me.TextBoxPassword.TabIndex = 9
        Me.TextBoxPassword.UseSystemPasswordChar = True
        '
        'TextBoxDisplayName
        '
        Me.TextBoxDisplayName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDisplayName.Location = New System.Drawing.Point(87, 6)
        Me.TextBoxDisplayName.MaxLength = 256
        Me.TextBoxDisplayName.Name = "TextBoxDisplayName"
        Me.TextBoxDisplayName.Size = New System.Drawing.Size(381, 20)
        Me.TextBoxDisplayName.TabIndex = 1
        '
        'TextBoxUsername
        '
        Me.TextBoxUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxUsername.Location = New System.Drawing.Point(87, 59)
        Me.TextBoxUsername.MaxLength = 127
        Me.TextBoxUsername.Name = "TextBoxUsername"
        Me.TextBoxUsername.Size = New System.Drawing.Size(454, 20)
        Me.TextBoxUsername.TabIndex = 7
        '
        'ComboBoxComputer
        '
        Me.ComboBoxComputer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxComputer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboBoxComputer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxComputer.FormattingEnabled = True
        Me.ComboBoxComputer.Location = New System.Drawing.Point(87, 32)
        Me.ComboBoxComputer.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.ComboBoxComputer.MaxLength = 256
        Me.ComboBoxComputer.Name = "ComboBoxComputer"
        Me.ComboBoxComputer.Size = New System.Drawing.Size(381, 21)
        Me.ComboBoxComputer.TabIndex = 4
        '
        'TabControlConnectTo
        '
        Me.TabControlConnectTo.Controls.Add(Me.TabPageLogon)
        Me.TabControlConnectTo.Controls.Add(Me.TabPageDisplay)
        Me.TabControlConnectTo.Controls.Add(Me.TabPageResources)
        Me.TabControlConnectTo.Controls.Add(Me.TabPagePrograms)
        Me.TabControlConnectTo.Controls.Add(Me.TabPageExperience)
        Me.TabControlConnectTo.Controls.Add(Me.TabPageScripts)
        Me.TabControlConnectTo.Controls.Add(Me.TabPageSecurity)
        Me.TabControlConnectTo.Controls.Add(Me.TabPageNotes)
        Me.TabControlConnectTo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlConnectTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControlConnectTo.Location = New System.Drawing.Point(0, 0)
        Me.TabControlConnectTo.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.TabControlConnectTo.Name = "TabControlConnectTo"
        Me.TabControlConnectTo.Padding = New System.Drawing.Point(0, 0)
        Me.TabControlConnectTo.SelectedIndex = 0
        Me.TabControlConnectTo.Size = New System.Drawing.Size(555, 298)
        Me.TabControlConnectTo.TabIndex = 1
        '
        'TabPageScripts
        '
        Me.TabPageScripts.Controls.Add(Me.ButtonAfterConnected)
        Me.TabPageScripts.Controls.Add(Me.ButtonAfterDisconnected)
        Me.TabPageScripts.Controls.Add(Me.ButtonAfterDisconnectedClear)
        Me.TabPageScripts.Controls.Add(Me.ButtonAfterConnectedClear)
        Me.TabPageScripts.Controls.Add(Me.ButtonBeforeConnectingClear)
        Me.TabPageScripts.Controls.Add(Me.ButtonBeforeConnecting)
        Me.TabPageScripts.Controls.Add(Me.CheckBoxRunScriptBeforeConnecting)
        Me.TabPageScripts.Controls.Add(Me.CheckBoxRunScriptAfterDisconnected)
        Me.TabPageScripts.Controls.Add(Me.CheckBoxIfScriptFailsContinue)
        Me.TabPageScripts.Controls.Add(Me.CheckBoxRunScriptAfterConnected)
        Me.TabPageScripts.Controls.Add(Me.TextBoxAfterDisconnected)
        Me.TabPageScripts.Controls.Add(Me.TextBoxBeforeConnecting)
        Me.TabPageScripts.Controls.Add(Me.TextBoxAfterConnected)
        Me.TabPageScripts.Location = New System.Drawing.Point(4, 22)
        Me.TabPageScripts.Name = "TabPageScripts"
        Me.TabPageScripts.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageScripts.Size = New System.Drawing.Size(547, 272)
        Me.TabPageScripts.TabIndex = 7
        Me.TabPageScripts.Text = "Scripts"
        Me.TabPageScripts.UseVisualStyleBackColor = True
        '
        'ButtonAfterConnected
        '
        Me.ButtonAfterConnected.Location = New System.Drawing.Point(397, 58)
        Me.ButtonAfterConnected.Name = "ButtonAfterConnected"
        Me.ButtonAfterConnected.Size = New System.Drawing.Size(28, 23)
        Me.ButtonAfterConnected.TabIndex = 7
        Me.ButtonAfterConnected.Text = "..."
        Me.ButtonAfterConnected.UseVisualStyleBackColor = True
        '
        'ButtonAfterDisconnected
        '
        Me.ButtonAfterDisconnected.Location = New System.Drawing.Point(397, 84)
        Me.ButtonAfterDisconnected.Name = "ButtonAfterDisconnected"
        Me.ButtonAfterDisconnected.Size = New System.Drawing.Size(28, 23)
        Me.ButtonAfterDisconnected.TabIndex = 11
        Me.ButtonAfterDisconnected.Text = "..."
        Me.ButtonAfterDisconnected.UseVisualStyleBackColor = True
        '
        'ButtonAfterDisconnectedClear
        '
        Me.ButtonAfterDisconnectedClear.Location = New System.Drawing.Point(429, 84)
        Me.ButtonAfterDisconnectedClear.Name = "ButtonAfterDisconnectedClear"
        Me.ButtonAfterDisconnectedClear.Size = New System.Drawing.Size(28, 23)
        Me.ButtonAfterDisconnectedClear.TabIndex = 12
        Me.ButtonAfterDisconnectedClear.Text = "X"
        Me.ButtonAfterDisconnectedClear.UseVisualStyleBackColor = True
        '
        'ButtonAfterConnectedClear
        '
        Me.ButtonAfterConnectedClear.Location = New System.Drawing.Point(429, 58)
        Me.ButtonAfterConnectedClear.Name = "ButtonAfterConnectedClear"
        Me.ButtonAfterConnectedClear.Size = New System.Drawing.Size(28, 23)
        Me.ButtonAfterConnectedClear.TabIndex = 8
        Me.ButtonAfterConnectedClear.Text = "X"
        Me.ButtonAfterConnectedClear.UseVisualStyleBackColor = True
        '
        'ButtonBeforeConnectingClear
        '
        Me.ButtonBeforeConnectingClear.Location = New System.Drawing.Point(429, 6)
        Me.ButtonBeforeConnectingClear.Name = "ButtonBeforeConnectingClear"
        Me.ButtonBeforeConnectingClear.Size = New System.Drawing.Size(28, 23)
        Me.ButtonBeforeConnectingClear.TabIndex = 3
        Me.ButtonBeforeConnectingClear.Text = "X"
        Me.ButtonBeforeConnectingClear.UseVisualStyleBackColor = True
        '
        'ButtonBeforeConnecting
        '
        Me.ButtonBeforeConnecting.Location = New System.Drawing.Point(397, 6)
        Me.ButtonBeforeConnecting.Name = "ButtonBeforeConnecting"
        Me.ButtonBeforeConnecting.Size = New System.Drawing.Size(28, 23)
        Me.ButtonBeforeConnecting.TabIndex = 2
        Me.ButtonBeforeConnecting.Text = "..."
        Me.ButtonBeforeConnecting.UseVisualStyleBackColor = True
        '
        'CheckBoxRunScriptBeforeConnecting
        '
        Me.CheckBoxRunScriptBeforeConnecting.AutoSize = True
        Me.CheckBoxRunScriptBeforeConnecting.Location = New System.Drawing.Point(6, 10)
        Me.CheckBoxRunScriptBeforeConnecting.Name = "CheckBoxRunScriptBeforeConnecting"
        Me.CheckBoxRunScriptBeforeConnecting.Size = New System.Drawing.Size(185, 17)
        Me.CheckBoxRunScriptBeforeConnecting.TabIndex = 0
        Me.CheckBoxRunScriptBeforeConnecting.Text = "Run this script before connecting:"
        Me.CheckBoxRunScriptBeforeConnecting.UseVisualStyleBackColor = True
        '
        'CheckBoxRunScriptAfterDisconnected
        '
        Me.CheckBoxRunScriptAfterDisconnected.AutoSize = True
        Me.CheckBoxRunScriptAfterDisconnected.Location = New System.Drawing.Point(6, 88)
        Me.CheckBoxRunScriptAfterDisconnected.Name = "CheckBoxRunScriptAfterDisconnected"
        Me.CheckBoxRunScriptAfterDisconnected.Size = New System.Drawing.Size(187, 17)
        Me.CheckBoxRunScriptAfterDisconnected.TabIndex = 9
        Me.CheckBoxRunScriptAfterDisconnected.Text = "Run this script after disconnected:"
        Me.CheckBoxRunScriptAfterDisconnected.UseVisualStyleBackColor = True
        '
        'CheckBoxIfScriptFailsContinue
        '
        Me.CheckBoxIfScriptFailsContinue.AutoSize = True
        Me.CheckBoxIfScriptFailsContinue.Location = New System.Drawing.Point(25, 33)
        Me.CheckBoxIfScriptFailsContinue.Name = "CheckBoxIfScriptFailsContinue"
        Me.CheckBoxIfScriptFailsContinue.Size = New System.Drawing.Size(183, 17)
        Me.CheckBoxIfScriptFailsContinue.TabIndex = 4
        Me.CheckBoxIfScriptFailsContinue.Text = "If the script fails, connect anyway"
        Me.CheckBoxIfScriptFailsContinue.UseVisualStyleBackColor = True
        '
        'CheckBoxRunScriptAfterConnected
        '
        Me.CheckBoxRunScriptAfterConnected.AutoSize = True
        Me.CheckBoxRunScriptAfterConnected.Location = New System.Drawing.Point(6, 62)
        Me.CheckBoxRunScriptAfterConnected.Name = "CheckBoxRunScriptAfterConnected"
        Me.CheckBoxRunScriptAfterConnected.Size = New System.Drawing.Size(174, 17)
        Me.CheckBoxRunScriptAfterConnected.TabIndex = 5
        Me.CheckBoxRunScriptAfterConnected.Text = "Run this script after connected:"
        Me.CheckBoxRunScriptAfterConnected.UseVisualStyleBackColor = True
        '
        'TextBoxAfterDisconnected
        '
        Me.TextBoxAfterDisconnected.IsError = False
        Me.TextBoxAfterDisconnected.Location = New System.Drawing.Point(208, 86)
        Me.TextBoxAfterDisconnected.Name = "TextBoxAfterDisconnected"
        Me.TextBoxAfterDisconnected.ReadOnly = True
        Me.TextBoxAfterDisconnected.ScriptFileName = ""
        Me.TextBoxAfterDisconnected.Size = New System.Drawing.Size(183, 20)
        Me.TextBoxAfterDisconnected.TabIndex = 10
        '
        'TextBoxBeforeConnecting
        '
        Me.TextBoxBeforeConnecting.IsError = False
        Me.TextBoxBeforeConnecting.Location = New System.Drawing.Point(208, 8)
        Me.TextBoxBeforeConnecting.Name = "TextBoxBeforeConnecting"
        Me.TextBoxBeforeConnecting.ReadOnly = True
        Me.TextBoxBeforeConnecting.ScriptFileName = ""
        Me.TextBoxBeforeConnecting.Size = New System.Drawing.Size(184, 20)
        Me.TextBoxBeforeConnecting.TabIndex = 1
        '
        'TextBoxAfterConnected
        '
        Me.TextBoxAfterConnected.IsError = False
        Me.TextBoxAfterConnected.Location = New System.Drawing.Point(208, 60)
        Me.TextBoxAfterConnected.Name = "TextBoxAfterConnected"
        Me.TextBoxAfterConnected.ReadOnly = True
        Me.TextBoxAfterConnected.ScriptFileName = ""
        Me.TextBoxAfterConnected.Size = New System.Drawing.Size(183, 20)
        Me.TextBoxAfterConnected.TabIndex = 6
        '
        'TimerDoConnect
        '
        Me.TimerDoConnect.Interval = 1
        '
        'ConnectionPropertiesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.TabControlConnectTo)
        Me.Name = "ConnectionPropertiesControl"
        Me.Size = New System.Drawing.Size(555, 298)
        Me.TabPageNotes.ResumeLayout(False)
        Me.TabPageNotes.PerformLayout()
        Me.TabPageSecurity.ResumeLayout(False)
        Me.GroupBoxTSGateway.ResumeLayout(False)
        Me.GroupBoxTSGateway.PerformLayout()
        Me.GroupBoxSecurity.ResumeLayout(False)
        Me.GroupBoxSecurity.PerformLayout()
        Me.TabPageExperience.ResumeLayout(False)
        Me.TabPageExperience.PerformLayout()
        Me.GroupBoxAllow.ResumeLayout(False)
        Me.GroupBoxAllow.PerformLayout()
        Me.TabPagePrograms.ResumeLayout(False)
        Me.TabPagePrograms.PerformLayout()
        Me.TabPageResources.ResumeLayout(False)
        Me.SplitContainerResources.Panel1.ResumeLayout(False)
        Me.SplitContainerResources.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerResources, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerResources.ResumeLayout(False)
        Me.GroupBoxWindowsKeyCombinations.ResumeLayout(False)
        Me.GroupBoxWindowsKeyCombinations.PerformLayout()
        Me.GroupBoxRemoteSound.ResumeLayout(False)
        Me.GroupBoxRemoteSound.PerformLayout()
        Me.GroupBoxRedirectLocalResources.ResumeLayout(False)
        Me.GroupBoxRedirectLocalResources.PerformLayout()
        Me.TabPageDisplay.ResumeLayout(False)
        Me.TabPageDisplay.PerformLayout()
        Me.SplitContainerDisplay.Panel1.ResumeLayout(False)
        Me.SplitContainerDisplay.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerDisplay.ResumeLayout(False)
        Me.GroupBoxScreenSize.ResumeLayout(False)
        Me.GroupBoxScreenSize.PerformLayout()
        CType(Me.NumericUpDownHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxColorDepth.ResumeLayout(False)
        Me.GroupBoxColorDepth.PerformLayout()
        Me.TabPageLogon.ResumeLayout(False)
        Me.TabPageLogon.PerformLayout()
        CType(Me.NumericUpDownPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlConnectTo.ResumeLayout(False)
        Me.TabPageScripts.ResumeLayout(False)
        Me.TabPageScripts.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
