<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConnectionPropertiesEditorControl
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
        Me.ButtonImport = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.PropertiesControl = New NorveTec.RDTabs.RDPControls.ConnectionPropertiesControl()
        Me.SuspendLayout()
        '
        'ButtonImport
        '
        Me.ButtonImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonImport.Location = New System.Drawing.Point(3, 300)
        Me.ButtonImport.Name = "ButtonImport"
        Me.ButtonImport.Size = New System.Drawing.Size(107, 23)
        Me.ButtonImport.TabIndex = 1
        Me.ButtonImport.Text = "&Import RDP File..."
        Me.ButtonImport.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.Location = New System.Drawing.Point(435, 300)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(88, 23)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "&Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonSave
        '
        Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSave.Location = New System.Drawing.Point(341, 300)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(88, 23)
        Me.ButtonSave.TabIndex = 2
        Me.ButtonSave.Text = "S&ave"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'PropertiesControl
        '
        Me.PropertiesControl.AllowBitmapCaching = True
        Me.PropertiesControl.AllowBlinkingCursor = True
        Me.PropertiesControl.AllowDesktopBackground = False
        Me.PropertiesControl.AllowDesktopComposition = False
        Me.PropertiesControl.AllowFontSmoothing = False
        Me.PropertiesControl.AllowMenuWindowAnimation = False
        Me.PropertiesControl.AllowShadowsUnderCursors = True
        Me.PropertiesControl.AllowShowContentsWhileDragging = False
        Me.PropertiesControl.AllowThemes = False
        Me.PropertiesControl.AlternateShellEnabled = True
        Me.PropertiesControl.AlternateShellPath = ""
        Me.PropertiesControl.AlternateShellWorkingFolder = ""
        Me.PropertiesControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertiesControl.AspectRatioEnabled = False
        Me.PropertiesControl.AutomaticallyReconnect = False
        Me.PropertiesControl.ColorDepth = NorveTec.RDTabs.ConnectionProperties.Enums.RDPColorDepth.SixteenBit
        Me.PropertiesControl.Computer = ""
        Me.PropertiesControl.DisableCompression = False
        Me.PropertiesControl.DisableMRUUpdating = False
        Me.PropertiesControl.DisplayName = ""
        Me.PropertiesControl.Domain = ""
        Me.PropertiesControl.EnableNetworkLevelAuthentication = False
        Me.PropertiesControl.HideStatusBar = False
        Me.PropertiesControl.Location = New System.Drawing.Point(0, 0)
        Me.PropertiesControl.Name = "PropertiesControl"
        Me.PropertiesControl.NameBoxesTied = False
        Me.PropertiesControl.OverrideTSGatewayCheck = False
        Me.PropertiesControl.Password = ""
        Me.PropertiesControl.Port = 3389
        Me.PropertiesControl.RDPSecurityLevel = NorveTec.RDTabs.ConnectionProperties.Enums.RDPAuthLevel.Attempt
        Me.PropertiesControl.RDPVersion = NorveTec.RDTabs.ConnectionProperties.Enums.RDPVersionType.MAX_VALUE
        Me.PropertiesControl.Redial = False
        Me.PropertiesControl.RedirectClipboard = True
        Me.PropertiesControl.RedirectDevices = False
        Me.PropertiesControl.RedirectDiskDrives = False
        Me.PropertiesControl.RedirectPrinters = True
        Me.PropertiesControl.RedirectSerialPorts = False
        Me.PropertiesControl.RedirectSmartCards = False
        Me.PropertiesControl.RemoteSound = NorveTec.RDTabs.ConnectionProperties.Enums.RDPAudioRedirection.RedirectToClient
        Me.PropertiesControl.ScaleDesktopEnabled = False
        Me.PropertiesControl.ScreenDisplayMode = NorveTec.RDTabs.ConnectionProperties.Enums.DisplayMode.FitAppWindow
        Me.PropertiesControl.ScreenSizeheight = 768
        Me.PropertiesControl.ScreenSizeWidth = 1024
        Me.PropertiesControl.ScriptAfterConnected = ""
        Me.PropertiesControl.ScriptAfterDisconnected = ""
        Me.PropertiesControl.ScriptBeforeConnecting = ""
        Me.PropertiesControl.ScriptConnectAnywayOnError = False
        Me.PropertiesControl.ScriptEnabledAfterConnected = False
        Me.PropertiesControl.ScriptEnabledAfterDisconnected = False
        Me.PropertiesControl.ScriptEnabledBeforeConnecting = False
        Me.PropertiesControl.SelectedRedirectDevices = Nothing
        Me.PropertiesControl.SelectedRedirectDrives = "*"
        Me.PropertiesControl.Size = New System.Drawing.Size(526, 294)
        Me.PropertiesControl.SuspendBackgroundNetworkTraffic = False
        Me.PropertiesControl.TabIndex = 0
        Me.PropertiesControl.TSBypassLocal = False
        Me.PropertiesControl.TSGatewayAutomatic = False
        Me.PropertiesControl.TSGatewayDomain = ""
        Me.PropertiesControl.TSGatewayIsSupported = False
        Me.PropertiesControl.TSGatewayMethod = NorveTec.RDTabs.ConnectionProperties.Enums.TSGatewayLogonMethod.NTLM
        Me.PropertiesControl.TSGatewayPassword = ""
        Me.PropertiesControl.TSGatewayServer = ""
        Me.PropertiesControl.TSGatewayUsername = ""
        Me.PropertiesControl.TSUseGateway = False
        Me.PropertiesControl.UseConsoleAdminSession = False
        Me.PropertiesControl.Username = ""
        Me.PropertiesControl.WindowsKeyCombinationsSend = False
        '
        'ConnectionPropertiesEditorControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonImport)
        Me.Controls.Add(Me.PropertiesControl)
        Me.Name = "ConnectionPropertiesEditorControl"
        Me.Size = New System.Drawing.Size(526, 326)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ConnectionPropertiesControl1 As ConnectionPropertiesControl
    Friend WithEvents ButtonImport As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents PropertiesControl As ConnectionPropertiesControl
End Class
