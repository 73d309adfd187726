Option Explicit On

Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.RDPFile
Imports NorveTec.RDTabs.AppSettings
Imports NorveTec.RDTabs.ConnectionProperties.Enums
Imports NorveTec.RDTabs.Protocol
Imports MSTSCLib
Imports NorveTec.RDTabs.PowerShell
Imports NorveTec.RDTabs.Display

Partial Public Class ConnectionPropertiesControl
    Inherits UserControl
    ''' <summary>
    ''' Must be called before the user edits the entry, because the script checkbox handlers treat
    ''' any change made while _isFillingFormProperties is False as a user action and may open a
    ''' script picker. Clearing _overrideTSGatewayCheck first lets the gateway checkboxes set below
    ''' recompute which gateway controls are enabled.
    ''' </summary>
    Public Sub FillControlFromProperties(prop As RDPConnectionProperties)
        _isFillingFormProperties = True
        _overrideTSGatewayCheck = False

        ' Masks the stored password as soon as it is loaded, so it is never shown in clear text in
        ' the form.
        TextBoxPassword.PasswordChar = "*"c
        TextBoxPassword.UseSystemPasswordChar = True

        NumericUpDownPort.Value = prop.RDPPort
        CheckBoxConnectConsole.Checked = prop.ConnectToConsole
        ComboBoxComputer.Text = prop.ServerName
        TextBoxDisplayName.Text = prop.FavoriteName
        TextBoxUsername.Text = prop.UserName
        TextBoxDomain.Text = prop.DomainName
        TextBoxPassword.Text = prop.GetDecryptedPassword

        ' A hue of -1 or below shows the neutral dark button color instead of a computed tab
        ' color. In both cases the hue is announced to listeners so they can show the same color.
        _baseHue = prop.TabColorHue
        If _baseHue > -1 Then
            AvianButtonTabColor.BackColor = Themes.HSLToColor(_baseHue, Themes.HSL_TAB_SATURATION, Themes.HSL_TAB_LIGHTNESS_NORMAL)
            AvianButtonTabColor.BackColorGray = Themes.Control
        Else
            AvianButtonTabColor.BackColor = Themes.ControlDark3
            AvianButtonTabColor.BackColorGray = Themes.Control
        End If
        RaiseTabColorHueChanged(Me, _baseHue)

        ' Clamps the stored size in place on prop itself, not just in the controls. The minimum
        ' applies to every version, and the maximum depends on the RDP control version: AX8 and
        ' later use the *8 limits, AX5 to AX8 use the *5 limits, and anything older uses the *4
        ' limits.
        If prop.DesktopWidth < RDPControl.MinScreenX Then prop.DesktopWidth = RDPControl.MinScreenX
        If prop.DesktopHeight < RDPControl.MinScreenY Then prop.DesktopHeight = RDPControl.MinScreenY
        If Me.RDPVersion >= RDPVersionType.AX8 Then
            If prop.DesktopWidth > RDPControl.MaxScreenX8 Then prop.DesktopWidth = RDPControl.MaxScreenX8
            If prop.DesktopHeight > RDPControl.MaxScreenY8 Then prop.DesktopHeight = RDPControl.MaxScreenY8
        Else
            If Me.RDPVersion >= RDPVersionType.AX5 Then
                If prop.DesktopWidth > RDPControl.MaxScreenX5 Then prop.DesktopWidth = RDPControl.MaxScreenX5
                If prop.DesktopHeight > RDPControl.MaxScreenY5 Then prop.DesktopHeight = RDPControl.MaxScreenY5
            Else
                If prop.DesktopWidth > RDPControl.MaxScreenX4 Then prop.DesktopWidth = RDPControl.MaxScreenX4
                If prop.DesktopHeight > RDPControl.MaxScreenY4 Then prop.DesktopHeight = RDPControl.MaxScreenY4
            End If
        End If
        ' NumericUpDown.Value throws ArgumentOutOfRangeException when the value lies outside
        ' Minimum..Maximum. Any rejected value, whether too low or too high, falls back to the
        ' control's Maximum.
        Try
            NumericUpDownHeight.Value = prop.DesktopHeight
        Catch ex As ArgumentOutOfRangeException
            NumericUpDownHeight.Value = NumericUpDownHeight.Maximum
        End Try
        Try
            NumericUpDownWidth.Value = prop.DesktopWidth
        Catch ex As ArgumentOutOfRangeException
            NumericUpDownWidth.Value = NumericUpDownWidth.Maximum
        End Try
        ' Any display mode other than Custom or FitAppWindow selects fit-to-tab-pane.
        If prop.DesktopDisplayMode = DisplayMode.Custom Then
            RadioButtonCustomSize.Checked = True
            RadioButtonFitToAppWindow.Checked = False
            RadioButtonFitToTabPane.Checked = False
        ElseIf prop.DesktopDisplayMode = DisplayMode.FitAppWindow Then
            RadioButtonCustomSize.Checked = False
            RadioButtonFitToAppWindow.Checked = True
            RadioButtonFitToTabPane.Checked = False
        Else
            RadioButtonCustomSize.Checked = False
            RadioButtonFitToAppWindow.Checked = False
            RadioButtonFitToTabPane.Checked = True
        End If
        ' 24-bit is selected only when the control is AX2 or later, and 32-bit only when it is AX5
        ' or later. Any other depth, including an unsupported 24- or 32-bit value, falls through
        ' to 16-bit. For example, a 32-bit entry loaded on an AX4 control shows 16-bit.
        If prop.BitDepth = RDPColorDepth.EightBit Then
            RadioButton8Bit.Checked = True
            RadioButton15Bit.Checked = False
            RadioButton16Bit.Checked = False
            RadioButton24Bit.Checked = False
            RadioButton32Bit.Checked = False
        ElseIf prop.BitDepth = RDPColorDepth.FifteenBit Then
            RadioButton8Bit.Checked = False
            RadioButton15Bit.Checked = True
            RadioButton16Bit.Checked = False
            RadioButton24Bit.Checked = False
            RadioButton32Bit.Checked = False
        ElseIf prop.BitDepth = RDPColorDepth.TwentyFourBit And _rdpVersion >= RDPVersionType.AX2 Then
            RadioButton8Bit.Checked = False
            RadioButton15Bit.Checked = False
            RadioButton16Bit.Checked = False
            RadioButton24Bit.Checked = True
            RadioButton32Bit.Checked = False
        ElseIf prop.BitDepth = RDPColorDepth.ThirtyTwoBit And _rdpVersion >= RDPVersionType.AX5 Then
            RadioButton8Bit.Checked = False
            RadioButton15Bit.Checked = False
            RadioButton16Bit.Checked = False
            RadioButton24Bit.Checked = False
            RadioButton32Bit.Checked = True
        Else
            RadioButton8Bit.Checked = False
            RadioButton15Bit.Checked = False
            RadioButton16Bit.Checked = True
            RadioButton24Bit.Checked = False
            RadioButton32Bit.Checked = False
        End If
        CheckBoxScaleToFit.Checked = prop.ScaleDesktopToFit
        CheckBoxMaintainAspectRatio.Checked = prop.ScaleDesktopMaintainAspectRatio
        CheckBoxHideStatusBar.Checked = prop.HideStatusBar
        CheckBoxSuspendNetworkTraffic.Checked = prop.SuspendBackgroundNetworkTraffic
        CheckBoxDisableCompression.Checked = prop.DisableCompression
        CheckBoxRedial.Checked = prop.AutoRedial
        CheckBoxAutoReconnect.Checked = prop.AutoReconnect
        CheckBoxProgramStart.Checked = prop.StartProgramAfterLogon
        TextBoxProgramPath.Text = prop.StartProgramPath
        TextBoxProgramFolder.Text = prop.StartProgramWorkingFolder
        ' Anything other than PlayAtRemote or RedirectToClient is shown as "do not play".
        If prop.AudioRedirectionMode = RDPAudioRedirection.PlayAtRemote Then
            RadioButtonSoundDoNotPlay.Checked = False
            RadioButtonSoundBring.Checked = False
            RadioButtonSoundLeave.Checked = True
        ElseIf prop.AudioRedirectionMode = RDPAudioRedirection.RedirectToClient Then
            RadioButtonSoundDoNotPlay.Checked = False
            RadioButtonSoundBring.Checked = True
            RadioButtonSoundLeave.Checked = False
        Else
            RadioButtonSoundDoNotPlay.Checked = True
            RadioButtonSoundBring.Checked = False
            RadioButtonSoundLeave.Checked = False
        End If
        ' Only AlwaysRemote selects sending the Windows key to the remote side; every other hook
        ' mode is shown as keeping it local.
        If prop.KeyboardHookMode = RDPKeyboardHookMode.AlwaysRemote Then
            RadioButtonWindowsKeySend.Checked = True
            RadioButtonWindowsKeyLeave.Checked = False
        Else
            RadioButtonWindowsKeySend.Checked = False
            RadioButtonWindowsKeyLeave.Checked = True
        End If
        CheckBoxDiskDrives.Checked = prop.ResourceDrives
        CheckBoxDevices.Checked = prop.ResourceDevices
        CheckBoxPrinters.Checked = prop.ResourcePrinters
        CheckBoxSerialPorts.Checked = prop.ResourceSerialPorts
        CheckBoxSmartCards.Checked = prop.ResourceSmartCards
        ' The drive selection is read back by ButtonSelectDrives_Click, which opens with it and
        ' replaces it when the dialog returns OK.
        _selectedRedirectDrives = prop.ResourceDrivesList
        ' A copy, so picking devices and then cancelling leaves the entry's own list untouched.
        _selectedRedirectDevices = New System.Collections.Specialized.StringCollection()
        For Each device As String In prop.ResourceDevicesList
            _selectedRedirectDevices.Add(device)
        Next
        ' Controls older than AX5 always show clipboard redirection as on, whatever the entry
        ' stores.
        If Me.RDPVersion >= RDPVersionType.AX5 Then
            CheckBoxClipboard.Checked = prop.ResourceClipboard
        Else
            CheckBoxClipboard.Checked = True
        End If

        CheckBoxDesktopBackground.Checked = prop.DisplayDesktopBackground
        CheckBoxShowContents.Checked = prop.DisplayContentsWhileDragging
        CheckBoxMenuWindowAnimations.Checked = prop.DisplayMenuWindowAnimations
        CheckBoxThemes.Checked = prop.DisplayThemes
        CheckBoxCursorShadows.Checked = prop.DisplayCursorShadows
        CheckBoxCursorBlinking.Checked = prop.DisplayCursorBlinking
        CheckBoxCacheBitmaps.Checked = prop.CacheBitmaps
        CheckBoxFontSmoothing.Checked = prop.DisplayFontSmoothing
        CheckBoxDesktopComposition.Checked = prop.DisplayDesktopComposition

        ' Authentication level radio buttons are honoured only from AX4 on. Older controls always
        ' show plain RDP security. On AX4 and later, any level other than Require or None is shown
        ' as "attempt TLS".
        If _rdpVersion >= RDPVersionType.AX4 Then
            If prop.AuthenticationLevel = RDPAuthLevel.Require Then
                RadioButtonSecurityTLSRequired.Checked = True
                RadioButtonSecurityTLSAttempt.Checked = False
                RadioButtonSecurityRDP.Checked = False
            ElseIf prop.AuthenticationLevel = RDPAuthLevel.None Then
                RadioButtonSecurityTLSRequired.Checked = False
                RadioButtonSecurityTLSAttempt.Checked = False
                RadioButtonSecurityRDP.Checked = True
            Else
                RadioButtonSecurityTLSRequired.Checked = False
                RadioButtonSecurityTLSAttempt.Checked = True
                RadioButtonSecurityRDP.Checked = False
            End If
        Else
            RadioButtonSecurityTLSRequired.Checked = False
            RadioButtonSecurityTLSAttempt.Checked = False
            RadioButtonSecurityRDP.Checked = True
        End If
        ' These assignments can fire CheckBoxes_And_ComboBoxes_TSGateway_Changed, which works out
        ' which gateway controls are enabled. It does nothing while _overrideTSGatewayCheck is
        ' set.
        CheckBoxUseTSGateway.Checked = prop.TSGatewayEnabled
        CheckBoxAutoDetectTSGateway.Checked = prop.TSGatewayAutoDetect
        TextBoxTSGatewayServer.Text = prop.TSGatewayServer
        CheckBoxBypassTSGateway.Checked = prop.TSGatewayBypassForLocal

        TextBoxGatewayUsername.Text = prop.TSGatewayUsername
        TextBoxGatewayPassword.Text = prop.GetDecryptedTSGatewayPassword
        TextBoxGatewayDomain.Text = prop.TSGatewayDomain

        ' Starts at the first item, then switches to the item whose text matches the stored
        ' method, ignoring case. If no item text matches, or the method is neither NTLM nor
        ' SmartCard, the first item stays selected.
        ComboBoxLogonMethod.SelectedIndex = 0
        If prop.TSGatewayLogonAuthMethod = TSGatewayLogonMethod.NTLM Then
            For Each item As Object In ComboBoxLogonMethod.Items
                If item.ToString.ToUpper = "NTLM" Then ComboBoxLogonMethod.SelectedItem = item
            Next
        ElseIf prop.TSGatewayLogonAuthMethod = TSGatewayLogonMethod.SmartCard Then
            For Each item As Object In ComboBoxLogonMethod.Items
                If item.ToString.ToUpper = "SMART CARD" Then ComboBoxLogonMethod.SelectedItem = item
            Next
        End If

        CheckBoxEnableNetworkLevelAuthentication.Checked = prop.NetworkLevelAuthentication
        ' The file name is set before the checkbox so that IsError is already up to date if the
        ' checkbox handler reads it. During the fill the handler skips its validation anyway.
        TextBoxBeforeConnecting.ScriptFileName = prop.ScriptBeforeConnecting
        SetScriptNameOnScriptTextbox(TextBoxBeforeConnecting)
        CheckBoxRunScriptBeforeConnecting.Checked = prop.ScriptEnabledBeforeConnecting
        ' Set directly here, because the checkbox handler changes this control only when
        ' _automaticallyEnablePropertiesInContext is on.
        CheckBoxIfScriptFailsContinue.Enabled = CheckBoxRunScriptBeforeConnecting.Checked
        CheckBoxIfScriptFailsContinue.Checked = prop.ScriptConnectAnywayOnError

        TextBoxAfterConnected.ScriptFileName = prop.ScriptAfterConnected
        SetScriptNameOnScriptTextbox(TextBoxAfterConnected)
        CheckBoxRunScriptAfterConnected.Checked = prop.ScriptEnabledAfterConnected

        TextBoxAfterDisconnected.ScriptFileName = prop.ScriptAfterDisconnected
        SetScriptNameOnScriptTextbox(TextBoxAfterDisconnected)
        CheckBoxRunScriptAfterDisconnected.Checked = prop.ScriptEnabledAfterDisconnected

        TextBoxNotes.Text = prop.Notes
        ' From here on, checkbox changes count as user edits again.
        _isFillingFormProperties = False
    End Sub
    ''' <summary>
    ''' Shows the script's display name in place of its file name and sets IsError, which the
    ''' Run-script checkbox handlers check. With no file name the box shows "&lt;None Selected&gt;".
    ''' If no handler of the raised event fills in a name, the box shows "&lt;Script Not Found&gt;".
    ''' Both cases flag an error.
    ''' </summary>
    Private Sub SetScriptNameOnScriptTextbox(ByRef tbs As Controls.TextboxScript)
        If tbs.ScriptFileName Is Nothing OrElse tbs.ScriptFileName = "" Then
            tbs.Text = "<None Selected>"
            tbs.IsError = True
            Exit Sub
        End If
        Dim scriptName As String = ""
        RaiseRequestScriptNamesHandler(Me, tbs.ScriptFileName, scriptName)
        If scriptName = "" Then
            tbs.Text = "<Script Not Found>"
            tbs.IsError = True
            Exit Sub
        End If
        tbs.Text = scriptName
        tbs.IsError = False
        Exit Sub
    End Sub
    ''' <summary>
    ''' Notes are reported only when the box loses focus, not on every keystroke.
    ''' </summary>
    Private Sub TextBoxNotes_Leave(sender As Object, e As EventArgs) Handles TextBoxNotes.Leave
        RaiseNotesChangedHandler(sender, TextBoxNotes.Text)
    End Sub

    ''' <summary>
    ''' Shared by the connection and gateway user name boxes, and each one writes to its own domain
    ''' box. The text before the first backslash goes to the domain box, and the rest is rejoined
    ''' with that backslash kept. For "CORP\alice" the domain becomes "CORP" and the text is already
    ''' equal to the rejoined form, so nothing else changes. For "CORP\al\ice" the text becomes
    ''' "CORP\alice", which fires this handler again; that second pass finds nothing to change.
    ''' </summary>
    Private Sub TextBoxUsernameAndTextBoxGatewayUsername_TextChanged(sender As Object, e As EventArgs) Handles TextBoxUsername.TextChanged, TextBoxGatewayUsername.TextChanged
        Dim tbu As TextBox = TextBoxUsername ' username box
        Dim tbd As TextBox = TextBoxDomain ' domain box
        If sender Is TextBoxGatewayUsername Then
            tbu = TextBoxGatewayUsername
            tbd = TextBoxGatewayDomain
        End If
        If tbu.Text.Contains("\") Then
            Dim components() As String = tbu.Text.Split(New Char() {"\"c})
            If components.Length > 0 Then
                tbd.Text = components(0)
                If components.Length >= 1 Then
                    Dim s As String = components(0) & "\"
                    For x = 1 To components.Length - 1
                        s &= components(x)
                    Next
                    If s <> tbu.Text Then
                        ' The rebuilt text is one character shorter, so the caret is moved back
                        ' one place to stay at the same spot in the text.
                        Dim p As Integer = tbu.SelectionStart
                        tbu.Text = s
                        tbu.SelectionStart = p - 1
                        tbu.SelectionLength = 0
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finishes the split begun while typing: on leaving, only the part after the last backslash is
    ''' kept. "CORP\alice" becomes "alice", with "CORP" already copied into the domain box by the
    ''' TextChanged handler.
    ''' </summary>
    Private Sub TextBoxUsername_Leave(sender As Object, e As EventArgs) Handles TextBoxUsername.Leave, TextBoxGatewayUsername.Leave
        Dim tbu As TextBox = TextBoxUsername ' username box
        If sender Is TextBoxGatewayUsername Then
            tbu = TextBoxGatewayUsername
        End If

        Dim p As String = tbu.Text
        If p.Contains("\") Then
            Dim components() As String = p.Split(New Char() {"\"c})
            tbu.Text = components(components.Length - 1)
        End If
    End Sub

    ''' <summary>
    ''' A trailing ":port" updates the port box while the user types. For "host:3390" the last part
    ''' "3390" is passed to ConvertStringToRDPPort, together with the current port value.
    ''' </summary>
    Private Sub ComboBoxComputer_TextChanged(sender As Object, e As EventArgs) Handles ComboBoxComputer.TextChanged
        If ComboBoxComputer.Text.Contains(":") Then
            Dim components() As String = ComboBoxComputer.Text.Split(New Char() {":"c})
            If components.Length > 0 Then
                NumericUpDownPort.Value = ConvertStringToRDPPort(components(components.Length - 1), CInt(NumericUpDownPort.Value))
            End If
        End If
        ' When the display name box is disabled in a property editor, the names are untied and the
        ' display name is kept empty instead of mirrored.
        If Not TextBoxDisplayName.Enabled AndAlso AmIAPropertyEditor() Then
            _nameBoxesTied = False
            TextBoxDisplayName.Text = ""
            Return
        End If

        ' While tied, the display name mirrors the computer text, including any ":port" until
        ' ComboBox_Leave strips it.
        If _nameBoxesTied Then TextBoxDisplayName.Text = ComboBoxComputer.Text
    End Sub

    ''' <summary>
    ''' Runs before the key changes the text, so tying is based on the state before the keystroke.
    ''' The names stay tied only while the display name is empty or still equals the computer name.
    ''' </summary>
    Private Sub ComboBoxComputer_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboBoxComputer.KeyDown
        If Not TextBoxDisplayName.Enabled AndAlso AmIAPropertyEditor() Then
            _nameBoxesTied = False
            TextBoxDisplayName.Text = ""
            Return
        End If
        If (TextBoxDisplayName.Text = "" Or TextBoxDisplayName.Text = ComboBoxComputer.Text) Then
            _nameBoxesTied = True
        Else
            _nameBoxesTied = False
        End If
    End Sub

    ''' <summary>
    ''' The Static flag keeps its value for this instance between calls. It stops a second Enter,
    ''' raised while the MRU list is being fetched or loaded into the combo box, from starting
    ''' another refresh.
    ''' </summary>
    Private Sub ComboBoxComputer_Enter(sender As Object, e As EventArgs) Handles ComboBoxComputer.Enter
        Static isRecursing As Boolean = False
        If Not isRecursing Then
            isRecursing = True
            Dim e1 As New RDPControlEventArgs_RequestCurrentMRUList
            RaiseRequestCurrentMRUList(Me, e1)
            UpdateMRU(e1.MRUList)
            isRecursing = False
        End If
    End Sub

    ''' <summary>
    ''' Runs after TextChanged has already copied the port into the port box. Setting the shorter
    ''' text fires TextChanged again, so a tied display name also loses the ":3390" part of
    ''' "host:3390".
    ''' </summary>
    Private Sub ComboBoxComputer_Leave(sender As Object, e As EventArgs) Handles ComboBoxComputer.Leave
        ' we don't want to save a port portion into the ComboBox.Text
        Dim t As String = ComboBoxComputer.Text
        If t.Contains(":") Then
            ' we will strip out the port portion
            Dim components() As String = t.Split(New Char() {":"c})
            ComboBoxComputer.Text = components(0)
        End If
    End Sub

    ''' <summary>
    ''' All handlers below that enable or disable controls do so only when
    ''' _automaticallyEnablePropertiesInContext is set. Otherwise they leave the enabled state
    ''' alone.
    ''' </summary>
    Private Sub CheckBoxProgramStart_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxProgramStart.CheckedChanged
        If _automaticallyEnablePropertiesInContext Then
            Dim check As Boolean = CheckBoxProgramStart.Checked
            LabelShell1.Enabled = check
            LabelShell2.Enabled = check
            TextBoxProgramFolder.Enabled = check
            TextBoxProgramPath.Enabled = check
        End If
    End Sub
    Public Sub CheckBoxes_And_ComboBoxes_TSGateway_Changed(sender As Object, e As EventArgs) Handles CheckBoxUseTSGateway.CheckedChanged, CheckBoxAutoDetectTSGateway.CheckedChanged, ComboBoxLogonMethod.SelectedIndexChanged, CheckBoxBypassTSGateway.CheckedChanged
        ' Exits unless automatic enabling is on and the override flag is off. The gateway fields
        ' need the gateway to be in use and auto-detect to be off. The credential boxes also need
        ' the logon method not to be "Smart card", matched ignoring case.
        If Not (_automaticallyEnablePropertiesInContext AndAlso Not _overrideTSGatewayCheck) Then Exit Sub
        Dim smartCard As Boolean = False
        Dim useGateway As Boolean = CheckBoxUseTSGateway.Checked
        Dim manualGateway As Boolean = Not CheckBoxAutoDetectTSGateway.Checked
        If ComboBoxLogonMethod.SelectedItem IsNot Nothing Then
            If ComboBoxLogonMethod.SelectedItem.ToString.ToUpper = "SMART CARD" Then smartCard = True
        End If
        LabelTSG1.Enabled = useGateway And manualGateway
        LabelTSG2.Enabled = useGateway And manualGateway
        LabelTSG3.Enabled = useGateway And manualGateway
        LabelTSG4.Enabled = useGateway And manualGateway
        LabelTSG5.Enabled = useGateway And manualGateway
        ' The auto-detect checkbox depends only on the gateway being in use, so the user can still
        ' turn auto-detect off.
        CheckBoxAutoDetectTSGateway.Enabled = useGateway
        TextBoxTSGatewayServer.Enabled = useGateway And manualGateway
        ComboBoxLogonMethod.Enabled = useGateway And manualGateway
        TextBoxGatewayUsername.Enabled = useGateway And manualGateway And (Not smartCard)
        TextBoxGatewayPassword.Enabled = useGateway And manualGateway And (Not smartCard)
        TextBoxGatewayDomain.Enabled = useGateway And manualGateway And (Not smartCard)
        CheckBoxBypassTSGateway.Enabled = useGateway And manualGateway
    End Sub

    ''' <summary>
    ''' Device and drive selection buttons exist only from AX5 on. On older controls they stay
    ''' disabled even when redirection is checked.
    ''' </summary>
    Private Sub CheckBoxDevices_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxDevices.CheckedChanged
        If _automaticallyEnablePropertiesInContext Then
            If _rdpVersion >= RDPVersionType.AX5 Then
                ButtonSelectDevices.Enabled = CheckBoxDevices.Checked
            Else
                ButtonSelectDevices.Enabled = False
            End If
        End If
    End Sub

    Private Sub CheckBoxDiskDrives_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxDiskDrives.CheckedChanged
        If _automaticallyEnablePropertiesInContext Then
            If _rdpVersion >= RDPVersionType.AX5 Then
                ButtonSelectDrives.Enabled = CheckBoxDiskDrives.Checked
            Else
                ButtonSelectDrives.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter in any of these boxes starts TimerDoConnect rather than connecting inside the
    ''' key handler. The key is marked handled on both KeyDown and KeyUp so the control does not
    ''' process it as well.
    ''' </summary>
    Private Sub ComboBoxComputerAndTextBoxDisplayNameAndTextBoxUsernameAndTextBoxPasswordAndTextBoxDomain_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboBoxComputer.KeyDown, TextBoxDisplayName.KeyDown, TextBoxUsername.KeyDown, TextBoxPassword.KeyDown, TextBoxDomain.KeyDown
        If e.KeyCode = Keys.Enter Then
            TimerDoConnect.Start()
            e.Handled = True
        End If
    End Sub

    Private Sub ComboBoxComputerAndTextBoxDisplayNameAndTextBoxUsernameAndTextBoxPasswordAndTextBoxDomain_KeyUp(sender As Object, e As KeyEventArgs) Handles ComboBoxComputer.KeyUp, TextBoxDisplayName.KeyUp, TextBoxUsername.KeyUp, TextBoxPassword.KeyUp, TextBoxDomain.KeyUp
        If e.KeyCode = Keys.Enter Then e.Handled = True
    End Sub

    Private Sub RadioButtonCustomSize_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonCustomSize.CheckedChanged
        If _automaticallyEnablePropertiesInContext Then
            If RadioButtonCustomSize.Checked Then
                NumericUpDownWidth.Enabled = True
                NumericUpDownHeight.Enabled = True
            Else
                NumericUpDownWidth.Enabled = False
                NumericUpDownHeight.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The server and port are kept in fields that ThreadRemoteComputerInfoLaunch reads on its own
    ''' thread, so they must be set before Start. With no server typed, it passes an empty server
    ''' and 3389, the standard RDP port.
    ''' </summary>
    Private Sub ButtonInfo_Click(sender As Object, e As EventArgs) Handles ButtonInfo.Click
        If ComboBoxComputer.Text.Trim.Length > 0 Then
            _threadLaunchRemoteComputerInfoServer = ComboBoxComputer.Text.Trim
            _threadLaunchRemoteComputerInfoPort = CInt(NumericUpDownPort.Value)
            Dim t As New Threading.Thread(AddressOf ThreadRemoteComputerInfoLaunch)
            t.Start()
        Else
            _threadLaunchRemoteComputerInfoServer = ""
            _threadLaunchRemoteComputerInfoPort = 3389
            Dim t As New Threading.Thread(AddressOf ThreadRemoteComputerInfoLaunch)
            t.Start()
        End If
    End Sub

    Private Sub ButtonSyncNames_Click(sender As Object, e As EventArgs) Handles ButtonSyncNames.Click
        TextBoxDisplayName.Text = ComboBoxComputer.Text
    End Sub

    ''' <summary>
    ''' The device list comes from the event handlers that fill di. The selection is changed in
    ''' place, so the collection object created in FillControlFromProperties stays the same. If the
    ''' user confirms with nothing selected, device redirection is unchecked, and that unchecking
    ''' also disables this button.
    ''' </summary>
    Private Sub ButtonSelectDevices_Click(sender As Object, e As EventArgs) Handles ButtonSelectDevices.Click
        Dim di As New SelectRedirectDevices.DeviceInfoCollection
        RaiseRequestDevices(Me, di)
        If Not di.EnumerationNotSupported Then
            Dim srd As New SelectRedirectDevices(di.ToArray, _selectedRedirectDevices)
            If srd.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                If srd.AnySelected Then
                    _selectedRedirectDevices.Clear()
                    For Each item As String In srd.DeviceSelection
                        _selectedRedirectDevices.Add(item)
                    Next
                Else
                    _selectedRedirectDevices.Clear()
                    Me.CheckBoxDevices.Checked = False
                End If
            End If
        Else
            MessageBox.Show("Device enumeration is not supported on your system.", "RD Tabs", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Confirming an empty selection stores "*" and unchecks drive redirection. Cancelling leaves
    ''' the previous selection unchanged.
    ''' </summary>
    Private Sub ButtonSelectDrives_Click(sender As Object, e As EventArgs) Handles ButtonSelectDrives.Click
        Dim srd As New SelectRedirectDrives(_selectedRedirectDrives)
        If srd.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            If srd.DriveSelection.Length > 0 Then
                _selectedRedirectDrives = srd.DriveSelection
            Else
                _selectedRedirectDrives = "*"
                Me.CheckBoxDiskDrives.Checked = False
            End If
        End If
        srd.Dispose()
    End Sub

    ''' <summary>
    ''' Either checkbox raises the scale event with both current states, so listeners always get the
    ''' full setting. Maintain-aspect-ratio is only usable while scale-to-fit is on.
    ''' </summary>
    Private Sub CheckBoxScaleToFit_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxScaleToFit.CheckedChanged, CheckBoxMaintainAspectRatio.CheckedChanged
        RaiseScaleDesktop(Me, CheckBoxScaleToFit.Checked, CheckBoxMaintainAspectRatio.Checked)
        If _automaticallyEnablePropertiesInContext Then CheckBoxMaintainAspectRatio.Enabled = CheckBoxScaleToFit.Checked
    End Sub

    ''' <summary>
    ''' Drops spaces and forward slashes typed into the computer, domain and gateway server boxes.
    ''' </summary>
    Private Sub ComboBoxComputerAndTextBoxDomainAndTextBoxTSGatewayServer_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxTSGatewayServer.KeyPress, TextBoxDomain.KeyPress, ComboBoxComputer.KeyPress
        If Convert.ToChar(e.KeyChar).ToString = " " OrElse Convert.ToChar(e.KeyChar).ToString = "/" Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The password is revealed only on a double-click made while Ctrl and Shift are both held
    ''' down.
    ''' </summary>
    Private Sub LabelPW_DoubleClick(sender As Object, e As EventArgs) Handles LabelPW.DoubleClick
        If My.Computer.Keyboard.CtrlKeyDown AndAlso My.Computer.Keyboard.ShiftKeyDown Then
            Dim rp As New RevealPassword With {.Password = TextBoxPassword.Text}
            rp.ShowDialog()
        End If
    End Sub

#Region "Buttons User Controls"

    ''' <summary>
    ''' Opens the hue picker on the current hue. The hue is stored and announced, and the button
    ''' recoloured, only when the picker returns OK.
    ''' </summary>
    Private Sub AvianButtonTabColor_ButtonClick(sender As Object, e As EventArgs) Handles AvianButtonTabColor.ButtonClicked
        Dim ct As New TabColorHueSelector With {.BaseHue = _baseHue}
        If ct.ShowDialog = DialogResult.OK Then
            _baseHue = ct.BaseHue
            AvianButtonTabColor.BackColor = ct.LabelHueNormal.BackColor
            AvianButtonTabColor.BackColorGray = Themes.Control
            ' base hue is set
            RaiseTabColorHueChanged(Me, _baseHue)
        End If
    End Sub

#End Region
#Region "Scripting"
    ''' <summary>
    ''' When the user turns the script on while no valid script is chosen, the picker opens at once.
    ''' If the choice is still invalid, the box is unchecked again. That unchecking re-enters this
    ''' handler with Checked False, which skips the check. During FillControlFromProperties no
    ''' picker is opened.
    ''' </summary>
    Private Sub CheckBoxRunScriptBeforeConnecting_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxRunScriptBeforeConnecting.CheckedChanged
        If CheckBoxRunScriptBeforeConnecting.Checked Then
            If Not _isFillingFormProperties Then
                ' check that the script selected is a valid script name
                If TextBoxBeforeConnecting.IsError Then
                    ' no good. 
                    ButtonBeforeConnecting_Click(sender, e)
                    If TextBoxBeforeConnecting.IsError Then
                        ' still no good. 
                        CheckBoxRunScriptBeforeConnecting.Checked = False
                    End If
                End If
            End If
        End If
        If _automaticallyEnablePropertiesInContext Then CheckBoxIfScriptFailsContinue.Enabled = CheckBoxRunScriptBeforeConnecting.Checked
    End Sub

    ''' <summary>
    ''' A handler that sets scriptFileName to Nothing leaves the current script unchanged. If it is
    ''' left empty, the box shows "&lt;None Selected&gt;" and is flagged as an error.
    ''' </summary>
    Private Sub ButtonBeforeConnecting_Click(sender As Object, e As EventArgs) Handles ButtonBeforeConnecting.Click
        Dim scriptFileName As String = ""
        Dim scriptName As String = ""
        RaiseRequestSelectScriptHandler(Me, scriptFileName, scriptName)
        If Not scriptFileName Is Nothing Then
            TextBoxBeforeConnecting.ScriptFileName = scriptFileName
            SetScriptNameOnScriptTextbox(TextBoxBeforeConnecting)
        End If
    End Sub

    ''' <summary>
    ''' Same validation as the before-connecting script, but no dependent control is enabled or
    ''' disabled.
    ''' </summary>
    Private Sub CheckBoxRunScriptAfterConnected_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxRunScriptAfterConnected.CheckedChanged
        If CheckBoxRunScriptAfterConnected.Checked Then
            If Not _isFillingFormProperties Then
                ' check that the script selected is a valid script name
                If TextBoxAfterConnected.IsError Then
                    ' no good. 
                    ButtonAfterConnected_Click(sender, e)
                    If TextBoxAfterConnected.IsError Then
                        ' still no good. 
                        CheckBoxRunScriptAfterConnected.Checked = False
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same selection flow as ButtonBeforeConnecting_Click, applied to the after-connected script
    ''' box.
    ''' </summary>
    Private Sub ButtonAfterConnected_Click(sender As Object, e As EventArgs) Handles ButtonAfterConnected.Click
        Dim scriptFileName As String = ""
        Dim scriptName As String = ""
        RaiseRequestSelectScriptHandler(Me, scriptFileName, scriptName)
        If Not scriptFileName Is Nothing Then
            TextBoxAfterConnected.ScriptFileName = scriptFileName
            SetScriptNameOnScriptTextbox(TextBoxAfterConnected)
        End If
    End Sub

    ''' <summary>
    ''' Same validation flow as the after-connected script, for the after-disconnected script.
    ''' </summary>
    Private Sub CheckBoxRunScriptAfterDisconnected_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxRunScriptAfterDisconnected.CheckedChanged
        If CheckBoxRunScriptAfterDisconnected.Checked Then
            If Not _isFillingFormProperties Then
                ' check that the script selected is a valid script name
                If TextBoxAfterDisconnected.IsError Then
                    ' no good. 
                    ButtonAfterDisconnected_Click(sender, e)
                    If TextBoxAfterDisconnected.IsError Then
                        ' still no good. 
                        CheckBoxRunScriptAfterDisconnected.Checked = False
                    End If
                End If
            End If
        End If
    End Sub

#End Region

End Class
