''' <summary>
''' Wraps an embedded connection-properties editor (PropertiesControl) with Save, Cancel and Import
''' buttons and presents it to a host as one control. Requests from the embedded control for
''' connecting, redirect devices and scripts are relayed outward as this control's own events, and
''' ByRef script arguments let a host handler write answers back. A property mask, which is an
''' RDPConnectionProperties instance read as a set of flags, drives both which inputs stay enabled
''' and which UI values replace the stored ones. In the mask, Booleans act as flags, strings count
''' when non-empty, and port and hue count when nonzero. SetProperties loads values into the UI, and
''' GetProperties merges UI values over an original set under that mask.
''' </summary>
Public Class ConnectionPropertiesEditorControl
    Public Event CancelButtonClicked(sender As Object, e As EventArgs)
    ''' <summary>
    ''' Besides the Save button, this event is raised when the embedded control asks to connect. In
    ''' that case sender is whatever the embedded control passed, not the button.
    ''' </summary>
    Public Event SaveButtonClicked(sender As Object, e As EventArgs)

    Public Event RequestDevices(sender As Object, e As ConnectionProperties.SelectRedirectDevices.DeviceInfoCollection)
    ''' <summary>
    ''' scriptName is ByRef, so a handler can assign the resolved name and it flows back through the
    ''' relay to the embedded control's caller. With several handlers, the last assignment wins.
    ''' </summary>
    Public Event RequestScriptNames(sender As Object, scriptFileName As String, ByRef scriptName As String)
    ''' <summary>
    ''' Both arguments are ByRef, so a handler that lets the user pick a script can return both the
    ''' file and the script name.
    ''' </summary>
    Public Event RequestSelectScript(sender As Object, ByRef scriptFileName As String, ByRef scriptName As String)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Set right after InitializeComponent and before any handler is attached or any properties
        ' are loaded, so later fills run under this version setting.
        PropertiesControl.RDPVersion = ConnectionProperties.Enums.RDPVersionType.MAX_VALUE
        ' Add any initialization after the InitializeComponent() call.
        PropertiesControl.AddHandlers(AddressOf PropertiesControl_DoConnect, AddressOf PropertiesControl_RequestDevices, Nothing, Nothing, Nothing, Nothing, AddressOf PropertiesControl_RequestScriptNames, AddressOf PropertiesControl_RequestSelectScript)

    End Sub

    Private Sub PropertiesControl_DoConnect(sender As Object, e As EventArgs)
        ' A connect request from inside the editor is treated exactly like pressing Save, so hosts
        ' only need to handle SaveButtonClicked.
        ButtonSave_Click(sender, e)
    End Sub

    Private Sub PropertiesControl_RequestDevices(sender As Object, e As ConnectionProperties.SelectRedirectDevices.DeviceInfoCollection)
        ' Pure relay. Handlers receive the embedded control's argument object unchanged.
        RaiseEvent RequestDevices(sender, e)
    End Sub

    Private Sub PropertiesControl_RequestScriptNames(sender As Object, scriptFileName As String, ByRef scriptName As String)
        ' Because the relay's own scriptName is ByRef and is passed on to RaiseEvent, a value a
        ' host handler assigns is copied back into it on return. From there it reaches the
        ' embedded control.
        RaiseEvent RequestScriptNames(sender, scriptFileName, scriptName)
    End Sub

    Private Sub PropertiesControl_RequestSelectScript(sender As Object, ByRef scriptFileName As String, ByRef scriptName As String)
        RaiseEvent RequestSelectScript(sender, scriptFileName, scriptName)
    End Sub

    Private Sub ButtonImport_Click(sender As Object, e As EventArgs) Handles ButtonImport.Click
        ' The import dialog is seeded with a fresh properties object holding the current UI state,
        ' so it starts from what the user has typed so far.
        Dim p As New ConnectionProperties.RDPConnectionProperties
        PropertiesControl.FillPropertiesFromControl(p)
        Dim r As New RDPFile.Import(p)
        ' Only an OK result replaces the UI contents. Cancelling the dialog leaves every field as
        ' it was.
        If r.ShowDialog() = DialogResult.OK Then
            PropertiesControl.FillControlFromProperties(r.ConnectionProperties)
        End If
    End Sub

    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        RaiseEvent SaveButtonClicked(sender, e)
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        RaiseEvent CancelButtonClicked(sender, e)
    End Sub

    Public Property AutomaticallyEnablePropertiesInContext As Object
        Set(value As Object)
            ' Typed as Object and converted with CBool. A value such as "True", 1 or 0 works,
            ' while a value CBool cannot convert throws InvalidCastException. The getter returns
            ' the embedded control's Boolean boxed.
            PropertiesControl.AutomaticallyEnablePropertiesInContext = CBool(value)
        End Set
        Get
            Return PropertiesControl.AutomaticallyEnablePropertiesInContext
        End Get
    End Property

    Public WriteOnly Property InlineAutoComplete As Object
        Set(value As Object)
            ' Write-only, with the same CBool conversion as above.
            PropertiesControl.InlineAutoComplete = CBool(value)
        End Set
    End Property

    Public Sub UpdateMRU(list As ArrayList)
        PropertiesControl.UpdateMRU(list)
    End Sub

    ''' <summary>
    ''' Disables UI choices (without hiding them) according to the values in the property mask
    ''' </summary>
    ''' <param name="mask"></param>
    ''' <remarks></remarks>
    Public Sub DisableAvailableUIChoicesFromPropertiesMask(mask As ConnectionProperties.RDPConnectionProperties)
        ' Each input's Enabled follows its mask field. Dependent inputs (custom width/height,
        ' drive and device selection buttons) also require their parent to be both checked and
        ' enabled. Containers and plain labels are switched on so that disabled children still
        ' show their values beside readable captions.
        With Me.PropertiesControl
            ' Port is numeric in the mask. CBool makes any nonzero port enable the box, and 0
            ' disables it.
            .NumericUpDownPort.Enabled = CBool(mask.RDPPort)
            .CheckBoxConnectConsole.Enabled = mask.ConnectToConsole
            ' String mask fields act as flags. In Visual Basic string comparison Nothing equals
            ' "", so both an unset and an empty string disable the input, and any other text
            ' enables it.
            .ComboBoxComputer.Enabled = mask.ServerName <> vbNullString
            .ButtonInfo.Enabled = mask.ServerName <> vbNullString
            .TextBoxDisplayName.Enabled = mask.FavoriteName <> vbNullString
            .ButtonSyncNames.Enabled = mask.FavoriteName <> vbNullString
            .TextBoxUsername.Enabled = mask.UserName <> vbNullString
            .TextBoxPassword.Enabled = mask.PasswordMask
            .TextBoxDomain.Enabled = mask.DomainName <> vbNullString
            .RadioButtonFitToAppWindow.Enabled = mask.DesktopDisplayMode
            .RadioButtonFitToTabPane.Enabled = mask.DesktopDisplayMode
            .RadioButtonCustomSize.Enabled = mask.DesktopDisplayMode
            ' Must come after RadioButtonCustomSize.Enabled is set above, because it reads that
            ' value. Example: mask.DesktopDisplayMode False disables the radio, so width and
            ' height stay disabled even when custom size is checked.
            .NumericUpDownWidth.Enabled = .RadioButtonCustomSize.Checked And .RadioButtonCustomSize.Enabled
            .NumericUpDownHeight.Enabled = .RadioButtonCustomSize.Checked And .RadioButtonCustomSize.Enabled
            .RadioButton8Bit.Enabled = mask.BitDepth
            .RadioButton15Bit.Enabled = mask.BitDepth
            .RadioButton16Bit.Enabled = mask.BitDepth
            .RadioButton24Bit.Enabled = mask.BitDepth
            .RadioButton32Bit.Enabled = mask.BitDepth
            .CheckBoxScaleToFit.Enabled = mask.ScaleDesktopToFit
            .CheckBoxHideStatusBar.Enabled = mask.HideStatusBar
            .RadioButtonSoundDoNotPlay.Enabled = mask.AudioRedirectionMode
            .RadioButtonSoundLeave.Enabled = mask.AudioRedirectionMode
            .RadioButtonSoundBring.Enabled = mask.AudioRedirectionMode
            .RadioButtonWindowsKeySend.Enabled = mask.KeyboardHookMode
            .RadioButtonWindowsKeyLeave.Enabled = mask.KeyboardHookMode
            .CheckBoxDiskDrives.Enabled = mask.ResourceDrives
            ' Read after CheckBoxDiskDrives.Enabled is assigned. The select button is usable only
            ' when drives are both allowed by the mask and currently ticked.
            .ButtonSelectDrives.Enabled = .CheckBoxDiskDrives.Checked And .CheckBoxDiskDrives.Enabled
            .CheckBoxDevices.Enabled = mask.ResourceDevices
            .ButtonSelectDevices.Enabled = .CheckBoxDevices.Checked And .CheckBoxDevices.Enabled
            .CheckBoxClipboard.Enabled = mask.ResourceClipboard
            .CheckBoxPrinters.Enabled = mask.ResourcePrinters
            .CheckBoxSerialPorts.Enabled = mask.ResourceSerialPorts
            .CheckBoxSmartCards.Enabled = mask.ResourceSmartCards
            .CheckBoxProgramStart.Enabled = mask.StartProgramAfterLogon
            .LabelShell1.Enabled = mask.StartProgramPath <> vbNullString
            .TextBoxProgramPath.Enabled = mask.StartProgramPath <> vbNullString
            .LabelShell2.Enabled = mask.StartProgramWorkingFolder <> vbNullString
            .TextBoxProgramFolder.Enabled = mask.StartProgramWorkingFolder <> vbNullString
            .CheckBoxDesktopBackground.Enabled = mask.DisplayDesktopBackground
            .CheckBoxCursorShadows.Enabled = mask.DisplayCursorShadows
            .CheckBoxDesktopComposition.Enabled = mask.DisplayDesktopComposition
            .CheckBoxMenuWindowAnimations.Enabled = mask.DisplayMenuWindowAnimations
            .CheckBoxThemes.Enabled = mask.DisplayThemes
            .CheckBoxCursorBlinking.Enabled = mask.DisplayCursorBlinking
            .CheckBoxShowContents.Enabled = mask.DisplayContentsWhileDragging
            .CheckBoxFontSmoothing.Enabled = mask.DisplayFontSmoothing
            .CheckBoxCacheBitmaps.Enabled = mask.CacheBitmaps
            .CheckBoxAutoReconnect.Enabled = mask.AutoReconnect
            .CheckBoxRedial.Enabled = mask.AutoRedial
            ' Forced on because a disabled container makes every child look disabled regardless of
            ' its own Enabled. The per-radio mask values below then decide individually.
            .GroupBoxSecurity.Enabled = True
            .RadioButtonSecurityRDP.Enabled = mask.AuthenticationLevel
            .RadioButtonSecurityTLSAttempt.Enabled = mask.AuthenticationLevel
            .RadioButtonSecurityTLSRequired.Enabled = mask.AuthenticationLevel
            .CheckBoxDisableCompression.Enabled = mask.DisableCompression
            .CheckBoxEnableNetworkLevelAuthentication.Enabled = mask.NetworkLevelAuthentication
            .CheckBoxSuspendNetworkTraffic.Enabled = mask.SuspendBackgroundNetworkTraffic
            ' Forced on for the same reason as the security group, so the gateway inputs below
            ' follow only their own mask fields.
            .GroupBoxTSGateway.Enabled = True
            .CheckBoxUseTSGateway.Enabled = mask.TSGatewayEnabled
            .CheckBoxAutoDetectTSGateway.Enabled = mask.TSGatewayAutoDetect
            .TextBoxTSGatewayServer.Enabled = mask.TSGatewayServer <> vbNullString
            .ComboBoxLogonMethod.Enabled = mask.TSGatewayLogonAuthMethod
            .TextBoxGatewayUsername.Enabled = mask.TSGatewayUsername <> vbNullString
            .TextBoxGatewayPassword.Enabled = mask.TSGatewayPasswordMask
            .TextBoxGatewayDomain.Enabled = mask.TSGatewayDomain <> vbNullString
            .CheckBoxBypassTSGateway.Enabled = mask.TSGatewayBypassForLocal
            .AvianButtonTabColor.Enabled = mask.TabColorHue
            .CheckBoxMaintainAspectRatio.Enabled = mask.ScaleDesktopMaintainAspectRatio
            .CheckBoxRunScriptBeforeConnecting.Enabled = mask.ScriptEnabledBeforeConnecting
            .TextBoxBeforeConnecting.Enabled = mask.ScriptBeforeConnecting <> vbNullString
            .ButtonBeforeConnecting.Enabled = mask.ScriptBeforeConnecting <> vbNullString
            .ButtonBeforeConnectingClear.Enabled = mask.ScriptBeforeConnecting <> vbNullString
            .CheckBoxIfScriptFailsContinue.Enabled = mask.ScriptConnectAnywayOnError
            .CheckBoxRunScriptAfterConnected.Enabled = mask.ScriptEnabledAfterConnected
            .TextBoxAfterConnected.Enabled = mask.ScriptAfterConnected <> vbNullString
            .ButtonAfterConnected.Enabled = mask.ScriptAfterConnected <> vbNullString
            .ButtonAfterConnectedClear.Enabled = mask.ScriptAfterConnected <> vbNullString
            .CheckBoxRunScriptAfterDisconnected.Enabled = mask.ScriptEnabledAfterDisconnected
            .ButtonAfterDisconnected.Enabled = mask.ScriptAfterDisconnected <> vbNullString
            .ButtonAfterDisconnectedClear.Enabled = mask.ScriptAfterDisconnected <> vbNullString
            .TextBoxAfterDisconnected.Enabled = mask.ScriptAfterDisconnected <> vbNullString
            ' Re-enables only direct children of PropertiesControl whose type is exactly Label.
            ' Labels inside nested containers, or types derived from Label, are not touched by
            ' this loop.
            Dim c As Control
            For Each c In .Controls
                If c.GetType Is GetType(Label) Then
                    c.Enabled = True
                End If
            Next
            ' Runs the gateway change handler after all gateway fields have been assigned, so
            ' anything it derives from the gateway checkboxes and combo box sees their final
            ' state.
            .CheckBoxes_And_ComboBoxes_TSGateway_Changed(Me, EventArgs.Empty)
            ' String-flag rule as above: notes are editable only when mask.Notes is non-empty.
            .TextBoxNotes.Enabled = mask.Notes <> vbNullString
        End With
    End Sub

    Public Sub PasswordSavingIsDisabledNotification()
        ' Both masking settings are turned off so the explanatory text is readable. PasswordChar
        ' ChrW(0) means no masking character in a WinForms TextBox.
        Me.PropertiesControl.TextBoxPassword.UseSystemPasswordChar = False
        Me.PropertiesControl.TextBoxPassword.PasswordChar = ChrW(0)
        ' This overwrites the password box text with the message, so any password the user entered
        ' there is replaced.
        Me.PropertiesControl.TextBoxPassword.Text = "Password saving is currently disabled"
    End Sub

    ''' <summary>
    ''' Gets or sets whether a TS Gateway is expected to be in use thus overriding the check.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property OverrideTSGatewayCheckingBehavior As Boolean
        Get
            Return Me.PropertiesControl.OverrideTSGatewayCheck
        End Get
        Set(value As Boolean)
            ' Passed straight through to the embedded control, which owns the flag.
            Me.PropertiesControl.OverrideTSGatewayCheck = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the values from the prop to the UI Control
    ''' </summary>
    ''' <param name="prop"></param>
    ''' <remarks></remarks>
    Public Sub SetProperties(prop As ConnectionProperties.RDPConnectionProperties)
        ' Replaces the UI contents from prop. Nothing here reads or changes the mask-driven
        ' Enabled states.
        Me.PropertiesControl.FillControlFromProperties(prop)
    End Sub

    ''' <summary>
    ''' Obtains a copy of the properties of a connection. Values are determined by the UI choices and the property mask. If a property mask value is true, the value from the UI control will override the old properties value. If a property mask value is false, the value from oldp will be passed through.
    ''' </summary>
    ''' <param name="oldp">A set of properties</param>
    ''' <param name="mask">A mask of properties which will be overwritten by the UI choices</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetProperties(oldp As ConnectionProperties.RDPConnectionProperties, mask As ConnectionProperties.RDPConnectionProperties) As ConnectionProperties.RDPConnectionProperties
        ' Starts from a duplicate of oldp, so any field the control does not fill, and any field
        ' not named below, keeps oldp's value. oldp and mask must not be Nothing.
        Dim newp As ConnectionProperties.RDPConnectionProperties = oldp.Duplicate(True)
        ' After this call newp holds the UI values. The With block then reverts every unmasked
        ' field to oldp, so this call must come before it.
        Me.PropertiesControl.FillPropertiesFromControl(newp)
        With newp
            .RDPPort = If(CBool(mask.RDPPort), .RDPPort, oldp.RDPPort)
            .ConnectToConsole = If(mask.ConnectToConsole, .ConnectToConsole, oldp.ConnectToConsole)
            ' Example: oldp.ServerName "srv1", UI "srv2". A mask.ServerName of "x" keeps "srv2",
            ' while a mask of "" or Nothing restores "srv1".
            .ServerName = If(mask.ServerName <> vbNullString, .ServerName, oldp.ServerName)
            .FavoriteName = If(mask.FavoriteName <> vbNullString, .FavoriteName, oldp.FavoriteName)
            .UserName = If(mask.UserName <> vbNullString, .UserName, oldp.UserName)

            ' When the policy check returns True, both passwords are cleared regardless of the
            ' mask or of what oldp held.
            If Global.NorveTec.Windows.GroupPolicy.RemoteDesktopPolicyCheck.DisablePasswordSaving() Then
                .SetPassword("") 'Remove password
                .SetTSGatewayPassword("")
            Else
                ' The passwords are read in decrypted form from either the UI-filled copy or oldp
                ' and set again through SetPassword, rather than copying the stored values
                ' directly.
                .SetPassword(If(mask.PasswordMask, .GetDecryptedPassword(), oldp.GetDecryptedPassword()))
                .SetTSGatewayPassword(If(mask.TSGatewayPasswordMask, .GetDecryptedTSGatewayPassword(), oldp.GetDecryptedTSGatewayPassword()))
            End If
            .DomainName = If(mask.DomainName <> vbNullString, .DomainName, oldp.DomainName)
            .DesktopDisplayMode = If(mask.DesktopDisplayMode, .DesktopDisplayMode, oldp.DesktopDisplayMode)
            ' Height and width have no mask fields of their own. They travel with
            ' DesktopDisplayMode, so an unmasked display mode also restores oldp's custom size.
            .DesktopHeight = If(mask.DesktopDisplayMode, .DesktopHeight, oldp.DesktopHeight)
            .DesktopWidth = If(mask.DesktopDisplayMode, .DesktopWidth, oldp.DesktopWidth)
            .BitDepth = If(mask.BitDepth, .BitDepth, oldp.BitDepth)
            .ScaleDesktopToFit = If(mask.ScaleDesktopToFit, .ScaleDesktopToFit, oldp.ScaleDesktopToFit)
            .HideStatusBar = If(mask.HideStatusBar, .HideStatusBar, oldp.HideStatusBar)
            .AudioRedirectionMode = If(mask.AudioRedirectionMode, .AudioRedirectionMode, oldp.AudioRedirectionMode)
            .KeyboardHookMode = If(mask.KeyboardHookMode, .KeyboardHookMode, oldp.KeyboardHookMode)
            .ResourceDrives = If(mask.ResourceDrives, .ResourceDrives, oldp.ResourceDrives)
            ' The drive list follows the ResourceDrives flag, and the device list below follows
            ' ResourceDevices, so a list is never taken from the UI when its on/off choice is not.
            .ResourceDrivesList = If(mask.ResourceDrives, .ResourceDrivesList, oldp.ResourceDrivesList)
            .ResourceDevices = If(mask.ResourceDevices, .ResourceDevices, oldp.ResourceDevices)
            .ResourceDevicesList = If(mask.ResourceDevices, .ResourceDevicesList, oldp.ResourceDevicesList)
            .ResourceClipboard = If(mask.ResourceClipboard, .ResourceClipboard, oldp.ResourceClipboard)
            .ResourcePrinters = If(mask.ResourcePrinters, .ResourcePrinters, oldp.ResourcePrinters)
            .ResourceSerialPorts = If(mask.ResourceSerialPorts, .ResourceSerialPorts, oldp.ResourceSerialPorts)
            .ResourceSmartCards = If(mask.ResourceSmartCards, .ResourceSmartCards, oldp.ResourceSmartCards)
            .StartProgramAfterLogon = If(mask.StartProgramAfterLogon, .StartProgramAfterLogon, oldp.StartProgramAfterLogon)
            .StartProgramPath = If(mask.StartProgramPath <> vbNullString, .StartProgramPath, oldp.StartProgramPath)
            .StartProgramWorkingFolder = If(mask.StartProgramWorkingFolder <> vbNullString, .StartProgramWorkingFolder, oldp.StartProgramWorkingFolder)
            .DisplayDesktopBackground = If(mask.DisplayDesktopBackground, .DisplayDesktopBackground, oldp.DisplayDesktopBackground)
            .DisplayCursorShadows = If(mask.DisplayCursorShadows, .DisplayCursorShadows, oldp.DisplayCursorShadows)
            .DisplayDesktopComposition = If(mask.DisplayDesktopComposition, .DisplayDesktopComposition, oldp.DisplayDesktopComposition)
            .DisplayMenuWindowAnimations = If(mask.DisplayMenuWindowAnimations, .DisplayMenuWindowAnimations, oldp.DisplayMenuWindowAnimations)
            .DisplayThemes = If(mask.DisplayThemes, .DisplayThemes, oldp.DisplayThemes)
            .DisplayCursorBlinking = If(mask.DisplayCursorBlinking, .DisplayCursorBlinking, oldp.DisplayCursorBlinking)
            .DisplayContentsWhileDragging = If(mask.DisplayContentsWhileDragging, .DisplayContentsWhileDragging, oldp.DisplayContentsWhileDragging)
            .DisplayFontSmoothing = If(mask.DisplayFontSmoothing, .DisplayFontSmoothing, oldp.DisplayFontSmoothing)
            .CacheBitmaps = If(mask.CacheBitmaps, .CacheBitmaps, oldp.CacheBitmaps)
            .AutoReconnect = If(mask.AutoReconnect, .AutoReconnect, oldp.AutoReconnect)
            .AutoRedial = If(mask.AutoRedial, .AutoRedial, oldp.AutoRedial)
            .SuspendBackgroundNetworkTraffic = If(mask.SuspendBackgroundNetworkTraffic, .SuspendBackgroundNetworkTraffic, oldp.SuspendBackgroundNetworkTraffic)
            .AuthenticationLevel = If(mask.AuthenticationLevel, .AuthenticationLevel, oldp.AuthenticationLevel)
            .TSGatewayEnabled = If(mask.TSGatewayEnabled, .TSGatewayEnabled, oldp.TSGatewayEnabled)
            .TSGatewayAutoDetect = If(mask.TSGatewayAutoDetect, .TSGatewayAutoDetect, oldp.TSGatewayAutoDetect)
            .TSGatewayServer = If(mask.TSGatewayServer <> vbNullString, .TSGatewayServer, oldp.TSGatewayServer)
            .TSGatewayLogonAuthMethod = If(mask.TSGatewayLogonAuthMethod, .TSGatewayLogonAuthMethod, oldp.TSGatewayLogonAuthMethod)
            .TSGatewayUsername = If(mask.TSGatewayUsername <> vbNullString, .TSGatewayUsername, oldp.TSGatewayUsername)
            .TSGatewayDomain = If(mask.TSGatewayDomain <> vbNullString, .TSGatewayDomain, oldp.TSGatewayDomain)
            .TSGatewayBypassForLocal = If(mask.TSGatewayBypassForLocal, .TSGatewayBypassForLocal, oldp.TSGatewayBypassForLocal)
            .DisableCompression = If(mask.DisableCompression, .DisableCompression, oldp.DisableCompression)
            .NetworkLevelAuthentication = If(mask.NetworkLevelAuthentication, .NetworkLevelAuthentication, oldp.NetworkLevelAuthentication)
            ' The hue goes through CBool, so any nonzero hue in the mask selects the UI colour.
            .TabColorHue = If(CBool(mask.TabColorHue), .TabColorHue, oldp.TabColorHue)
            .ScaleDesktopMaintainAspectRatio = If(mask.ScaleDesktopMaintainAspectRatio, .ScaleDesktopMaintainAspectRatio, oldp.ScaleDesktopMaintainAspectRatio)
            .ScriptEnabledBeforeConnecting = If(mask.ScriptEnabledBeforeConnecting, .ScriptEnabledBeforeConnecting, oldp.ScriptEnabledBeforeConnecting)
            .ScriptBeforeConnecting = If(mask.ScriptBeforeConnecting <> vbNullString, .ScriptBeforeConnecting, oldp.ScriptBeforeConnecting)
            .ScriptConnectAnywayOnError = If(mask.ScriptConnectAnywayOnError, .ScriptConnectAnywayOnError, oldp.ScriptConnectAnywayOnError)
            .ScriptEnabledAfterConnected = If(mask.ScriptEnabledAfterConnected, .ScriptEnabledAfterConnected, oldp.ScriptEnabledAfterConnected)
            .ScriptAfterConnected = If(mask.ScriptAfterConnected <> vbNullString, .ScriptAfterConnected, oldp.ScriptAfterConnected)
            .ScriptEnabledAfterDisconnected = If(mask.ScriptEnabledAfterDisconnected, .ScriptEnabledAfterDisconnected, oldp.ScriptEnabledAfterDisconnected)
            .ScriptAfterDisconnected = If(mask.ScriptAfterDisconnected <> vbNullString, .ScriptAfterDisconnected, oldp.ScriptAfterDisconnected)
            ' Same string-flag test as ServerName: a non-empty mask.Notes takes the UI notes,
            ' otherwise oldp's notes are kept.
            .Notes = If(mask.Notes <> vbNullString, .Notes, oldp.Notes)
        End With
        ' Returns the new merged object. oldp is only read, and nothing in this method assigns to
        ' it.
        Return newp
    End Function
End Class
