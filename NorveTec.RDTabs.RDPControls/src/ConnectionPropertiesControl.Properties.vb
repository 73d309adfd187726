' Provides the property layer of a connection settings user control, where most public properties
' read and write its checkboxes, radio buttons, text boxes and numeric boxes and a few only keep a
' field. The RDPVersion setter enables or disables controls by version and sets the screen size
' limits. ColorDepth, RDPSecurityLevel, RedirectClipboard and the screen size setters read those
' states, so set TSGatewayIsSupported, then RDPVersion, before loading a profile. Script buttons
' ask the host for a script and refresh the shown name. A timer tick raises the connect event
' once.
Imports System.Collections.Specialized
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.Controls

Partial Public Class ConnectionPropertiesControl
    Inherits UserControl

#Region "Delegates"

    ''' <summary>
    ''' Signature of the connect request; in this file it is raised through RaiseDoConnect when
    ''' TimerDoConnect ticks.
    ''' </summary>
    Public Delegate Sub DoConnect(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Carries the new notes text to the handler as a plain string.
    ''' </summary>
    Public Delegate Sub NotesChanged(sender As Object, notes As String)

    ''' <summary>
    ''' Hands the handler an args object of the given type, so the MRU list travels inside that
    ''' object and not in a return value.
    ''' </summary>
    Public Delegate Sub RequestCurrentMRUList(sender As Object, mru As RDPControlEventArgs_RequestCurrentMRUList)

    ''' <summary>
    ''' Gives the handler a device collection, which the handler can fill or read in place since no
    ''' other result is returned.
    ''' </summary>
    Public Delegate Sub RequestDevices(ByVal sender As Object,
                                       ByVal e As SelectRedirectDevices.DeviceInfoCollection)

    ''' <summary>
    ''' The file name goes in by value and the display name comes back through the ByRef scriptName,
    ''' so a handler answers by assigning to it.
    ''' </summary>
    Public Delegate Sub RequestScriptName(sender As Object, scriptFileName As String, ByRef scriptName As String)

    'this module will ask the main program to select a script 
    Public Delegate Sub RequestSelectScript(
        ByVal sender As Object,
        ByRef scriptFileName As String,
        ByRef scriptName As String)

    ''' <summary>
    ''' Scale is ByRef so a handler can change the scaling choice it is given, while aspect is
    ''' passed by value and cannot be changed.
    ''' </summary>
    Public Delegate Sub ScaleDesktop(ByVal sender As Object,
                                     ByRef scale As Boolean,
                                     ByVal aspect As Boolean)

    'the hue changed
    Public Delegate Sub TabColorHueChanged(sender As Object, hue As Integer)


#End Region 'Delegates

#Region "Event Handler Code"


    ''' <summary>
    ''' Both locals start as empty strings and are passed to the select-script request so the host
    ''' can fill in the file and display name it picked.
    ''' </summary>
    Private Sub ButtonAfterDisconnected_Click(sender As Object, e As EventArgs) _
        Handles ButtonAfterDisconnected.Click

        Dim scriptFileName As String = ""
        Dim scriptName As String = ""

        RaiseRequestSelectScriptHandler(Me, scriptFileName, scriptName)

        ' The text box is updated unless the request hands back Nothing for the file name, so an
        ' empty string left untouched still clears the box and refreshes its label.
        If scriptFileName Is Nothing = False Then
            TextBoxAfterDisconnected.ScriptFileName = scriptFileName
            ' Setting ScriptFileName alone does not change what the box shows; this call refreshes
            ' the shown script name from the new file name.
            SetScriptNameOnScriptTextbox(TextBoxAfterDisconnected)
        End If
    End Sub

    ''' <summary>
    ''' Clearing a script blanks its file name, refreshes the label and unchecks its run box, so a
    ''' cleared stage is not left enabled with no file.
    ''' </summary>
    Private Sub ButtonBeforeConnectingClear_Click(sender As Object, e As EventArgs) _
        Handles ButtonBeforeConnectingClear.Click
        TextBoxBeforeConnecting.ScriptFileName = ""
        SetScriptNameOnScriptTextbox(TextBoxBeforeConnecting)
        CheckBoxRunScriptBeforeConnecting.Checked = False

        ' Only the before-connecting stage has a continue-on-failure option, so only this clear
        ' button disables it, and only when context-based enabling is switched on.
        If _automaticallyEnablePropertiesInContext Then _
            CheckBoxIfScriptFailsContinue.Enabled = False
    End Sub

    Private Sub ButtonAfterConnectedClear_Click(sender As Object, e As EventArgs) _
        Handles ButtonAfterConnectedClear.Click
        TextBoxAfterConnected.ScriptFileName = ""
        SetScriptNameOnScriptTextbox(TextBoxAfterConnected)
        CheckBoxRunScriptAfterConnected.Checked = False
    End Sub

    Private Sub ButtonAfterDisconnectedClear_Click(sender As Object, e As EventArgs) _
        Handles ButtonAfterDisconnectedClear.Click
        TextBoxAfterDisconnected.ScriptFileName = ""
        SetScriptNameOnScriptTextbox(TextBoxAfterDisconnected)
        CheckBoxRunScriptAfterDisconnected.Checked = False
    End Sub

#End Region 'Event Handler Code

#Region "Public Properties"
    ''' <summary>
    ''' In this file the flag is read only by the before-connecting clear handler, which uses it to
    ''' decide whether to disable the continue-on-failure checkbox.
    ''' </summary>
    Public Property AutomaticallyEnablePropertiesInContext As Boolean
        Get
            Return CBool(_automaticallyEnablePropertiesInContext)
        End Get
        Set(ByVal value As Boolean)
            _automaticallyEnablePropertiesInContext = value
        End Set
    End Property

    ''' <summary>
    ''' Has no setter, so the value can only change through the _baseHue field.
    ''' </summary>
    Public ReadOnly Property BaseHue As Integer
        Get
            Return _baseHue
        End Get
    End Property

    ''' <summary>
    ''' True selects SuggestAppend, which completes the typed text inline as well as showing the
    ''' list; false selects Suggest, which shows the list only.
    ''' </summary>
    Public WriteOnly Property InlineAutoComplete As Boolean
        Set(ByVal autoComp As Boolean)
            If autoComp Then
                ComboBoxComputer.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            Else
                ComboBoxComputer.AutoCompleteMode = AutoCompleteMode.Suggest
            End If
        End Set
    End Property

    ''' <summary>
    ''' The stored value takes effect only inside the RDPVersion setter, so changing it afterwards
    ''' leaves the gateway group as it was until RDPVersion is assigned again.
    ''' </summary>
    Public Property TSGatewayIsSupported As Boolean
        Get
            Return _tsGatewayIsSupported
        End Get
        Set(ByVal value As Boolean)
            _tsGatewayIsSupported = value
        End Set
    End Property

    Public Property NameBoxesTied As Boolean
        Get
            Return _nameBoxesTied
        End Get
        Set(ByVal value As Boolean)
            _nameBoxesTied = value
        End Set
    End Property

    Public Property DisableMRUUpdating As Boolean
        Get
            Return _disableMRUUpdating
        End Get
        Set(value As Boolean)
            _disableMRUUpdating = value
        End Set
    End Property
    ''' <summary>
    ''' Sets which version of RDP to use. Controls options in the
    ''' dialog not available to given versions
    ''' </summary>
    Public Property RDPVersion As Enums.RDPVersionType
        Get
            Return _rdpVersion
        End Get
        Set(ByVal value As Enums.RDPVersionType)
            ' Every assignment reapplies all the enabled states and limits below from scratch,
            ' whether or not the version changed.
            _rdpVersion = value

            NumericUpDownWidth.Minimum = RDPControl.MinScreenX
            NumericUpDownHeight.Minimum = RDPControl.MinScreenY

            ' Resets the gateway logon method to the first entry each time, so TSGatewayMethod
            ' must be assigned after RDPVersion or its value is lost.
            ComboBoxLogonMethod.SelectedIndex = 0

            'Disable 24-bit for the unsupported versions
            If _rdpVersion >= Enums.RDPVersionType.AX2 Then
                RadioButton24Bit.Enabled = True
            Else
                RadioButton24Bit.Enabled = False
            End If

            'disable options for the unsupported versions
            If _rdpVersion >= Enums.RDPVersionType.AX4 Then
                GroupBoxSecurity.Enabled = True
                RadioButtonSecurityRDP.Enabled = True
                RadioButtonSecurityTLSAttempt.Enabled = True
                RadioButtonSecurityTLSRequired.Enabled = True
            Else
                GroupBoxSecurity.Enabled = False
                RadioButtonSecurityRDP.Enabled = False
                RadioButtonSecurityTLSAttempt.Enabled = False
                RadioButtonSecurityTLSRequired.Enabled = False
            End If

            ' The branches run from the newest version down, so AX8 or later gets the largest
            ' limits, AX5 to below AX8 the middle ones, and anything older the AX4 limits.
            If _rdpVersion >= Enums.RDPVersionType.AX8 Then
                ' Lowering Maximum below the current Value makes the NumericUpDown pull its Value
                ' down to the new Maximum, so an existing width can shrink here.
                NumericUpDownWidth.Maximum = RDPControl.MaxScreenX8
                NumericUpDownHeight.Maximum = RDPControl.MaxScreenY8
            ElseIf _rdpVersion >= Enums.RDPVersionType.AX5 Then
                NumericUpDownWidth.Maximum = RDPControl.MaxScreenX5
                NumericUpDownHeight.Maximum = RDPControl.MaxScreenY5
            Else
                NumericUpDownWidth.Maximum = RDPControl.MaxScreenX4
                NumericUpDownHeight.Maximum = RDPControl.MaxScreenY4
            End If

            'enable options for the supported versions
            If _rdpVersion >= Enums.RDPVersionType.AX5 Then
                RadioButton32Bit.Enabled = True
                CheckBoxClipboard.Enabled = True
                CheckBoxDevices.Enabled = True
                CheckBoxEnableNetworkLevelAuthentication.Enabled = True

                CheckBoxFontSmoothing.Enabled = True

                CheckBoxDesktopComposition.Enabled = True
            Else
                RadioButton32Bit.Enabled = False
                CheckBoxClipboard.Enabled = False
                CheckBoxDevices.Enabled = False
                CheckBoxEnableNetworkLevelAuthentication.Enabled = False

                'turn off font smoothing
                CheckBoxFontSmoothing.Enabled = False
                CheckBoxDesktopComposition.Enabled = False
            End If

            ' The gateway controls need both AX6 or later and the TSGatewayIsSupported flag, so
            ' either one being false disables the whole group.
            If _rdpVersion >= Enums.RDPVersionType.AX6 AndAlso _tsGatewayIsSupported Then
                GroupBoxTSGateway.Enabled = True
                CheckBoxUseTSGateway.Enabled = True
            Else
                GroupBoxTSGateway.Enabled = False
                CheckBoxUseTSGateway.Enabled = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stores the string as given; nothing in this file checks or splits it.
    ''' </summary>
    Public Property SelectedRedirectDrives As String
        Get
            Return _selectedRedirectDrives
        End Get
        Set(ByVal value As String)
            _selectedRedirectDrives = value
        End Set
    End Property

    Public Property SelectedRedirectDevices As StringCollection
        Get
            Return _selectedRedirectDevices
        End Get
        Set(ByVal value As StringCollection)
            ' Keeps a reference to the caller's collection, so later changes the caller makes to
            ' it are visible through the getter.
            _selectedRedirectDevices = value
        End Set
    End Property

#End Region 'Public Properties


#Region "profile properties"

    '--------------------profile name--------------------
    Public Property DisplayName() As String
        Get
            Return TextBoxDisplayName.Text
        End Get
        Set(ByVal value As String)
            TextBoxDisplayName.Text = value
        End Set
    End Property

    Public Property Computer() As String
        Get
            ' The combo box text may hold a host with a port, but only the host is returned; for
            ' example "server1:3390" gives "server1".
            Dim computerName As String = ComboBoxComputer.Text

            If computerName.Contains(":") = True Then
                'this line has a port on it
                'cut it off

                computerName = computerName.Split(New Char() {":"c})(0)

            End If

            Return computerName
        End Get
        Set(ByVal value As String)
            ComboBoxComputer.Text = value
        End Set
    End Property


    Public Property Username() As String
        Get
            Dim user As String = TextBoxUsername.Text

            ' A name typed as "CORP\jsmith" returns "jsmith"; the part after the last backslash is
            ' kept, so "a\b\c" gives "c" and a trailing backslash gives an empty name.
            If user.Contains("\") = True Then
                'this user has a domain on it
                'cut it off

                Dim elements() As String = user.Split(New Char() {"\"c})
                user = elements(elements.Length - 1)

            End If
            Return user


        End Get

        Set(ByVal value As String)
            ' The setter writes the text as given, so a value with a domain still shows it in the
            ' box even though the getter will strip it.
            TextBoxUsername.Text = value
        End Set
    End Property

    Public Property Password As String
        Get
            Return Me.TextBoxPassword.Text
        End Get
        Set(value As String)
            TextBoxPassword.Text = value
        End Set
    End Property

    Public Property Domain() As String
        Get
            Return TextBoxDomain.Text
        End Get
        Set(ByVal value As String)
            TextBoxDomain.Text = value
        End Set
    End Property

    Public Property Port() As Integer
        Get
            ' NumericUpDown.Value is a Decimal and is narrowed to Integer on return.
            Return NumericUpDownPort.Value
        End Get
        Set(ByVal value As Integer)
            ' Unlike the screen size setters, no clamping is done here; a value outside the box's
            ' Minimum and Maximum makes the NumericUpDown throw ArgumentOutOfRangeException.
            NumericUpDownPort.Value = value
        End Set
    End Property


    '--------------------console settings--------------------

    'this sets whether or not to connect to an admin session
    Public Property UseConsoleAdminSession() As Boolean
        Get
            Return CheckBoxConnectConsole.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxConnectConsole.Checked = value
        End Set
    End Property

    Public Property Redial As Boolean
        Get
            Return CheckBoxRedial.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxRedial.Checked = value
        End Set
    End Property

    Public Property ScreenDisplayMode As Enums.DisplayMode
        Get
            ' Custom and fit-to-window are tested first, so RDPAutomatic is returned both when
            ' fit-to-tab-pane is checked and when none of the three is.
            If RadioButtonCustomSize.Checked = True Then _
                Return Enums.DisplayMode.Custom
            If RadioButtonFitToAppWindow.Checked Then _
                Return Enums.DisplayMode.FitAppWindow
            Return Enums.DisplayMode.RDPAutomatic
        End Get
        Set(ByVal value As Enums.DisplayMode)
            ' Each case sets all three radio buttons explicitly; a value outside the three named
            ' modes leaves them unchanged.
            Select Case value
                Case RDTabs.ConnectionProperties.Enums.DisplayMode.Custom
                    RadioButtonCustomSize.Checked = True
                    RadioButtonFitToAppWindow.Checked = False
                    RadioButtonFitToTabPane.Checked = False
                Case RDTabs.ConnectionProperties.Enums.DisplayMode.FitAppWindow
                    RadioButtonCustomSize.Checked = False
                    RadioButtonFitToAppWindow.Checked = True
                    RadioButtonFitToTabPane.Checked = False
                Case RDTabs.ConnectionProperties.Enums.DisplayMode.RDPAutomatic
                    RadioButtonCustomSize.Checked = False
                    RadioButtonFitToAppWindow.Checked = False
                    RadioButtonFitToTabPane.Checked = True
            End Select
        End Set
    End Property

    '-----Desktop Width-----

    Public Property ScreenSizeWidth() As Integer
        Get
            Return NumericUpDownWidth.Value
        End Get
        Set(ByVal value As Integer)
            ' The value is clamped to the current Minimum and Maximum, which the RDPVersion setter
            ' sets, so assigning the width before the version can cut it to the older limits; a
            ' value below Minimum stores Minimum.
            If value <= NumericUpDownWidth.Maximum Then
                If value >= NumericUpDownWidth.Minimum Then
                    NumericUpDownWidth.Value = value
                Else
                    NumericUpDownWidth.Value = NumericUpDownWidth.Minimum
                End If
            Else
                NumericUpDownWidth.Value = NumericUpDownWidth.Maximum
            End If
        End Set
    End Property

    Public Property ScreenSizeheight() As Integer
        Get
            Return NumericUpDownHeight.Value
        End Get
        Set(ByVal value As Integer)
            ' Same clamping as the width, so a height above the version's maximum is stored as
            ' that maximum.
            If value <= NumericUpDownHeight.Maximum Then
                If value >= NumericUpDownHeight.Minimum Then
                    NumericUpDownHeight.Value = value
                Else
                    NumericUpDownHeight.Value = NumericUpDownHeight.Minimum
                End If
            Else
                NumericUpDownHeight.Value = NumericUpDownHeight.Maximum
            End If
        End Set
    End Property

    Public Property ColorDepth() As Enums.RDPColorDepth
        Get
            ' Checked from the deepest depth down; if none of 32, 24, 16 or 15 is checked the
            ' result is 8.
            If RadioButton32Bit.Checked = True Then _
                Return 32
            If RadioButton24Bit.Checked = True Then _
                Return 24
            If RadioButton16Bit.Checked = True Then _
                Return 16
            If RadioButton15Bit.Checked = True Then _
                Return 15
            Return 8
        End Get
        Set(ByVal value As Enums.RDPColorDepth)
            ' Depths the current version cannot show step down to the nearest enabled one, so with
            ' AX4, where 24-bit is enabled and 32-bit is not, a stored 32 selects 24, and below
            ' AX2 it selects 16.
            Select Case value
                Case 32
                    If RadioButton32Bit.Enabled = True Then
                        RadioButton32Bit.Checked = True
                    ElseIf RadioButton24Bit.Enabled = True Then
                        RadioButton24Bit.Checked = True
                    Else
                        RadioButton16Bit.Checked = True
                    End If
                Case 24
                    If RadioButton24Bit.Enabled = True Then
                        RadioButton24Bit.Checked = True
                    Else
                        RadioButton16Bit.Checked = True
                    End If
                Case 16
                    RadioButton16Bit.Checked = True
                Case 15
                    RadioButton15Bit.Checked = True
                ' Any value other than 32, 24, 16 or 15 selects 8-bit.
                Case Else
                    RadioButton8Bit.Checked = True
            End Select
        End Set
    End Property

    Public Property ScaleDesktopEnabled As Boolean
        Get
            Return CheckBoxScaleToFit.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxScaleToFit.Checked = value
        End Set
    End Property

    Public Property AspectRatioEnabled As Boolean
        Get
            Return CheckBoxMaintainAspectRatio.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxMaintainAspectRatio.Checked = value
        End Set
    End Property

    Public Property HideStatusBar As Boolean
        Get
            Return CheckBoxHideStatusBar.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxHideStatusBar.Checked = value
        End Set
    End Property

    '-----Sound-----

    Public Property RemoteSound() As Enums.RDPAudioRedirection
        Get
            ' Maps the three sound radio buttons to 0, 1 and 2, with 2 also returned when neither
            ' of the first two is checked.
            If RadioButtonSoundBring.Checked = True Then _
                Return 0
            If RadioButtonSoundLeave.Checked = True Then _
                Return 1
            Return 2
        End Get
        Set(ByVal value As Enums.RDPAudioRedirection)
            Select Case value
                Case 0
                    RadioButtonSoundBring.Checked = True
                Case 1
                    RadioButtonSoundLeave.Checked = True
                ' Any value other than 0 or 1 selects the do-not-play option.
                Case Else
                    RadioButtonSoundDoNotPlay.Checked = True
            End Select
        End Set
    End Property

    Public Property WindowsKeyCombinationsSend() As Boolean
        Get
            Return RadioButtonWindowsKeySend.Checked
        End Get
        Set(ByVal value As Boolean)
            ' False always selects the leave option, and the getter reports only the send button,
            ' so any other state reads as False.
            If value = True Then
                RadioButtonWindowsKeySend.Checked = True
            Else
                RadioButtonWindowsKeyLeave.Checked = True
            End If
        End Set
    End Property

    '-----Local Devices-----

    Public Property RedirectDiskDrives() As Boolean
        Get
            Return CheckBoxDiskDrives.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxDiskDrives.Checked = value
        End Set
    End Property

    Public Property RedirectDevices() As Boolean
        Get
            Return CheckBoxDevices.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxDevices.Checked = value
        End Set
    End Property

    Public Property RedirectClipboard() As Boolean
        Get
            Return CheckBoxClipboard.Checked
        End Get
        Set(ByVal value As Boolean)
            ' When the checkbox is disabled by an older version, the stored value is ignored and
            ' clipboard redirection is forced on.
            If CheckBoxClipboard.Enabled = True Then
                CheckBoxClipboard.Checked = value
            Else
                'always come in via the expected checked value of true
                CheckBoxClipboard.Checked = True
            End If
        End Set
    End Property

    Public Property RedirectPrinters() As Boolean
        Get
            Return CheckBoxPrinters.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxPrinters.Checked = value
        End Set
    End Property

    Public Property RedirectSerialPorts() As Boolean
        Get
            Return CheckBoxSerialPorts.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxSerialPorts.Checked = value
        End Set
    End Property

    Public Property RedirectSmartCards() As Boolean
        Get
            Return CheckBoxSmartCards.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxSmartCards.Checked = value
        End Set
    End Property

    '------ALTERNATE SHELL------
    Public Property AlternateShellEnabled As Boolean
        Get
            Return CheckBoxProgramStart.Checked
        End Get
        Set(value As Boolean)
            CheckBoxProgramStart.Checked = value
        End Set
    End Property

    Public Property AlternateShellPath() As String
        Get
            Return TextBoxProgramPath.Text
        End Get
        Set(ByVal value As String)
            TextBoxProgramPath.Text = value
        End Set
    End Property

    Public Property AlternateShellWorkingFolder() As String
        Get
            Return TextBoxProgramFolder.Text
        End Get
        Set(ByVal value As String)
            TextBoxProgramFolder.Text = value
        End Set
    End Property

    '------EXPERIENCE SETTINGS------
    Public Property AllowDesktopBackground As Boolean
        Get
            Return CheckBoxDesktopBackground.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxDesktopBackground.Checked = value
        End Set
    End Property

    Public Property AllowShadowsUnderCursors() As Boolean
        Get
            Return CheckBoxCursorShadows.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxCursorShadows.Checked = value
        End Set
    End Property

    Public Property AllowDesktopComposition() As Boolean
        Get
            Return CheckBoxDesktopComposition.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxDesktopComposition.Checked = value
        End Set
    End Property

    Public Property AllowFontSmoothing() As Boolean
        Get
            Return CheckBoxFontSmoothing.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxFontSmoothing.Checked = value
        End Set
    End Property

    Public Property AllowMenuWindowAnimation() As Boolean
        Get
            Return CheckBoxMenuWindowAnimations.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxMenuWindowAnimations.Checked = value
        End Set
    End Property

    Public Property AllowThemes() As Boolean
        Get
            Return CheckBoxThemes.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxThemes.Checked = value
        End Set
    End Property

    Public Property AllowBlinkingCursor() As Boolean
        Get
            Return CheckBoxCursorBlinking.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxCursorBlinking.Checked = value
        End Set
    End Property

    Public Property AllowBitmapCaching() As Boolean
        Get
            Return CheckBoxCacheBitmaps.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxCacheBitmaps.Checked = value
        End Set
    End Property

    Public Property AllowShowContentsWhileDragging() As Boolean
        Get
            Return CheckBoxShowContents.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxShowContents.Checked = value
        End Set
    End Property

    '-----Advanced------

    Public Property AutomaticallyReconnect() As Boolean
        Get
            Return CheckBoxAutoReconnect.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxAutoReconnect.Checked = value
        End Set
    End Property

    Public Property SuspendBackgroundNetworkTraffic() As Boolean
        Get
            Return CheckBoxSuspendNetworkTraffic.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxSuspendNetworkTraffic.Checked = value
        End Set
    End Property

    Public Property DisableCompression() As Boolean
        Get
            Return CheckBoxDisableCompression.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxDisableCompression.Checked = value
        End Set
    End Property

    Public Property RDPSecurityLevel As Enums.RDPAuthLevel
        Get
            ' TLS required maps to 1 and TLS attempt to 2; anything else, including plain RDP,
            ' reads as 0.
            If RadioButtonSecurityTLSRequired.Checked = True Then _
                Return 1
            If RadioButtonSecurityTLSAttempt.Checked Then _
                Return 2
            Return 0
        End Get
        Set(ByVal value As Enums.RDPAuthLevel)
            Select Case value
                ' If the RDPVersion setter disabled the TLS buttons, a stored 1 or 2 falls back to
                ' plain RDP security.
                Case 1
                    'TLS
                    If RadioButtonSecurityTLSRequired.Enabled Then _
                        RadioButtonSecurityTLSRequired.Checked = True _
                    Else RadioButtonSecurityRDP.Checked = True
                Case 2
                    If RadioButtonSecurityTLSAttempt.Enabled Then _
                        RadioButtonSecurityTLSAttempt.Checked = True _
                    Else RadioButtonSecurityRDP.Checked = True
                ' Any value other than 1 or 2 selects plain RDP security.
                Case Else
                    RadioButtonSecurityRDP.Checked = True
            End Select
        End Set
    End Property

#End Region 'profile properties


    '  -----------------TS GATEWAY TAB---------------
    Public Property TSUseGateway() As Boolean
        Get
            Return CheckBoxUseTSGateway.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxUseTSGateway.Checked = value
        End Set
    End Property

    Public Property TSGatewayAutomatic() As Boolean
        Get
            Return Me.CheckBoxAutoDetectTSGateway.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.CheckBoxAutoDetectTSGateway.Checked = value
        End Set
    End Property

    Public Property TSGatewayServer() As String
        Get
            Return TextBoxTSGatewayServer.Text
        End Get
        Set(ByVal Value As String)
            TextBoxTSGatewayServer.Text = Value
        End Set
    End Property

    Public Property TSGatewayUsername() As String
        Get
            Return TextBoxGatewayUsername.Text
        End Get
        Set(ByVal Value As String)
            TextBoxGatewayUsername.Text = Value
        End Set
    End Property

    Public Property TSGatewayPassword() As String
        Get
            Return TextBoxGatewayPassword.Text
        End Get
        Set(ByVal value As String)
            TextBoxGatewayPassword.Text = value
        End Set
    End Property

    Public Property TSGatewayDomain() As String
        Get
            Return TextBoxGatewayDomain.Text
        End Get
        Set(ByVal value As String)
            TextBoxGatewayDomain.Text = value
        End Set
    End Property

    Public Property TSGatewayMethod() As Enums.TSGatewayLogonMethod
        Get
            ' The getter matches the item's text without regard to case, while the setter picks by
            ' index, so list item 1 must read NTLM and item 2 Smart Card for the two to agree.
            Select Case Me.ComboBoxLogonMethod.Text.ToUpper()
                Case "NTLM"
                    Return 1
                Case "SMART CARD"
                    Return 2
                ' Any other text, including an empty or typed entry, reads as 0.
                Case Else
                    Return 0
            End Select
        End Get
        Set(value As Enums.TSGatewayLogonMethod)
            Select Case value
                Case 1
                    ComboBoxLogonMethod.SelectedIndex = 1
                Case 2
                    ComboBoxLogonMethod.SelectedIndex = 2
                ' Any value other than 1 or 2 selects the first list entry, the same index the
                ' RDPVersion setter resets to.
                Case Else
                    ComboBoxLogonMethod.SelectedIndex = 0
            End Select
        End Set
    End Property


    Public Property TSBypassLocal() As Boolean
        Get
            Return CheckBoxBypassTSGateway.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBoxBypassTSGateway.Checked = value
        End Set
    End Property

    Public Property EnableNetworkLevelAuthentication As Boolean
        Get
            Return CheckBoxEnableNetworkLevelAuthentication.Checked
        End Get
        Set(value As Boolean)
            CheckBoxEnableNetworkLevelAuthentication.Checked = value
        End Set
    End Property


    Public Property OverrideTSGatewayCheck As Boolean
        Get
            Return _overrideTSGatewayCheck
        End Get
        Set(value As Boolean)
            _overrideTSGatewayCheck = value
        End Set
    End Property

    '----------------SCRIPTING----------------

    Public Property ScriptBeforeConnecting() As String
        Get
            ' These three properties read and write only the file name; setting one does not
            ' refresh the shown script name, which the button handlers do through
            ' SetScriptNameOnScriptTextbox.
            Return TextBoxBeforeConnecting.ScriptFileName
        End Get
        Set(ByVal script As String)
            TextBoxBeforeConnecting.ScriptFileName = script
        End Set
    End Property

    Public Property ScriptAfterConnected() As String
        Get
            Return TextBoxAfterConnected.ScriptFileName
        End Get
        Set(ByVal script As String)
            TextBoxAfterConnected.ScriptFileName = script
        End Set
    End Property

    Public Property ScriptAfterDisconnected() As String
        Get
            Return TextBoxAfterDisconnected.ScriptFileName
        End Get
        Set(ByVal script As String)
            TextBoxAfterDisconnected.ScriptFileName = script
        End Set
    End Property

    '-----------------with booleans------
    Public Property ScriptEnabledBeforeConnecting() As Boolean
        Get
            Return CheckBoxRunScriptBeforeConnecting.Checked
        End Get
        Set(ByVal enabled As Boolean)
            CheckBoxRunScriptBeforeConnecting.Checked = enabled
        End Set
    End Property

    Public Property ScriptEnabledAfterConnected() As Boolean
        Get
            Return CheckBoxRunScriptAfterConnected.Checked
        End Get
        Set(ByVal enabled As Boolean)
            CheckBoxRunScriptAfterConnected.Checked = enabled
        End Set
    End Property

    Public Property ScriptEnabledAfterDisconnected() As Boolean
        Get
            Return CheckBoxRunScriptAfterDisconnected.Checked
        End Get
        Set(ByVal enabled As Boolean)
            CheckBoxRunScriptAfterDisconnected.Checked = enabled
        End Set
    End Property


    ''' <summary>
    ''' Maps to the one continue-on-failure checkbox, which the before-connecting clear button may
    ''' disable.
    ''' </summary>
    Public Property ScriptConnectAnywayOnError() As Boolean
        Get
            Return CheckBoxIfScriptFailsContinue.Checked
        End Get
        Set(ByVal ContinueOnerror As Boolean)
            CheckBoxIfScriptFailsContinue.Checked = ContinueOnerror
        End Set
    End Property

#Region "Private Methods"

    '------------------RDP Port-------------------
    ''' <summary>
    ''' Trys to convert a string to number. If no conversion can be made, returns the current RDP port setting.
    ''' </summary>
    ''' <param name="str">Input string</param>
    ''' <param name="curPort">Current port number</param>
    Private Function ConvertStringToRDPPort(str As String, curPort As Integer) As Integer

        ' Holds the parsed value; TryParse writes it only on success.
        Dim rtnVal As Integer

        ' The input must not be Nothing, since Trim is called on it first; surrounding spaces are
        ' removed, so " 3389 " parses as 3389.
        str = str.Trim()

        ' All three checks must pass: an empty string, "abc" or "3389.5" (numeric but not a whole
        ' Integer) return curPort unchanged.
        If str.Length > 0 AndAlso IsNumeric(str) AndAlso Integer.TryParse(str, rtnVal) Then
            Return rtnVal
        Else
            Return curPort
        End If
    End Function

    Private Sub ThreadRemoteComputerInfoLaunch()
        ' This reads the server and port stored in the fields, and
        ' _threadLaunchRemoteComputerInfoServer must not be Nothing. An empty name opens the
        ' dialog with no server preset. ShowDialog blocks until the dialog closes, and Dispose
        ' then stops the dialog's scan and ping threads.
        If _threadLaunchRemoteComputerInfoServer.Length > 0 Then
            ' The port is passed only together with a server name; the parameterless dialog in the
            ' else branch receives neither.
            Dim rci As New RemoteComputerInfo.RemoteComputerInfoDialog(_threadLaunchRemoteComputerInfoServer,
                                                                       _threadLaunchRemoteComputerInfoPort)
            rci.ShowDialog()
            rci.Dispose()
        Else
            Dim rci As New RemoteComputerInfo.RemoteComputerInfoDialog
            rci.ShowDialog()
            rci.Dispose()
        End If
    End Sub


#End Region 'Private Methods

#Region "Public Methods"

    ''' <summary>
    ''' Moves keyboard focus to the first useful control on whichever tab is showing, so the user
    ''' can start typing there.
    ''' </summary>
    Public Sub FocusToDefaultConnectToItem()
        'figure out which tab is in view
        If TabControlConnectTo.SelectedTab Is TabPageLogon Then
            ComboBoxComputer.Focus()
        ElseIf TabControlConnectTo.SelectedTab Is TabPageDisplay Then
            GroupBoxScreenSize.Focus()
        ElseIf TabControlConnectTo.SelectedTab Is TabPageResources Then
            GroupBoxRemoteSound.Focus()
        ElseIf TabControlConnectTo.SelectedTab Is TabPagePrograms Then
            CheckBoxProgramStart.Focus()
        ElseIf TabControlConnectTo.SelectedTab Is TabPageExperience Then
            GroupBoxAllow.Focus()
        ElseIf TabControlConnectTo.SelectedTab Is TabPageSecurity Then
            GroupBoxSecurity.Focus()
        Else
            ' Tabs without a mapped control get focus on the page itself; any exception, such as
            ' SelectedTab being Nothing with no tabs, is swallowed, leaving focus where it was.
            Try
                TabControlConnectTo.SelectedTab.Focus()
            Catch
            End Try
        End If
    End Sub

#End Region

    Private Sub TimerDoConnect_Tick(sender As Object, e As EventArgs) Handles TimerDoConnect.Tick

        ' The timer is stopped before raising, so each Start produces one DoConnect, even if a
        ' handler runs longer than the interval.
        TimerDoConnect.Stop()
        RaiseDoConnect(Me, EventArgs.Empty)
    End Sub
End Class
