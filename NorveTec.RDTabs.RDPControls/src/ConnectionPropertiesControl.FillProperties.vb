' Keeps eight host-supplied callback delegates in private fields and exposes Raise methods that
' invoke each one only when it has been set, so the control works with any subset of handlers. The
' host calls AddHandlers to install the callbacks and ClearHandlers to drop them all. UpdateMRU
' refills the computer combo box from a recent-server list. FillPropertiesFromControl copies the
' state of every tab's controls into an RDPConnectionProperties object, then reports the scaling
' choice through the ScaleDesktop callback.
Imports System.ComponentModel
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.ConnectionProperties.Enums
Imports NorveTec.RDTabs.ConnectionProperties.SelectRedirectDevices


Partial Public Class ConnectionPropertiesControl
    Inherits System.Windows.Forms.UserControl

#Region " Event Handler Methods "

    'DoConnect handler

    'RequestDevices handler

    'ScaleDesktop handler

    'RequestCurrentMRUList handler

    'TabColorHueChanged handler

    'NotesChanged handler

    Public Overloads Sub AddHandlers(ByVal doConnectHandler As DoConnect, ByVal requestDevicesHandler As RequestDevices, ByVal scaleDesktopHandler As ScaleDesktop, ByVal requestCurrentMRUListHandler As RequestCurrentMRUList, ByVal tabColorHueChangedHandler As TabColorHueChanged, ByVal notesChangedHandler As NotesChanged, ByVal requestScriptNamesHandler As RequestScriptName, ByVal requestSelectScriptHandler As RequestSelectScript)
        ' ClearHandlers runs first, but every field is then assigned, so a Nothing argument simply
        ' leaves that callback unset.
        ClearHandlers()

        _doConnectHandler = doConnectHandler
        _requestDevicesHandler = requestDevicesHandler
        _scaleDesktopHandler = scaleDesktopHandler
        _requestCurrentMRUListHandler = requestCurrentMRUListHandler
        _tabColorHueChangedHandler = tabColorHueChangedHandler
        _notesChangedHandler = notesChangedHandler
        _requestScriptNamesHandler = requestScriptNamesHandler
        _requestSelectScriptHandler = requestSelectScriptHandler
    End Sub

    ''' <summary>
    ''' Setting each field to Nothing makes the matching Raise method a silent no-op, since every
    ''' Raise method checks for Nothing first.
    ''' </summary>
    Public Overloads Sub ClearHandlers()
        _doConnectHandler = Nothing
        _requestDevicesHandler = Nothing
        _scaleDesktopHandler = Nothing
        _requestCurrentMRUListHandler = Nothing
        _tabColorHueChangedHandler = Nothing
        _notesChangedHandler = Nothing
        _requestScriptNamesHandler = Nothing
        _requestSelectScriptHandler = Nothing
    End Sub

    ''' <summary>
    ''' Each Raise method forwards its arguments unchanged to the stored delegate and returns at
    ''' once when no handler was supplied.
    ''' </summary>
    Public Sub RaiseDoConnect(ByVal sender As Object, ByVal e As System.EventArgs)
        If _doConnectHandler IsNot Nothing Then _doConnectHandler(sender, e)
    End Sub

    Public Sub RaiseRequestDevices(ByVal sender As Object, ByVal e As DeviceInfoCollection)
        If _requestDevicesHandler IsNot Nothing Then _requestDevicesHandler(sender, e)
    End Sub

    ''' <summary>
    ''' Because scale is passed ByRef, a handler can change it, and the caller then sees the new
    ''' value.
    ''' </summary>
    Public Sub RaiseScaleDesktop(ByVal sender As Object, ByRef scale As Boolean, ByVal aspect As Boolean)
        If _scaleDesktopHandler IsNot Nothing Then _scaleDesktopHandler(sender, scale, aspect)
    End Sub

    Public Sub RaiseRequestCurrentMRUList(ByVal sender As Object, ByVal mru As RDPControlEventArgs_RequestCurrentMRUList)
        If _requestCurrentMRUListHandler IsNot Nothing Then _requestCurrentMRUListHandler(sender, mru)
    End Sub

    Public Sub RaiseTabColorHueChanged(ByVal sender As Object, ByVal hue As Integer)
        If _tabColorHueChangedHandler IsNot Nothing Then _tabColorHueChangedHandler(sender, hue)
    End Sub

    Public Sub RaiseNotesChangedHandler(ByVal sender As Object, ByVal notes As String)
        If _notesChangedHandler IsNot Nothing Then _notesChangedHandler(sender, notes)
    End Sub

    ''' <summary>
    ''' scriptName is ByRef, so this works as a query: the handler writes the name for
    ''' scriptFileName back to the caller. If no handler is set, the caller's value is left as it
    ''' was.
    ''' </summary>
    Public Sub RaiseRequestScriptNamesHandler(ByVal sender As Object, ByVal scriptFileName As String, ByRef scriptName As String)
        If _requestScriptNamesHandler IsNot Nothing Then _requestScriptNamesHandler(sender, scriptFileName, scriptName)
    End Sub

    ''' <summary>
    ''' Both arguments are ByRef, so a handler can return a newly chosen file and its name in one
    ''' call.
    ''' </summary>
    Public Sub RaiseRequestSelectScriptHandler(ByVal sender As Object, ByRef scriptFileName As String, ByRef scriptName As String)
        If _requestSelectScriptHandler IsNot Nothing Then _requestSelectScriptHandler(sender, scriptFileName, scriptName)
    End Sub

#End Region

#Region " Called By Host "
    ''' <summary>
    ''' Allows the Control to behave differently when displayed as a Property Sheet in the Property Editor or as a dialog box.  Default is dialog.
    ''' </summary>
    ''' <remarks>A Dialog presents options for closing while the Property Sheet should not impact hosting Windows Form.</remarks>
    Protected Overridable Function AmIAPropertyEditor() As Boolean
        ' Derived classes change this return value to switch behavior. The base class always
        ' answers False, meaning dialog mode.
        Return False    'override to return True in Property Editor implementation of this UserControl
    End Function

    Public Sub UpdateMRU(ByVal MRUList As System.Collections.ArrayList)
        ' A Nothing list, or a set _disableMRUUpdating flag, leaves the current combo box items in
        ' place.
        If MRUList IsNot Nothing AndAlso _disableMRUUpdating = False Then
            'Refresh the combobox with the list
            ComboBoxComputer.Items.Clear()
            ' Each element is converted to String by the For Each, so the list is expected to hold
            ' server names as strings.
            For Each Server As String In MRUList
                ComboBoxComputer.Items.Add(Server)
            Next
        End If
    End Sub

#End Region

#Region " Save Methods "

    ''' <summary>
    ''' Reads controls only and writes every field of prop it sets, so calling it twice with the
    ''' same control state gives the same result.
    ''' </summary>
    Public Sub FillPropertiesFromControl(ByRef prop As RDPConnectionProperties)

        ' Decimal.ToInt32 drops any fractional part, so 3389.0 becomes 3389.
        prop.RDPPort = Decimal.ToInt32(NumericUpDownPort.Value)
        prop.ConnectToConsole = CheckBoxConnectConsole.Checked
        prop.FavoriteName = TextBoxDisplayName.Text
        ' The server name comes from the Computer property rather than straight from the combo box
        ' text.
        prop.ServerName = Computer
        prop.UserName = TextBoxUsername.Text
        ' The password goes through SetPassword instead of a property assignment, so prop decides
        ' how it is stored.
        prop.SetPassword(TextBoxPassword.Text)
        prop.DomainName = TextBoxDomain.Text
        prop.TabColorHue = _baseHue
        'Desktop Size
        If Decimal.ToInt32(NumericUpDownWidth.Value) >= RDPControl.MinScreenX Then
            prop.DesktopWidth = Decimal.ToInt32(NumericUpDownWidth.Value)
        Else
            prop.DesktopWidth = RDPControl.MinScreenX
        End If
        ' Height follows the same lower-bound rule, using RDPControl.MinScreenY.
        If Decimal.ToInt32(NumericUpDownHeight.Value) >= RDPControl.MinScreenY Then
            prop.DesktopHeight = Decimal.ToInt32(NumericUpDownHeight.Value)
        Else
            prop.DesktopHeight = RDPControl.MinScreenY
        End If
        ' If neither radio button is checked, the mode falls back to RDPAutomatic.
        If RadioButtonCustomSize.Checked = True Then
            prop.DesktopDisplayMode = DisplayMode.Custom
        ElseIf RadioButtonFitToAppWindow.Checked = True Then
            prop.DesktopDisplayMode = DisplayMode.FitAppWindow
        Else
            prop.DesktopDisplayMode = DisplayMode.RDPAutomatic
        End If

        'Bit Depth
        If RadioButton8Bit.Checked = True Then
            prop.BitDepth = RDPColorDepth.EightBit
        ElseIf RadioButton15Bit.Checked = True Then
            prop.BitDepth = RDPColorDepth.FifteenBit
        ElseIf RadioButton24Bit.Checked = True Then
            prop.BitDepth = RDPColorDepth.TwentyFourBit
        ElseIf RadioButton32Bit.Checked = True Then
            prop.BitDepth = RDPColorDepth.ThirtyTwoBit
        Else
            ' When none of the 8, 15, 24 or 32 bit buttons is checked, the color depth is 16 bit.
            prop.BitDepth = RDPColorDepth.SixteenBit
        End If
        prop.ScaleDesktopToFit = CheckBoxScaleToFit.Checked
        prop.ScaleDesktopMaintainAspectRatio = CheckBoxMaintainAspectRatio.Checked
        prop.HideStatusBar = CheckBoxHideStatusBar.Checked
        prop.SuspendBackgroundNetworkTraffic = CheckBoxSuspendNetworkTraffic.Checked
        prop.DisableCompression = CheckBoxDisableCompression.Checked
        prop.AutoRedial = CheckBoxRedial.Checked
        prop.AutoReconnect = CheckBoxAutoReconnect.Checked

        'Programs
        prop.StartProgramAfterLogon = CheckBoxProgramStart.Checked
        prop.StartProgramPath = TextBoxProgramPath.Text
        prop.StartProgramWorkingFolder = TextBoxProgramFolder.Text

        'Local Resources
        'Sound
        If RadioButtonSoundBring.Checked = True Then
            prop.AudioRedirectionMode = RDPAudioRedirection.RedirectToClient
        ElseIf RadioButtonSoundLeave.Checked = True Then
            prop.AudioRedirectionMode = RDPAudioRedirection.PlayAtRemote
        Else
            ' Any sound state other than bring or leave, including none checked, disables sound.
            prop.AudioRedirectionMode = RDPAudioRedirection.DisableSound
        End If
        'Windows Keys
        If RadioButtonWindowsKeySend.Checked = True Then
            prop.KeyboardHookMode = RDPKeyboardHookMode.AlwaysRemote
        Else
            ' Only the send radio button routes Windows keys to the remote side. Every other state
            ' keeps them local.
            prop.KeyboardHookMode = RDPKeyboardHookMode.OnlyLocal
        End If

        'Devices Resource
        prop.ResourceDrives = CheckBoxDiskDrives.Checked
        prop.ResourceDevices = CheckBoxDevices.Checked
        prop.ResourceClipboard = CheckBoxClipboard.Checked
        prop.ResourcePrinters = CheckBoxPrinters.Checked
        prop.ResourceSerialPorts = CheckBoxSerialPorts.Checked
        prop.ResourceSmartCards = CheckBoxSmartCards.Checked

        ' The drive and device selections held in the control's fields are stored whatever the
        ' state of the matching checkboxes above.
        prop.ResourceDrivesList = _selectedRedirectDrives
        prop.ResourceDevicesList = _selectedRedirectDevices

        'Experience

        prop.DisplayDesktopBackground = CheckBoxDesktopBackground.Checked
        prop.DisplayContentsWhileDragging = CheckBoxShowContents.Checked
        prop.DisplayMenuWindowAnimations = CheckBoxMenuWindowAnimations.Checked
        prop.DisplayThemes = CheckBoxThemes.Checked
        prop.DisplayCursorShadows = CheckBoxCursorShadows.Checked
        prop.DisplayCursorBlinking = CheckBoxCursorBlinking.Checked
        prop.CacheBitmaps = CheckBoxCacheBitmaps.Checked
        prop.DisplayDesktopComposition = CheckBoxDesktopComposition.Checked
        prop.DisplayFontSmoothing = CheckBoxFontSmoothing.Checked

        'Advanced
        If RadioButtonSecurityTLSAttempt.Checked Then
            ' Attempt is checked before Require, so Attempt wins if both radio buttons are somehow
            ' checked. With neither checked, the level is None.
            prop.AuthenticationLevel = RDPAuthLevel.Attempt
        ElseIf RadioButtonSecurityTLSRequired.Checked Then
            prop.AuthenticationLevel = RDPAuthLevel.Require
        Else
            prop.AuthenticationLevel = RDPAuthLevel.None
        End If

        prop.NetworkLevelAuthentication = CheckBoxEnableNetworkLevelAuthentication.Checked

        'Gateway Settings
        prop.TSGatewayEnabled = CheckBoxUseTSGateway.Checked
        prop.TSGatewayAutoDetect = CheckBoxAutoDetectTSGateway.Checked
        prop.TSGatewayServer = TextBoxTSGatewayServer.Text
        prop.TSGatewayBypassForLocal = CheckBoxBypassTSGateway.Checked
        prop.TSGatewayUsername = TextBoxGatewayUsername.Text
        ' The gateway password is passed through SetTSGatewayPassword, the same way as the main
        ' password.
        prop.SetTSGatewayPassword(TextBoxGatewayPassword.Text)
        prop.TSGatewayDomain = TextBoxGatewayDomain.Text
        ' An item must be selected here, because SelectedItem.ToString is called without a null
        ' check. The match ignores case, so "ntlm" and "NTLM" both map to NTLM.
        ' Any item other than the two named ones maps to SelectLater.
        If ComboBoxLogonMethod.SelectedItem.ToString.ToUpper = "NTLM" Then
            prop.TSGatewayLogonAuthMethod = TSGatewayLogonMethod.NTLM
        ElseIf ComboBoxLogonMethod.SelectedItem.ToString.ToUpper = "SMART CARD" Then
            prop.TSGatewayLogonAuthMethod = TSGatewayLogonMethod.SmartCard
        Else
            prop.TSGatewayLogonAuthMethod = TSGatewayLogonMethod.SelectLater
        End If


        'Scripts
        prop.ScriptEnabledBeforeConnecting = CheckBoxRunScriptBeforeConnecting.Checked
        ' Each script path comes from the text box's ScriptFileName rather than its displayed
        ' text. It is stored even when the matching enable checkbox is cleared.
        prop.ScriptBeforeConnecting = TextBoxBeforeConnecting.ScriptFileName

        prop.ScriptEnabledAfterConnected = CheckBoxRunScriptAfterConnected.Checked
        prop.ScriptAfterConnected = TextBoxAfterConnected.ScriptFileName

        prop.ScriptEnabledAfterDisconnected = CheckBoxRunScriptAfterDisconnected.Checked
        prop.ScriptAfterDisconnected = TextBoxAfterDisconnected.ScriptFileName

        prop.ScriptConnectAnywayOnError = CheckBoxIfScriptFailsContinue.Checked

        'Notes
        prop.Notes = TextBoxNotes.Text

        ' This must come after the two scale properties are set, because their values are passed
        ' on. ScaleDesktopToFit goes to a ByRef parameter, so a handler that changes scale writes
        ' the new value back into prop.ScaleDesktopToFit.
        RaiseScaleDesktop(Me, prop.ScaleDesktopToFit, prop.ScaleDesktopMaintainAspectRatio)
    End Sub

#End Region

End Class
