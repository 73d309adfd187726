<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConnectTo
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControlConnectTo = New System.Windows.Forms.TabControl()
        Me.TabPageLogon = New System.Windows.Forms.TabPage()
        Me.CheckBoxRedial = New System.Windows.Forms.CheckBox()
        Me.ButtonInfo = New System.Windows.Forms.Button()
        Me.CheckBoxConnectConsole = New System.Windows.Forms.CheckBox()
        Me.NumericUpDownPort = New System.Windows.Forms.NumericUpDown()
        Me.TextBoxDomain = New System.Windows.Forms.TextBox()
        Me.TextBoxPassword = New System.Windows.Forms.TextBox()
        Me.TextBoxDisplayName = New System.Windows.Forms.TextBox()
        Me.TextBoxUsername = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LabelUsername = New System.Windows.Forms.Label()
        Me.ComboBoxComputer = New System.Windows.Forms.ComboBox()
        Me.LabelComputer = New System.Windows.Forms.Label()
        Me.TabPageDisplay = New System.Windows.Forms.TabPage()
        Me.CheckBoxHideStatusBar = New System.Windows.Forms.CheckBox()
        Me.GroupBoxColorDepth = New System.Windows.Forms.GroupBox()
        Me.RadioButton32Bit = New System.Windows.Forms.RadioButton()
        Me.RadioButton24Bit = New System.Windows.Forms.RadioButton()
        Me.RadioButton16Bit = New System.Windows.Forms.RadioButton()
        Me.RadioButton15Bit = New System.Windows.Forms.RadioButton()
        Me.RadioButton8Bit = New System.Windows.Forms.RadioButton()
        Me.GroupBoxScreenSize = New System.Windows.Forms.GroupBox()
        Me.LabelHeight = New System.Windows.Forms.Label()
        Me.LabelWidth = New System.Windows.Forms.Label()
        Me.NumericUpDownHeight = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownWidth = New System.Windows.Forms.NumericUpDown()
        Me.RadioButtonCustomSize = New System.Windows.Forms.RadioButton()
        Me.RadioButtonFitToAppWindow = New System.Windows.Forms.RadioButton()
        Me.RadioButtonFitToTabPane = New System.Windows.Forms.RadioButton()
        Me.TabPageResources = New System.Windows.Forms.TabPage()
        Me.GroupBoxRedirectLocalResources = New System.Windows.Forms.GroupBox()
        Me.ButtonSelectDevices = New System.Windows.Forms.Button()
        Me.ButtonSelectDrives = New System.Windows.Forms.Button()
        Me.CheckBoxDevices = New System.Windows.Forms.CheckBox()
        Me.CheckBoxClipboard = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSmartCards = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSerialPorts = New System.Windows.Forms.CheckBox()
        Me.CheckBoxPrinters = New System.Windows.Forms.CheckBox()
        Me.CheckBoxDiskDrives = New System.Windows.Forms.CheckBox()
        Me.GroupBoxWindowsKeyCombinations = New System.Windows.Forms.GroupBox()
        Me.RadioButtonWindowsKeyLeave = New System.Windows.Forms.RadioButton()
        Me.RadioButtonWindowsKeySend = New System.Windows.Forms.RadioButton()
        Me.GroupBoxRemoteSound = New System.Windows.Forms.GroupBox()
        Me.RadioButtonSoundBring = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSoundLeave = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSoundDoNotPlay = New System.Windows.Forms.RadioButton()
        Me.TabPagePrograms = New System.Windows.Forms.TabPage()
        Me.TextBoxProgramFolder = New System.Windows.Forms.TextBox()
        Me.TextBoxProgramPath = New System.Windows.Forms.TextBox()
        Me.LabelProgram2 = New System.Windows.Forms.Label()
        Me.LabelProgram1 = New System.Windows.Forms.Label()
        Me.CheckBoxProgramStart = New System.Windows.Forms.CheckBox()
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
        Me.CheckBoxAutoReconnect = New System.Windows.Forms.CheckBox()
        Me.TabPageSecurity = New System.Windows.Forms.TabPage()
        Me.LinkLabelTSGatewayWHY = New System.Windows.Forms.LinkLabel()
        Me.CheckBoxEnableNetworkLevelAuthentication = New System.Windows.Forms.CheckBox()
        Me.CheckBoxDisableCompression = New System.Windows.Forms.CheckBox()
        Me.GroupBoxTSGateway = New System.Windows.Forms.GroupBox()
        Me.RadioButtonTSGatewaySmartCard = New System.Windows.Forms.RadioButton()
        Me.RadioButtonTSGatewayNTLM = New System.Windows.Forms.RadioButton()
        Me.RadioButtonTSGatewaySelectLater = New System.Windows.Forms.RadioButton()
        Me.LabelTSLogonMethod = New System.Windows.Forms.Label()
        Me.LabelTSServer = New System.Windows.Forms.Label()
        Me.TextBoxTSGatewayServer = New System.Windows.Forms.TextBox()
        Me.CheckBoxBypassTSGateway = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAutoDetectTSGateway = New System.Windows.Forms.CheckBox()
        Me.CheckBoxUseTSGateway = New System.Windows.Forms.CheckBox()
        Me.GroupBoxSecurity = New System.Windows.Forms.GroupBox()
        Me.RadioButtonSecurityRDP = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSecurityTLSRequried = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSecurityTLSAttempt = New System.Windows.Forms.RadioButton()
        Me.TabControlConnectTo.SuspendLayout()
        Me.TabPageLogon.SuspendLayout()
        CType(Me.NumericUpDownPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageDisplay.SuspendLayout()
        Me.GroupBoxColorDepth.SuspendLayout()
        Me.GroupBoxScreenSize.SuspendLayout()
        CType(Me.NumericUpDownHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageResources.SuspendLayout()
        Me.GroupBoxRedirectLocalResources.SuspendLayout()
        Me.GroupBoxWindowsKeyCombinations.SuspendLayout()
        Me.GroupBoxRemoteSound.SuspendLayout()
        Me.TabPagePrograms.SuspendLayout()
        Me.TabPageExperience.SuspendLayout()
        Me.GroupBoxAllow.SuspendLayout()
        Me.TabPageSecurity.SuspendLayout()
        Me.GroupBoxTSGateway.SuspendLayout()
        Me.GroupBoxSecurity.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControlConnectTo
        '
        Me.TabControlConnectTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlConnectTo.Controls.Add(Me.TabPageLogon)
        Me.TabControlConnectTo.Controls.Add(Me.TabPageDisplay)
        Me.TabControlConnectTo.Controls.Add(Me.TabPageResources)
        Me.TabControlConnectTo.Controls.Add(Me.TabPagePrograms)
        Me.TabControlConnectTo.Controls.Add(Me.TabPageExperience)
        Me.TabControlConnectTo.Controls.Add(Me.TabPageSecurity)
        Me.TabControlConnectTo.Location = New System.Drawing.Point(0, 0)
        Me.TabControlConnectTo.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.TabControlConnectTo.Name = "TabControlConnectTo"
        Me.TabControlConnectTo.SelectedIndex = 0
        Me.TabControlConnectTo.Size = New System.Drawing.Size(371, 219)
        Me.TabControlConnectTo.TabIndex = 1
        '
        'TabPageLogon
        '
        Me.TabPageLogon.Controls.Add(Me.CheckBoxRedial)
        Me.TabPageLogon.Controls.Add(Me.ButtonInfo)
        Me.TabPageLogon.Controls.Add(Me.CheckBoxConnectConsole)
        Me.TabPageLogon.Controls.Add(Me.NumericUpDownPort)
        Me.TabPageLogon.Controls.Add(Me.TextBoxDomain)
        Me.TabPageLogon.Controls.Add(Me.TextBoxPassword)
        Me.TabPageLogon.Controls.Add(Me.TextBoxDisplayName)
        Me.TabPageLogon.Controls.Add(Me.TextBoxUsername)
        Me.TabPageLogon.Controls.Add(Me.Label5)
        Me.TabPageLogon.Controls.Add(Me.Label4)
        Me.TabPageLogon.Controls.Add(Me.Label3)
        Me.TabPageLogon.Controls.Add(Me.Label7)
        Me.TabPageLogon.Controls.Add(Me.LabelUsername)
        Me.TabPageLogon.Controls.Add(Me.ComboBoxComputer)
        Me.TabPageLogon.Controls.Add(Me.LabelComputer)
        Me.TabPageLogon.Location = New System.Drawing.Point(4, 22)
        Me.TabPageLogon.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.TabPageLogon.Name = "TabPageLogon"
        Me.TabPageLogon.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageLogon.Size = New System.Drawing.Size(363, 193)
        Me.TabPageLogon.TabIndex = 0
        Me.TabPageLogon.Text = "Logon"
        Me.TabPageLogon.UseVisualStyleBackColor = True
        '
        'CheckBoxRedial
        '
        Me.CheckBoxRedial.AutoSize = True
        Me.CheckBoxRedial.Location = New System.Drawing.Point(192, 162)
        Me.CheckBoxRedial.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxRedial.Name = "CheckBoxRedial"
        Me.CheckBoxRedial.Size = New System.Drawing.Size(165, 17)
        Me.CheckBoxRedial.TabIndex = 14
        Me.CheckBoxRedial.Text = "Automatically ""redial"" on error"
        Me.CheckBoxRedial.UseVisualStyleBackColor = True
        '
        'ButtonInfo
        '
        Me.ButtonInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonInfo.Location = New System.Drawing.Point(319, 32)
        Me.ButtonInfo.Name = "ButtonInfo"
        Me.ButtonInfo.Size = New System.Drawing.Size(38, 21)
        Me.ButtonInfo.TabIndex = 4
        Me.ButtonInfo.Text = "I&nfo"
        Me.ButtonInfo.UseVisualStyleBackColor = True
        '
        'CheckBoxConnectConsole
        '
        Me.CheckBoxConnectConsole.AutoSize = True
        Me.CheckBoxConnectConsole.Location = New System.Drawing.Point(192, 140)
        Me.CheckBoxConnectConsole.Name = "CheckBoxConnectConsole"
        Me.CheckBoxConnectConsole.Size = New System.Drawing.Size(118, 17)
        Me.CheckBoxConnectConsole.TabIndex = 13
        Me.CheckBoxConnectConsole.Text = "Connect to console"
        Me.CheckBoxConnectConsole.UseVisualStyleBackColor = True
        '
        'NumericUpDownPort
        '
        Me.NumericUpDownPort.Location = New System.Drawing.Point(80, 138)
        Me.NumericUpDownPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumericUpDownPort.Name = "NumericUpDownPort"
        Me.NumericUpDownPort.Size = New System.Drawing.Size(91, 20)
        Me.NumericUpDownPort.TabIndex = 12
        Me.NumericUpDownPort.Value = New Decimal(New Integer() {3389, 0, 0, 0})
        '
        'TextBoxDomain
        '
        Me.TextBoxDomain.Location = New System.Drawing.Point(80, 111)
        Me.TextBoxDomain.MaxLength = 16
        Me.TextBoxDomain.Name = "TextBoxDomain"
        Me.TextBoxDomain.Size = New System.Drawing.Size(277, 20)
        Me.TextBoxDomain.TabIndex = 10
        '
        'TextBoxPassword
        '
        Me.TextBoxPassword.Location = New System.Drawing.Point(80, 85)
        Me.TextBoxPassword.MaxLength = 126
        Me.TextBoxPassword.Name = "TextBoxPassword"
        Me.TextBoxPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxPassword.Size = New System.Drawing.Size(277, 20)
        Me.TextBoxPassword.TabIndex = 8
        Me.TextBoxPassword.UseSystemPasswordChar = True
        '
        'TextBoxDisplayName
        '
        Me.TextBoxDisplayName.Location = New System.Drawing.Point(80, 6)
        Me.TextBoxDisplayName.MaxLength = 126
        Me.TextBoxDisplayName.Name = "TextBoxDisplayName"
        Me.TextBoxDisplayName.Size = New System.Drawing.Size(277, 20)
        Me.TextBoxDisplayName.TabIndex = 1
        '
        'TextBoxUsername
        '
        Me.TextBoxUsername.Location = New System.Drawing.Point(80, 59)
        Me.TextBoxUsername.MaxLength = 126
        Me.TextBoxUsername.Name = "TextBoxUsername"
        Me.TextBoxUsername.Size = New System.Drawing.Size(277, 20)
        Me.TextBoxUsername.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 140)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "RDP Port:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 114)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Domain:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 88)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Password:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 9)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Display Name:"
        '
        'LabelUsername
        '
        Me.LabelUsername.AutoSize = True
        Me.LabelUsername.Location = New System.Drawing.Point(6, 62)
        Me.LabelUsername.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelUsername.Name = "LabelUsername"
        Me.LabelUsername.Size = New System.Drawing.Size(58, 13)
        Me.LabelUsername.TabIndex = 5
        Me.LabelUsername.Text = "Username:"
        '
        'ComboBoxComputer
        '
        Me.ComboBoxComputer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboBoxComputer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxComputer.FormattingEnabled = True
        Me.ComboBoxComputer.Location = New System.Drawing.Point(80, 32)
        Me.ComboBoxComputer.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.ComboBoxComputer.MaxLength = 256
        Me.ComboBoxComputer.Name = "ComboBoxComputer"
        Me.ComboBoxComputer.Size = New System.Drawing.Size(233, 21)
        Me.ComboBoxComputer.TabIndex = 3
        '
        'LabelComputer
        '
        Me.LabelComputer.AutoSize = True
        Me.LabelComputer.Location = New System.Drawing.Point(6, 35)
        Me.LabelComputer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelComputer.Name = "LabelComputer"
        Me.LabelComputer.Size = New System.Drawing.Size(55, 13)
        Me.LabelComputer.TabIndex = 2
        Me.LabelComputer.Text = "Computer:"
        '
        'TabPageDisplay
        '
        Me.TabPageDisplay.Controls.Add(Me.CheckBoxHideStatusBar)
        Me.TabPageDisplay.Controls.Add(Me.GroupBoxColorDepth)
        Me.TabPageDisplay.Controls.Add(Me.GroupBoxScreenSize)
        Me.TabPageDisplay.Location = New System.Drawing.Point(4, 22)
        Me.TabPageDisplay.Name = "TabPageDisplay"
        Me.TabPageDisplay.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageDisplay.Size = New System.Drawing.Size(363, 193)
        Me.TabPageDisplay.TabIndex = 1
        Me.TabPageDisplay.Text = "Display"
        Me.TabPageDisplay.UseVisualStyleBackColor = True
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
        'GroupBoxColorDepth
        '
        Me.GroupBoxColorDepth.Controls.Add(Me.RadioButton32Bit)
        Me.GroupBoxColorDepth.Controls.Add(Me.RadioButton24Bit)
        Me.GroupBoxColorDepth.Controls.Add(Me.RadioButton16Bit)
        Me.GroupBoxColorDepth.Controls.Add(Me.RadioButton15Bit)
        Me.GroupBoxColorDepth.Controls.Add(Me.RadioButton8Bit)
        Me.GroupBoxColorDepth.Location = New System.Drawing.Point(184, 3)
        Me.GroupBoxColorDepth.Name = "GroupBoxColorDepth"
        Me.GroupBoxColorDepth.Size = New System.Drawing.Size(173, 142)
        Me.GroupBoxColorDepth.TabIndex = 1
        Me.GroupBoxColorDepth.TabStop = False
        Me.GroupBoxColorDepth.Text = "Color Depth"
        '
        'RadioButton32Bit
        '
        Me.RadioButton32Bit.AutoSize = True
        Me.RadioButton32Bit.Enabled = False
        Me.RadioButton32Bit.Location = New System.Drawing.Point(9, 109)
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
        Me.RadioButton24Bit.Location = New System.Drawing.Point(9, 86)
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
        Me.RadioButton16Bit.Location = New System.Drawing.Point(9, 63)
        Me.RadioButton16Bit.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.RadioButton16Bit.Name = "RadioButton16Bit"
        Me.RadioButton16Bit.Size = New System.Drawing.Size(121, 17)
        Me.RadioButton16Bit.TabIndex = 2
        Me.RadioButton16Bit.Text = "16 bit (65536 colors)"
        Me.RadioButton16Bit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.RadioButton16Bit.UseVisualStyleBackColor = True
        '
        'RadioButton15Bit
        '
        Me.RadioButton15Bit.AutoSize = True
        Me.RadioButton15Bit.Location = New System.Drawing.Point(9, 42)
        Me.RadioButton15Bit.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.RadioButton15Bit.Name = "RadioButton15Bit"
        Me.RadioButton15Bit.Size = New System.Drawing.Size(121, 17)
        Me.RadioButton15Bit.TabIndex = 1
        Me.RadioButton15Bit.Text = "15 bit (32768 colors)"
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
        'GroupBoxScreenSize
        '
        Me.GroupBoxScreenSize.Controls.Add(Me.LabelHeight)
        Me.GroupBoxScreenSize.Controls.Add(Me.LabelWidth)
        Me.GroupBoxScreenSize.Controls.Add(Me.NumericUpDownHeight)
        Me.GroupBoxScreenSize.Controls.Add(Me.NumericUpDownWidth)
        Me.GroupBoxScreenSize.Controls.Add(Me.RadioButtonCustomSize)
        Me.GroupBoxScreenSize.Controls.Add(Me.RadioButtonFitToAppWindow)
        Me.GroupBoxScreenSize.Controls.Add(Me.RadioButtonFitToTabPane)
        Me.GroupBoxScreenSize.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxScreenSize.Name = "GroupBoxScreenSize"
        Me.GroupBoxScreenSize.Size = New System.Drawing.Size(175, 142)
        Me.GroupBoxScreenSize.TabIndex = 0
        Me.GroupBoxScreenSize.TabStop = False
        Me.GroupBoxScreenSize.Text = "Screen Size"
        '
        'LabelHeight
        '
        Me.LabelHeight.AutoSize = True
        Me.LabelHeight.Enabled = False
        Me.LabelHeight.Location = New System.Drawing.Point(109, 116)
        Me.LabelHeight.Name = "LabelHeight"
        Me.LabelHeight.Size = New System.Drawing.Size(38, 13)
        Me.LabelHeight.TabIndex = 6
        Me.LabelHeight.Text = "Height"
        '
        'LabelWidth
        '
        Me.LabelWidth.AutoSize = True
        Me.LabelWidth.Enabled = False
        Me.LabelWidth.Location = New System.Drawing.Point(109, 90)
        Me.LabelWidth.Name = "LabelWidth"
        Me.LabelWidth.Size = New System.Drawing.Size(35, 13)
        Me.LabelWidth.TabIndex = 4
        Me.LabelWidth.Text = "Width"
        '
        'NumericUpDownHeight
        '
        Me.NumericUpDownHeight.Enabled = False
        Me.NumericUpDownHeight.Location = New System.Drawing.Point(27, 114)
        Me.NumericUpDownHeight.Maximum = New Decimal(New Integer() {1200, 0, 0, 0})
        Me.NumericUpDownHeight.Minimum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.NumericUpDownHeight.Name = "NumericUpDownHeight"
        Me.NumericUpDownHeight.Size = New System.Drawing.Size(76, 20)
        Me.NumericUpDownHeight.TabIndex = 5
        Me.NumericUpDownHeight.Value = New Decimal(New Integer() {768, 0, 0, 0})
        '
        'NumericUpDownWidth
        '
        Me.NumericUpDownWidth.Enabled = False
        Me.NumericUpDownWidth.Location = New System.Drawing.Point(27, 88)
        Me.NumericUpDownWidth.Maximum = New Decimal(New Integer() {1600, 0, 0, 0})
        Me.NumericUpDownWidth.Minimum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.NumericUpDownWidth.Name = "NumericUpDownWidth"
        Me.NumericUpDownWidth.Size = New System.Drawing.Size(76, 20)
        Me.NumericUpDownWidth.TabIndex = 3
        Me.NumericUpDownWidth.Value = New Decimal(New Integer() {1024, 0, 0, 0})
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
        Me.RadioButtonFitToAppWindow.TabIndex = 1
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
        Me.RadioButtonFitToTabPane.TabIndex = 0
        Me.RadioButtonFitToTabPane.TabStop = True
        Me.RadioButtonFitToTabPane.Text = "Fit to tab pane"
        Me.RadioButtonFitToTabPane.UseVisualStyleBackColor = True
        '
        'TabPageResources
        '
        Me.TabPageResources.Controls.Add(Me.GroupBoxRedirectLocalResources)
        Me.TabPageResources.Controls.Add(Me.GroupBoxWindowsKeyCombinations)
        Me.TabPageResources.Controls.Add(Me.GroupBoxRemoteSound)
        Me.TabPageResources.Location = New System.Drawing.Point(4, 22)
        Me.TabPageResources.Name = "TabPageResources"
        Me.TabPageResources.Size = New System.Drawing.Size(363, 193)
        Me.TabPageResources.TabIndex = 2
        Me.TabPageResources.Text = "Local Resources"
        Me.TabPageResources.UseVisualStyleBackColor = True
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
        Me.GroupBoxRedirectLocalResources.Location = New System.Drawing.Point(168, 3)
        Me.GroupBoxRedirectLocalResources.Name = "GroupBoxRedirectLocalResources"
        Me.GroupBoxRedirectLocalResources.Size = New System.Drawing.Size(189, 163)
        Me.GroupBoxRedirectLocalResources.TabIndex = 1
        Me.GroupBoxRedirectLocalResources.TabStop = False
        Me.GroupBoxRedirectLocalResources.Text = "Redirect Local Resources"
        '
        'ButtonSelectDevices
        '
        Me.ButtonSelectDevices.Enabled = False
        Me.ButtonSelectDevices.Location = New System.Drawing.Point(87, 40)
        Me.ButtonSelectDevices.Name = "ButtonSelectDevices"
        Me.ButtonSelectDevices.Size = New System.Drawing.Size(99, 21)
        Me.ButtonSelectDevices.TabIndex = 1
        Me.ButtonSelectDevices.Text = "Select Devices..."
        Me.ButtonSelectDevices.UseVisualStyleBackColor = True
        '
        'ButtonSelectDrives
        '
        Me.ButtonSelectDrives.Enabled = False
        Me.ButtonSelectDrives.Location = New System.Drawing.Point(87, 17)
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
        Me.CheckBoxClipboard.TabIndex = 3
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
        Me.CheckBoxSmartCards.TabIndex = 6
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
        Me.CheckBoxSerialPorts.TabIndex = 5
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
        Me.CheckBoxPrinters.TabIndex = 4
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
        'GroupBoxWindowsKeyCombinations
        '
        Me.GroupBoxWindowsKeyCombinations.Controls.Add(Me.RadioButtonWindowsKeyLeave)
        Me.GroupBoxWindowsKeyCombinations.Controls.Add(Me.RadioButtonWindowsKeySend)
        Me.GroupBoxWindowsKeyCombinations.Location = New System.Drawing.Point(3, 99)
        Me.GroupBoxWindowsKeyCombinations.Name = "GroupBoxWindowsKeyCombinations"
        Me.GroupBoxWindowsKeyCombinations.Size = New System.Drawing.Size(159, 67)
        Me.GroupBoxWindowsKeyCombinations.TabIndex = 2
        Me.GroupBoxWindowsKeyCombinations.TabStop = False
        Me.GroupBoxWindowsKeyCombinations.Text = "Windows key combinations"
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
        Me.GroupBoxRemoteSound.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxRemoteSound.Name = "GroupBoxRemoteSound"
        Me.GroupBoxRemoteSound.Size = New System.Drawing.Size(159, 90)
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
        'TabPagePrograms
        '
        Me.TabPagePrograms.Controls.Add(Me.TextBoxProgramFolder)
        Me.TabPagePrograms.Controls.Add(Me.TextBoxProgramPath)
        Me.TabPagePrograms.Controls.Add(Me.LabelProgram2)
        Me.TabPagePrograms.Controls.Add(Me.LabelProgram1)
        Me.TabPagePrograms.Controls.Add(Me.CheckBoxProgramStart)
        Me.TabPagePrograms.Location = New System.Drawing.Point(4, 22)
        Me.TabPagePrograms.Name = "TabPagePrograms"
        Me.TabPagePrograms.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPagePrograms.Size = New System.Drawing.Size(363, 193)
        Me.TabPagePrograms.TabIndex = 5
        Me.TabPagePrograms.Text = "Shell"
        Me.TabPagePrograms.UseVisualStyleBackColor = True
        '
        'TextBoxProgramFolder
        '
        Me.TextBoxProgramFolder.Enabled = False
        Me.TextBoxProgramFolder.Location = New System.Drawing.Point(16, 91)
        Me.TextBoxProgramFolder.Name = "TextBoxProgramFolder"
        Me.TextBoxProgramFolder.Size = New System.Drawing.Size(334, 20)
        Me.TextBoxProgramFolder.TabIndex = 4
        '
        'TextBoxProgramPath
        '
        Me.TextBoxProgramPath.Enabled = False
        Me.TextBoxProgramPath.Location = New System.Drawing.Point(16, 46)
        Me.TextBoxProgramPath.Name = "TextBoxProgramPath"
        Me.TextBoxProgramPath.Size = New System.Drawing.Size(334, 20)
        Me.TextBoxProgramPath.TabIndex = 2
        '
        'LabelProgram2
        '
        Me.LabelProgram2.AutoSize = True
        Me.LabelProgram2.Enabled = False
        Me.LabelProgram2.Location = New System.Drawing.Point(13, 75)
        Me.LabelProgram2.Name = "LabelProgram2"
        Me.LabelProgram2.Size = New System.Drawing.Size(169, 13)
        Me.LabelProgram2.TabIndex = 3
        Me.LabelProgram2.Text = "Start in the following remote folder:"
        '
        'LabelProgram1
        '
        Me.LabelProgram1.AutoSize = True
        Me.LabelProgram1.Enabled = False
        Me.LabelProgram1.Location = New System.Drawing.Point(13, 30)
        Me.LabelProgram1.Name = "LabelProgram1"
        Me.LabelProgram1.Size = New System.Drawing.Size(137, 13)
        Me.LabelProgram1.TabIndex = 1
        Me.LabelProgram1.Text = "Remote path and file name:"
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
        'TabPageExperience
        '
        Me.TabPageExperience.Controls.Add(Me.GroupBoxAllow)
        Me.TabPageExperience.Controls.Add(Me.CheckBoxAutoReconnect)
        Me.TabPageExperience.Location = New System.Drawing.Point(4, 22)
        Me.TabPageExperience.Name = "TabPageExperience"
        Me.TabPageExperience.Size = New System.Drawing.Size(363, 193)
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
        Me.GroupBoxAllow.Size = New System.Drawing.Size(357, 121)
        Me.GroupBoxAllow.TabIndex = 7
        Me.GroupBoxAllow.TabStop = False
        Me.GroupBoxAllow.Text = "Allow the following:"
        '
        'CheckBoxCacheBitmaps
        '
        Me.CheckBoxCacheBitmaps.AutoSize = True
        Me.CheckBoxCacheBitmaps.Checked = True
        Me.CheckBoxCacheBitmaps.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxCacheBitmaps.Location = New System.Drawing.Point(186, 79)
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
        Me.CheckBoxFontSmoothing.Location = New System.Drawing.Point(186, 39)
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
        Me.CheckBoxCursorShadows.Location = New System.Drawing.Point(186, 19)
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
        Me.CheckBoxThemes.Location = New System.Drawing.Point(186, 59)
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
        'TabPageSecurity
        '
        Me.TabPageSecurity.Controls.Add(Me.LinkLabelTSGatewayWHY)
        Me.TabPageSecurity.Controls.Add(Me.CheckBoxEnableNetworkLevelAuthentication)
        Me.TabPageSecurity.Controls.Add(Me.CheckBoxDisableCompression)
        Me.TabPageSecurity.Controls.Add(Me.GroupBoxTSGateway)
        Me.TabPageSecurity.Controls.Add(Me.GroupBoxSecurity)
        Me.TabPageSecurity.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSecurity.Name = "TabPageSecurity"
        Me.TabPageSecurity.Size = New System.Drawing.Size(363, 193)
        Me.TabPageSecurity.TabIndex = 4
        Me.TabPageSecurity.Text = "Advanced"
        Me.TabPageSecurity.UseVisualStyleBackColor = True
        '
        'LinkLabelTSGatewayWHY
        '
        Me.LinkLabelTSGatewayWHY.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabelTSGatewayWHY.AutoSize = True
        Me.LinkLabelTSGatewayWHY.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.LinkLabelTSGatewayWHY.ForeColor = System.Drawing.Color.Black
        Me.LinkLabelTSGatewayWHY.LinkColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(88, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LinkLabelTSGatewayWHY.Location = New System.Drawing.Point(192, 43)
        Me.LinkLabelTSGatewayWHY.Margin = New System.Windows.Forms.Padding(3)
        Me.LinkLabelTSGatewayWHY.Name = "LinkLabelTSGatewayWHY"
        Me.LinkLabelTSGatewayWHY.Padding = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.LinkLabelTSGatewayWHY.Size = New System.Drawing.Size(158, 16)
        Me.LinkLabelTSGatewayWHY.TabIndex = 1
        Me.LinkLabelTSGatewayWHY.TabStop = True
        Me.LinkLabelTSGatewayWHY.Text = "Why is this section grayed out?"
        Me.LinkLabelTSGatewayWHY.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckBoxEnableNetworkLevelAuthentication
        '
        Me.CheckBoxEnableNetworkLevelAuthentication.AutoSize = True
        Me.CheckBoxEnableNetworkLevelAuthentication.Enabled = False
        Me.CheckBoxEnableNetworkLevelAuthentication.Location = New System.Drawing.Point(3, 153)
        Me.CheckBoxEnableNetworkLevelAuthentication.Name = "CheckBoxEnableNetworkLevelAuthentication"
        Me.CheckBoxEnableNetworkLevelAuthentication.Size = New System.Drawing.Size(319, 17)
        Me.CheckBoxEnableNetworkLevelAuthentication.TabIndex = 2
        Me.CheckBoxEnableNetworkLevelAuthentication.Text = "Enable Network Level Authentication (Vista/Server 2008 only)"
        Me.CheckBoxEnableNetworkLevelAuthentication.UseVisualStyleBackColor = True
        '
        'CheckBoxDisableCompression
        '
        Me.CheckBoxDisableCompression.AutoSize = True
        Me.CheckBoxDisableCompression.Location = New System.Drawing.Point(3, 173)
        Me.CheckBoxDisableCompression.Name = "CheckBoxDisableCompression"
        Me.CheckBoxDisableCompression.Size = New System.Drawing.Size(248, 17)
        Me.CheckBoxDisableCompression.TabIndex = 3
        Me.CheckBoxDisableCompression.Text = "Disable Remote Desktop Protocol compression"
        Me.CheckBoxDisableCompression.UseVisualStyleBackColor = True
        '
        'GroupBoxTSGateway
        '
        Me.GroupBoxTSGateway.Controls.Add(Me.RadioButtonTSGatewaySmartCard)
        Me.GroupBoxTSGateway.Controls.Add(Me.RadioButtonTSGatewayNTLM)
        Me.GroupBoxTSGateway.Controls.Add(Me.RadioButtonTSGatewaySelectLater)
        Me.GroupBoxTSGateway.Controls.Add(Me.LabelTSLogonMethod)
        Me.GroupBoxTSGateway.Controls.Add(Me.LabelTSServer)
        Me.GroupBoxTSGateway.Controls.Add(Me.TextBoxTSGatewayServer)
        Me.GroupBoxTSGateway.Controls.Add(Me.CheckBoxBypassTSGateway)
        Me.GroupBoxTSGateway.Controls.Add(Me.CheckBoxAutoDetectTSGateway)
        Me.GroupBoxTSGateway.Controls.Add(Me.CheckBoxUseTSGateway)
        Me.GroupBoxTSGateway.Enabled = False
        Me.GroupBoxTSGateway.Location = New System.Drawing.Point(3, 44)
        Me.GroupBoxTSGateway.Name = "GroupBoxTSGateway"
        Me.GroupBoxTSGateway.Size = New System.Drawing.Size(357, 105)
        Me.GroupBoxTSGateway.TabIndex = 1
        Me.GroupBoxTSGateway.TabStop = False
        Me.GroupBoxTSGateway.Text = "Terminal Services Gateway"
        '
        'RadioButtonTSGatewaySmartCard
        '
        Me.RadioButtonTSGatewaySmartCard.AutoSize = True
        Me.RadioButtonTSGatewaySmartCard.Enabled = False
        Me.RadioButtonTSGatewaySmartCard.Location = New System.Drawing.Point(246, 62)
        Me.RadioButtonTSGatewaySmartCard.Name = "RadioButtonTSGatewaySmartCard"
        Me.RadioButtonTSGatewaySmartCard.Size = New System.Drawing.Size(77, 17)
        Me.RadioButtonTSGatewaySmartCard.TabIndex = 7
        Me.RadioButtonTSGatewaySmartCard.Text = "Smart Card"
        Me.RadioButtonTSGatewaySmartCard.UseVisualStyleBackColor = True
        '
        'RadioButtonTSGatewayNTLM
        '
        Me.RadioButtonTSGatewayNTLM.AutoSize = True
        Me.RadioButtonTSGatewayNTLM.Enabled = False
        Me.RadioButtonTSGatewayNTLM.Location = New System.Drawing.Point(175, 62)
        Me.RadioButtonTSGatewayNTLM.Name = "RadioButtonTSGatewayNTLM"
        Me.RadioButtonTSGatewayNTLM.Size = New System.Drawing.Size(55, 17)
        Me.RadioButtonTSGatewayNTLM.TabIndex = 6
        Me.RadioButtonTSGatewayNTLM.Text = "NTLM"
        Me.RadioButtonTSGatewayNTLM.UseVisualStyleBackColor = True
        '
        'RadioButtonTSGatewaySelectLater
        '
        Me.RadioButtonTSGatewaySelectLater.AutoSize = True
        Me.RadioButtonTSGatewaySelectLater.Checked = True
        Me.RadioButtonTSGatewaySelectLater.Enabled = False
        Me.RadioButtonTSGatewaySelectLater.Location = New System.Drawing.Point(87, 62)
        Me.RadioButtonTSGatewaySelectLater.Name = "RadioButtonTSGatewaySelectLater"
        Me.RadioButtonTSGatewaySelectLater.Size = New System.Drawing.Size(78, 17)
        Me.RadioButtonTSGatewaySelectLater.TabIndex = 5
        Me.RadioButtonTSGatewaySelectLater.TabStop = True
        Me.RadioButtonTSGatewaySelectLater.Text = "Select later"
        Me.RadioButtonTSGatewaySelectLater.UseVisualStyleBackColor = True
        '
        'LabelTSLogonMethod
        '
        Me.LabelTSLogonMethod.AutoSize = True
        Me.LabelTSLogonMethod.Enabled = False
        Me.LabelTSLogonMethod.Location = New System.Drawing.Point(3, 64)
        Me.LabelTSLogonMethod.Name = "LabelTSLogonMethod"
        Me.LabelTSLogonMethod.Size = New System.Drawing.Size(78, 13)
        Me.LabelTSLogonMethod.TabIndex = 4
        Me.LabelTSLogonMethod.Text = "Logon method:"
        '
        'LabelTSServer
        '
        Me.LabelTSServer.AutoSize = True
        Me.LabelTSServer.Enabled = False
        Me.LabelTSServer.Location = New System.Drawing.Point(3, 42)
        Me.LabelTSServer.Name = "LabelTSServer"
        Me.LabelTSServer.Size = New System.Drawing.Size(41, 13)
        Me.LabelTSServer.TabIndex = 2
        Me.LabelTSServer.Text = "Server:"
        '
        'TextBoxTSGatewayServer
        '
        Me.TextBoxTSGatewayServer.Enabled = False
        Me.TextBoxTSGatewayServer.Location = New System.Drawing.Point(50, 39)
        Me.TextBoxTSGatewayServer.Name = "TextBoxTSGatewayServer"
        Me.TextBoxTSGatewayServer.Size = New System.Drawing.Size(298, 20)
        Me.TextBoxTSGatewayServer.TabIndex = 3
        '
        'CheckBoxBypassTSGateway
        '
        Me.CheckBoxBypassTSGateway.AutoSize = True
        Me.CheckBoxBypassTSGateway.Enabled = False
        Me.CheckBoxBypassTSGateway.Location = New System.Drawing.Point(6, 84)
        Me.CheckBoxBypassTSGateway.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxBypassTSGateway.Name = "CheckBoxBypassTSGateway"
        Me.CheckBoxBypassTSGateway.Size = New System.Drawing.Size(245, 17)
        Me.CheckBoxBypassTSGateway.TabIndex = 8
        Me.CheckBoxBypassTSGateway.Text = "Bypass TS Gateway server for local addresses"
        Me.CheckBoxBypassTSGateway.UseVisualStyleBackColor = True
        '
        'CheckBoxAutoDetectTSGateway
        '
        Me.CheckBoxAutoDetectTSGateway.AutoSize = True
        Me.CheckBoxAutoDetectTSGateway.Enabled = False
        Me.CheckBoxAutoDetectTSGateway.Location = New System.Drawing.Point(105, 17)
        Me.CheckBoxAutoDetectTSGateway.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxAutoDetectTSGateway.Name = "CheckBoxAutoDetectTSGateway"
        Me.CheckBoxAutoDetectTSGateway.Size = New System.Drawing.Size(203, 17)
        Me.CheckBoxAutoDetectTSGateway.TabIndex = 1
        Me.CheckBoxAutoDetectTSGateway.Text = "Automatically detect gateway settings"
        Me.CheckBoxAutoDetectTSGateway.UseVisualStyleBackColor = True
        '
        'CheckBoxUseTSGateway
        '
        Me.CheckBoxUseTSGateway.AutoSize = True
        Me.CheckBoxUseTSGateway.Enabled = False
        Me.CheckBoxUseTSGateway.Location = New System.Drawing.Point(6, 17)
        Me.CheckBoxUseTSGateway.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxUseTSGateway.Name = "CheckBoxUseTSGateway"
        Me.CheckBoxUseTSGateway.Size = New System.Drawing.Size(88, 17)
        Me.CheckBoxUseTSGateway.TabIndex = 0
        Me.CheckBoxUseTSGateway.Text = "Use gateway"
        Me.CheckBoxUseTSGateway.UseVisualStyleBackColor = True
        '
        'GroupBoxSecurity
        '
        Me.GroupBoxSecurity.Controls.Add(Me.RadioButtonSecurityRDP)
        Me.GroupBoxSecurity.Controls.Add(Me.RadioButtonSecurityTLSRequried)
        Me.GroupBoxSecurity.Controls.Add(Me.RadioButtonSecurityTLSAttempt)
        Me.GroupBoxSecurity.Enabled = False
        Me.GroupBoxSecurity.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxSecurity.Name = "GroupBoxSecurity"
        Me.GroupBoxSecurity.Size = New System.Drawing.Size(357, 38)
        Me.GroupBoxSecurity.TabIndex = 0
        Me.GroupBoxSecurity.TabStop = False
        Me.GroupBoxSecurity.Text = "Server security and authentication"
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
        'RadioButtonSecurityTLSRequried
        '
        Me.RadioButtonSecurityTLSRequried.AutoSize = True
        Me.RadioButtonSecurityTLSRequried.Enabled = False
        Me.RadioButtonSecurityTLSRequried.Location = New System.Drawing.Point(229, 15)
        Me.RadioButtonSecurityTLSRequried.Margin = New System.Windows.Forms.Padding(2)
        Me.RadioButtonSecurityTLSRequried.Name = "RadioButtonSecurityTLSRequried"
        Me.RadioButtonSecurityTLSRequried.Size = New System.Drawing.Size(85, 17)
        Me.RadioButtonSecurityTLSRequried.TabIndex = 2
        Me.RadioButtonSecurityTLSRequried.Text = "Require TLS"
        Me.RadioButtonSecurityTLSRequried.UseVisualStyleBackColor = True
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
        'ConnectTo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.TabControlConnectTo)
        Me.Name = "ConnectTo"
        Me.Size = New System.Drawing.Size(371, 219)
        Me.TabControlConnectTo.ResumeLayout(False)
        Me.TabPageLogon.ResumeLayout(False)
        Me.TabPageLogon.PerformLayout()
        CType(Me.NumericUpDownPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageDisplay.ResumeLayout(False)
        Me.TabPageDisplay.PerformLayout()
        Me.GroupBoxColorDepth.ResumeLayout(False)
        Me.GroupBoxColorDepth.PerformLayout()
        Me.GroupBoxScreenSize.ResumeLayout(False)
        Me.GroupBoxScreenSize.PerformLayout()
        CType(Me.NumericUpDownHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageResources.ResumeLayout(False)
        Me.GroupBoxRedirectLocalResources.ResumeLayout(False)
        Me.GroupBoxRedirectLocalResources.PerformLayout()
        Me.GroupBoxWindowsKeyCombinations.ResumeLayout(False)
        Me.GroupBoxWindowsKeyCombinations.PerformLayout()
        Me.GroupBoxRemoteSound.ResumeLayout(False)
        Me.GroupBoxRemoteSound.PerformLayout()
        Me.TabPagePrograms.ResumeLayout(False)
        Me.TabPagePrograms.PerformLayout()
        Me.TabPageExperience.ResumeLayout(False)
        Me.TabPageExperience.PerformLayout()
        Me.GroupBoxAllow.ResumeLayout(False)
        Me.GroupBoxAllow.PerformLayout()
        Me.TabPageSecurity.ResumeLayout(False)
        Me.TabPageSecurity.PerformLayout()
        Me.GroupBoxTSGateway.ResumeLayout(False)
        Me.GroupBoxTSGateway.PerformLayout()
        Me.GroupBoxSecurity.ResumeLayout(False)
        Me.GroupBoxSecurity.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControlConnectTo As System.Windows.Forms.TabControl
    Friend WithEvents TabPageLogon As System.Windows.Forms.TabPage
    Friend WithEvents CheckBoxRedial As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonInfo As System.Windows.Forms.Button
    Friend WithEvents CheckBoxConnectConsole As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDownPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents TextBoxDomain As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPassword As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDisplayName As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxUsername As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LabelUsername As System.Windows.Forms.Label
    Friend WithEvents ComboBoxComputer As System.Windows.Forms.ComboBox
    Friend WithEvents LabelComputer As System.Windows.Forms.Label
    Friend WithEvents TabPageDisplay As System.Windows.Forms.TabPage
    Friend WithEvents CheckBoxHideStatusBar As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxColorDepth As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton32Bit As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton24Bit As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton16Bit As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton15Bit As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8Bit As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxScreenSize As System.Windows.Forms.GroupBox
    Friend WithEvents LabelHeight As System.Windows.Forms.Label
    Friend WithEvents LabelWidth As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioButtonCustomSize As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonFitToAppWindow As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonFitToTabPane As System.Windows.Forms.RadioButton
    Friend WithEvents TabPageResources As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxRedirectLocalResources As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonSelectDevices As System.Windows.Forms.Button
    Friend WithEvents ButtonSelectDrives As System.Windows.Forms.Button
    Friend WithEvents CheckBoxDevices As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxClipboard As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSmartCards As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSerialPorts As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxPrinters As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDiskDrives As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxWindowsKeyCombinations As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonWindowsKeyLeave As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonWindowsKeySend As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxRemoteSound As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonSoundBring As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonSoundLeave As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonSoundDoNotPlay As System.Windows.Forms.RadioButton
    Friend WithEvents TabPagePrograms As System.Windows.Forms.TabPage
    Friend WithEvents TextBoxProgramFolder As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxProgramPath As System.Windows.Forms.TextBox
    Friend WithEvents LabelProgram2 As System.Windows.Forms.Label
    Friend WithEvents LabelProgram1 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxProgramStart As System.Windows.Forms.CheckBox
    Friend WithEvents TabPageExperience As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxAllow As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxCacheBitmaps As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDesktopBackground As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxFontSmoothing As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDesktopComposition As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxCursorBlinking As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxShowContents As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxCursorShadows As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxThemes As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxMenuWindowAnimations As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAutoReconnect As System.Windows.Forms.CheckBox
    Friend WithEvents TabPageSecurity As System.Windows.Forms.TabPage
    Friend WithEvents LinkLabelTSGatewayWHY As System.Windows.Forms.LinkLabel
    Friend WithEvents CheckBoxEnableNetworkLevelAuthentication As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDisableCompression As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxTSGateway As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonTSGatewaySmartCard As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonTSGatewayNTLM As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonTSGatewaySelectLater As System.Windows.Forms.RadioButton
    Friend WithEvents LabelTSLogonMethod As System.Windows.Forms.Label
    Friend WithEvents LabelTSServer As System.Windows.Forms.Label
    Friend WithEvents TextBoxTSGatewayServer As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxBypassTSGateway As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAutoDetectTSGateway As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxUseTSGateway As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxSecurity As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonSecurityRDP As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonSecurityTLSRequried As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonSecurityTLSAttempt As System.Windows.Forms.RadioButton

End Class
