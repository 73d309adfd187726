' Pushes one connection's saved properties into the hosted remote desktop ActiveX client, either
' before connecting or on a reset. SetAXSettingsFromConnectToDialog first copies the properties
' control's values into _lastAXConnectionProperties. Every later step reads only that object and
' writes onto AxMsRdpClientTerminal: port, console mode, credentials, screen, colour, start
' program, audio, keyboard, resource redirection, gateway, performance and authentication
' settings. Newer control interfaces are used only when RDPVersion reaches the matching level.
' Validation failures throw, and the server name is assigned last, so a blank server or gateway
' name leaves the control's server empty and the reconnect menu reset.
Imports System.IO
Imports System.Security.Permissions
Imports System.Windows.Forms
Imports NorveTec.Controls
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.PowerShell
Imports NorveTec.RDTabs.Protocol
Imports NorveTec.RDTabs.AppSettings
Imports NorveTec.RDTabs.Display

Partial Public Class RDPControl
    Inherits System.Windows.Forms.UserControl

#Region "Methods"

    ''' <summary>
    ''' Sets the settings required for RDP connection
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetAXSettingsFromConnectToDialog(Optional reset As Boolean = False)
        ' Entry and exit log lines bracket the method; the exit line is not written when any of
        ' the exceptions below propagate.
        DebugLog.WriteToLogFile("SetAXSettingsFromConnectToDialog: Method entered.")
        ' Without the properties control there is nothing to read the settings from, so the Else
        ' branch throws instead of connecting with stale values.
        If PropertiesControl IsNot Nothing Then
            ' Bits are ORed in by the sections below and written once to PerformanceFlags near the
            ' end; it starts at zero so unset options add nothing. For example, at AX5 or above
            ' with font smoothing on and themes off, it ends as 128 Or 8 = 136.
            Dim advancedPerformanceFlags As Integer = 0

            'Fill Temp AX Props
            PropertiesControl.FillPropertiesFromControl(_lastAXConnectionProperties)

            'Need to update colors now
            RaiseEvent TabColorHueChanged(Me, New RDPControlEventArgs_TabColorHueChanged(_lastAXConnectionProperties.TabColorHue))

            'Port
            AxMsRdpClientTerminal.AdvancedSettings2.RDPPort = _lastAXConnectionProperties.RDPPort

            ' From the AX6 level the console flag goes to ConnectToAdministerServer in
            ' AdvancedSettings7; older levels fall back to ConnectToServerConsole, so only one of
            ' the two is written per call.
            If RDPVersion >= Enums.RDPVersionType.AX6 Then
                AxMsRdpClientTerminal.AdvancedSettings7.ConnectToAdministerServer = _lastAXConnectionProperties.ConnectToConsole
            Else
                AxMsRdpClientTerminal.AdvancedSettings2.ConnectToServerConsole = _lastAXConnectionProperties.ConnectToConsole
            End If

            'Credentials
            AxMsRdpClientTerminal.UserName = _lastAXConnectionProperties.UserName
            AxMsRdpClientTerminal.Domain = _lastAXConnectionProperties.DomainName

            'Pass
            _password = _lastAXConnectionProperties.GetDecryptedPassword
            ' _password keeps the decrypted value for the NLA checks further down. An empty
            ' password calls ResetPassword on the non-scriptable interface, which clears any
            ' password previously set on the control.
            If _password.Length > 0 Then
                AxMsRdpClientTerminal.AdvancedSettings.ClearTextPassword = _password
            Else
                CType(AxMsRdpClientTerminal.GetOcx, MSTSCLib.IMsTscNonScriptable).ResetPassword()
            End If

            'Screen Size
            SetAXScreenSizeSettings(_lastAXConnectionProperties.DesktopDisplayMode, _lastAXConnectionProperties.HideStatusBar, _lastAXConnectionProperties.DesktopWidth, _lastAXConnectionProperties.DesktopHeight)

            'FIT: Scale Display Issue
            DoScaleWork()

            DoAspectRatioWork()

            'Color Bit Depth
            If _lastAXConnectionProperties.BitDepth = Enums.RDPColorDepth.EightBit Then
                'Set color bit depth
                AxMsRdpClientTerminal.ColorDepth = 8
            ElseIf _lastAXConnectionProperties.BitDepth = Enums.RDPColorDepth.FifteenBit Then
                'Set color bit depth
                AxMsRdpClientTerminal.ColorDepth = 15
            ElseIf _lastAXConnectionProperties.BitDepth = Enums.RDPColorDepth.TwentyFourBit AndAlso _RDPVersion >= Enums.RDPVersionType.AX2 Then
                ' 24-bit needs at least AX2 and 32-bit at least AX5; a depth the control level
                ' cannot take falls through to the 16-bit default, as does any value not named
                ' here. For example, ThirtyTwoBit on an AX4 control yields 16.
                AxMsRdpClientTerminal.ColorDepth = 24
            ElseIf _lastAXConnectionProperties.BitDepth = Enums.RDPColorDepth.ThirtyTwoBit AndAlso _RDPVersion >= Enums.RDPVersionType.AX5 Then
                AxMsRdpClientTerminal.ColorDepth = 32
            Else 'Default to 16 bit
                AxMsRdpClientTerminal.ColorDepth = 16
            End If

            'Loading at startup
            If _lastAXConnectionProperties.StartProgramAfterLogon Then
                ' Path and working folder are sent only while the option is on; clearing both in
                ' the Else branch stops a program set by an earlier pass on this control from
                ' running at logon.
                AxMsRdpClientTerminal.SecuredSettings.StartProgram = _lastAXConnectionProperties.StartProgramPath
                AxMsRdpClientTerminal.SecuredSettings.WorkDir = _lastAXConnectionProperties.StartProgramWorkingFolder
            Else 'disable start program feature
                AxMsRdpClientTerminal.SecuredSettings.StartProgram = ""
                AxMsRdpClientTerminal.SecuredSettings.WorkDir = ""
            End If

            'Sound
            AxMsRdpClientTerminal.SecuredSettings2.AudioRedirectionMode = _lastAXConnectionProperties.AudioRedirectionMode

            'Keyboard
            AxMsRdpClientTerminal.SecuredSettings2.KeyboardHookMode = _lastAXConnectionProperties.KeyboardHookMode

            'Local devices and resources
            AxMsRdpClientTerminal.AdvancedSettings2.RedirectDrives = _lastAXConnectionProperties.ResourceDrives
            AxMsRdpClientTerminal.AdvancedSettings2.RedirectPrinters = _lastAXConnectionProperties.ResourcePrinters
            AxMsRdpClientTerminal.AdvancedSettings2.RedirectPorts = _lastAXConnectionProperties.ResourceSerialPorts
            AxMsRdpClientTerminal.AdvancedSettings2.RedirectSmartCards = _lastAXConnectionProperties.ResourceSmartCards

            ' Reset before the device section so _areDevicesRedirected is True only when this pass
            ' actually redirects a device or dynamic devices; below AX5 it stays False.
            _areDevicesRedirected = False

            'Devices and resources handled in Windows XP or later only
            If RDPVersion >= Enums.RDPVersionType.AX5 Then
                ' This block is entered only at AX5 or above, and all its settings go through
                ' AdvancedSettings6 or IMsRdpClientNonScriptable3. PublicMode is set True for
                ' every such connection regardless of the saved properties.
                AxMsRdpClientTerminal.AdvancedSettings6.PublicMode = True

                'NLA
                'XPLAINED: http://blogs.msdn.com/b/rds/archive/2010/02/02/configuring-authentication-with-the-rdp-ip-control.aspx
                '(http://msdn.microsoft.com/en-us/library/aa382212.aspx?ppud=4)
                If _lastAXConnectionProperties.NetworkLevelAuthentication Then
                    'if NLA enabled a username pass is required unless SSO
                    If _password.Length <= 0 Then
                        'error check
                        'Check to see if we have username or domain, if so throw an exception
                        If _lastAXConnectionProperties.UserName.Length > 0 OrElse _lastAXConnectionProperties.DomainName.Length > 0 Then
                            ' NLA credential rules: a blank password is allowed only when username
                            ' and domain are also blank (single sign-on). For example, username
                            ' set with an empty password throws here, while all three empty passes
                            ' both checks.
                            Throw New Exception("When NLA is enabled and a username or domain is specified, the password field cannot be left blank.  " &
                                                "If username, password, and domain are all blank, the current user's credentials will be passed to the remote session (Single Sign On).")
                        End If
                    End If

                    ' The reverse case: a password with no username throws, even when a domain is
                    ' given.
                    If _password.Length > 0 AndAlso _lastAXConnectionProperties.UserName.Length <= 0 Then
                        Throw New Exception("When NLA is enabled and a password is specified, the username field cannot be left blank.  " &
                                                "If username, password, and domain are all blank, the current user's credentials will be passed to the remote session (Single Sign On).")
                    End If

                    ' CredSSP support follows the NLA option directly. If either exception above
                    ' fires first, the settings already written earlier in this method stay on the
                    ' control.
                    CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).EnableCredSspSupport = True
                Else
                    CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).EnableCredSspSupport = False
                End If

                'Clipboard
                AxMsRdpClientTerminal.AdvancedSettings6.RedirectClipboard = _lastAXConnectionProperties.ResourceClipboard

                'Drives and dynamic drives
                If _lastAXConnectionProperties.ResourceDrives Then
                    ' Drive redirection is rebuilt from ResourceDrivesList. RescanDrives refreshes
                    ' the control's drive collection first so DriveCount and DriveByIndex below
                    ' reflect the drives present now.
                    CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DriveCollection.RescanDrives(True)

                    'XPLAINED: IMsRdpDriveCollection is an array of all the drives found
                    'ReadOnlyCollection and List<char> are when specific drive is selected for redirection on its initial connection
                    Dim dynamicDriveList As System.Collections.ObjectModel.ReadOnlyCollection(Of System.IO.DriveInfo) = Nothing
                    ' Holds, by index, the drive letter of each control drive when the fast path
                    ' below succeeds; it stays empty in the '*' case.
                    Dim SelectedDrivesCharList As New List(Of Char)
                    Dim driveCollection As MSTSCLib.IMsRdpDriveCollection = CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DriveCollection
                    ' Starts True and is cleared as soon as local drives cannot be paired
                    ' one-to-one with the control's drives; it only matters when the list has no
                    ' '*'.
                    Dim allDrivesFoundMatchLocalMachineDrives As Boolean = True

                    ' '*' means redirect every drive, so the local drive list is read only when a
                    ' specific selection exists.
                    If Not _lastAXConnectionProperties.ResourceDrivesList.Contains("*") Then
                        dynamicDriveList = My.Computer.FileSystem.Drives

                        'set up old logic only if the number of drives present on local machine matches the # of drives
                        If dynamicDriveList.Count = driveCollection.DriveCount Then
                            ' Fast path: local drives and control drives are assumed to be in the
                            ' same order, so drive i of each is compared. Any letter mismatch
                            ' abandons it for the per-drive letter check below.
                            For i As Integer = 0 To dynamicDriveList.Count - 1
                                Dim d As String = dynamicDriveList(i).Name.ToUpper()

                                'the drive names of the control and of the local file system are formatted differently, so compare by drive letter
                                Dim idx As Integer = d.LastIndexOf(":"c)

                                ' Local names look like "C:\", so the letter sits just before the
                                ' last colon; a name with no colon, or a colon in first position,
                                ' yields no letter. For example, "D:\" gives idx 1, letter D and
                                ' moniker "D:".
                                If idx >= 1 Then
                                    Dim c As Char = Char.ToUpper(d(idx - 1))
                                    Dim actualDriveMoniker As String = CStr(c) & ":"   'should map to something like C:

                                    ' A match only needs the moniker to appear somewhere in the
                                    ' control's upper-cased drive name.
                                    If driveCollection.DriveByIndex(CUInt(i)).Name.ToUpper().Contains(actualDriveMoniker) Then
                                        SelectedDrivesCharList.Add(c)
                                    Else
                                        'if any drive is out of sync, then default to checking for each drive
                                        allDrivesFoundMatchLocalMachineDrives = False
                                        Exit For
                                    End If
                                Else
                                    'if any drive is out of sync, then default to checking for each drive
                                    allDrivesFoundMatchLocalMachineDrives = False
                                    Exit For
                                End If
                            Next
                        Else
                            ' Different drive counts would make index pairing wrong, so the
                            ' per-drive check is used instead.
                            allDrivesFoundMatchLocalMachineDrives = False
                        End If
                    End If

                    ' Every drive in the control gets an explicit RedirectionState on each pass,
                    ' so drives enabled by an earlier pass are switched off when no longer
                    ' selected.
                    For DriveListIndex As Integer = 0 To CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DriveCollection.DriveCount - 1
                        If _lastAXConnectionProperties.ResourceDrivesList.Contains("*") Then   'detect all drives case
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DriveCollection.DriveByIndex(CUInt(DriveListIndex)).RedirectionState = True
                        Else
                            'if every drive matched the local machine drives use that list, otherwise check the drive letter of each drive
                            If allDrivesFoundMatchLocalMachineDrives Then
                                ' SelectedDrivesCharList at DriveListIndex lines up with the
                                ' control drive at the same index, because the fast path filled it
                                ' in that order. The list is searched as text, so a "C" in
                                ' ResourceDrivesList selects drive C.
                                If _lastAXConnectionProperties.ResourceDrivesList.Contains(CStr(SelectedDrivesCharList(DriveListIndex))) Then CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DriveCollection.DriveByIndex(CUInt(DriveListIndex)).RedirectionState = True Else CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DriveCollection.DriveByIndex(CUInt(DriveListIndex)).RedirectionState = False
                            Else
                                Dim dName As String = CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DriveCollection.DriveByIndex(CUInt(DriveListIndex)).Name
                                Dim dChar As Char = Chr(0)
                                Dim idx As Integer = 0

                                ' Slow path: the letter comes from the control's own drive name,
                                ' taking the character before its last colon, or the first
                                ' character when there is no usable colon. For example, "Local
                                ' Disk (E:)" gives E, while a one-character name is left
                                ' unredirected.
                                If dName.Length > 1 Then
                                    idx = dName.LastIndexOf(":"c)

                                    If idx >= 1 Then
                                        dChar = Char.ToUpper(dName(idx - 1))
                                    Else
                                        dChar = Char.ToUpper(dName(0))
                                    End If

                                    ' The saved list is upper-cased before the search, so a
                                    ' lowercase "e" in the list still matches letter E.
                                    If _lastAXConnectionProperties.ResourceDrivesList.ToUpper.Contains(CStr(dChar)) Then
                                        CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DriveCollection.DriveByIndex(CUInt(DriveListIndex)).RedirectionState = True
                                    Else
                                        CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DriveCollection.DriveByIndex(CUInt(DriveListIndex)).RedirectionState = False
                                    End If
                                Else
                                    CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DriveCollection.DriveByIndex(CUInt(DriveListIndex)).RedirectionState = False
                                End If
                            End If
                        End If
                    Next

                    ' Dynamic drives are redirected when the list holds '*' or the '%' marker; '%'
                    ' turns them on independently of which letters are chosen.
                    If _lastAXConnectionProperties.ResourceDrivesList.Contains("*") OrElse _lastAXConnectionProperties.ResourceDrivesList.Contains("%") Then
                        CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).RedirectDynamicDrives = True
                    Else
                        CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).RedirectDynamicDrives = False
                    End If
                Else
                    ' With drive redirection off, every drive and the dynamic-drive flag are
                    ' cleared, so nothing from a previous pass stays redirected.
                    For DriveListIndex As Integer = 0 To CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DriveCollection.DriveCount - 1
                        CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DriveCollection.DriveByIndex(CUInt(DriveListIndex)).RedirectionState = False
                    Next

                    CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).RedirectDynamicDrives = False
                End If

                'PNP Devices
                If _lastAXConnectionProperties.ResourceDevices Then
                    ' The device collection can be Nothing, in which case only the dynamic-device
                    ' flag below is set. Otherwise RescanDevices refreshes it before the loop.
                    If CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DeviceCollection IsNot Nothing Then
                        CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DeviceCollection.RescanDevices(True)

                        'Since this is usually USB And not preferred we disable this as default
                        'If dynamic is not enabled then specific list of devices is specified
                        For DeviceListIndex As Integer = 0 To CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DeviceCollection.DeviceCount - 1
                            ' Each device starts unredirected. An empty ResourceDevicesList
                            ' redirects all of them; otherwise only those whose instance ID equals
                            ' a list entry, ignoring case and surrounding spaces.
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DeviceCollection.DeviceByIndex(CUInt(DeviceListIndex)).RedirectionState = False

                            If _lastAXConnectionProperties.ResourceDevicesList.Count <= 0 Then
                                CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DeviceCollection.DeviceByIndex(CUInt(DeviceListIndex)).RedirectionState = True
                                _areDevicesRedirected = True
                            Else
                                For Each devID As String In _lastAXConnectionProperties.ResourceDevicesList
                                    If CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DeviceCollection.DeviceByIndex(CUInt(DeviceListIndex)).DeviceInstanceId.Trim.ToLower = devID.Trim.ToLower Then
                                        CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DeviceCollection.DeviceByIndex(CUInt(DeviceListIndex)).RedirectionState = True
                                        _areDevicesRedirected = True
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                    End If

                    ' Dynamic devices are switched off first, then on again only for an empty list
                    ' or a "----" entry, which acts as a dynamic-devices marker rather than a
                    ' device ID.
                    CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).RedirectDynamicDevices = False

                    If _lastAXConnectionProperties.ResourceDevicesList.Count <= 0 Then
                        CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).RedirectDynamicDevices = True
                        _areDevicesRedirected = True
                    Else
                        For Each devID As String In _lastAXConnectionProperties.ResourceDevicesList
                            If devID = "----" Then
                                CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).RedirectDynamicDevices = True
                                _areDevicesRedirected = True
                                Exit For
                            End If
                        Next
                    End If
                Else
                    'Disable all devices
                    If CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DeviceCollection IsNot Nothing Then
                        ' With device redirection off, every device and the dynamic flag are
                        ' cleared; _areDevicesRedirected stays False from the reset above.
                        For DeviceListIndex As Integer = 0 To CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DeviceCollection.DeviceCount - 1
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).DeviceCollection.DeviceByIndex(CUInt(DeviceListIndex)).RedirectionState = False
                        Next
                    End If

                    CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClientNonScriptable3).RedirectDynamicDevices = False
                End If

                'Font smoothing
                If _lastAXConnectionProperties.DisplayFontSmoothing Then
                    ' Font smoothing and desktop composition add bits 128 and 256 only when
                    ' enabled, and only at AX5 or above, whereas the visual features further down
                    ' add bits when disabled.
                    advancedPerformanceFlags = (advancedPerformanceFlags Or 128)
                End If

                'Desktop composition
                If _lastAXConnectionProperties.DisplayDesktopComposition Then
                    advancedPerformanceFlags = (advancedPerformanceFlags Or 256)
                End If
            End If

            'GATEWAY settings
            If RDPVersion >= Enums.RDPVersionType.AX6 Then
                ' Gateway settings are written only when the control is AX6 or later and reports
                ' gateway support; otherwise the control's existing transport settings are left as
                ' they are.
                If AxMsRdpClientTerminal.TransportSettings2.GatewayIsSupported > 0 Then
                    If _lastAXConnectionProperties.TSGatewayEnabled Then
                        'Connection settings
                        If _lastAXConnectionProperties.TSGatewayBypassForLocal Then
                            'Use the gateway, bypass it for local addresses
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayUsageMethod = 2UI
                        Else
                            'Always use the gateway
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayUsageMethod = 1UI
                        End If

                        'CredSharing
                        CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayCredSharing = 0UI

                        'Any credentials source
                        CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayCredsSource = 4UI

                        'Gateway credentials
                        If _lastAXConnectionProperties.TSGatewayUsername.Trim.Length > 0 Then
                            ' Gateway username, password and domain are set only when non-blank
                            ' after trimming, so blank fields leave whatever the control already
                            ' holds. The password is checked trimmed but written untrimmed.
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayUsername = _lastAXConnectionProperties.TSGatewayUsername.Trim()
                        End If

                        If _lastAXConnectionProperties.GetDecryptedTSGatewayPassword.Trim.Length > 0 Then
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayPassword = _lastAXConnectionProperties.GetDecryptedTSGatewayPassword()
                        End If

                        If _lastAXConnectionProperties.TSGatewayDomain.Trim.Length > 0 Then
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayDomain = _lastAXConnectionProperties.TSGatewayDomain.Trim()
                        End If

                        ' The logon method decides the final GatewayCredsSource, overriding the 4
                        ' set above: NTLM gives 0, and smart card gives 1 and blanks the gateway
                        ' username, password and domain just written. Any other method keeps 4.
                        If _lastAXConnectionProperties.TSGatewayLogonAuthMethod = NorveTec.RDTabs.ConnectionProperties.Enums.TSGatewayLogonMethod.NTLM Then
                            'Password
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayCredsSource = 0UI
                        ElseIf _lastAXConnectionProperties.TSGatewayLogonAuthMethod = NorveTec.RDTabs.ConnectionProperties.Enums.TSGatewayLogonMethod.SmartCard Then
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayUsername = ""
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayPassword = ""
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayDomain = ""
                            'Smart card
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayCredsSource = 1UI
                        Else
                            'Any
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayCredsSource = 4UI
                        End If

                        ' GatewayProfileUsageMethod is 0 with auto-detect on and 1 with it off.
                        If _lastAXConnectionProperties.TSGatewayAutoDetect Then
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayProfileUsageMethod = 0UI
                        Else
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayProfileUsageMethod = 1UI
                        End If
                    Else
                        'connect directly
                        If _lastAXConnectionProperties.TSGatewayBypassForLocal Then
                            ' With the gateway disabled, the bypass option still changes the usage
                            ' method written. No gateway host is set later in that case, since
                            ' that step also requires TSGatewayEnabled.
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayUsageMethod = 4UI
                        Else
                            'Default
                            CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayUsageMethod = 0UI
                        End If
                    End If
                End If
            End If


            'Visual features to disable
            If Not _lastAXConnectionProperties.DisplayDesktopBackground Then
                ' Each disabled visual feature adds its own bit: background 1, drag contents 2,
                ' animations 4, themes 8, cursor shadows 32, cursor blinking 64. For example,
                ' background and themes off gives 1 Or 8 = 9.
                advancedPerformanceFlags = (advancedPerformanceFlags Or 1)
            End If

            If Not _lastAXConnectionProperties.DisplayContentsWhileDragging Then
                advancedPerformanceFlags = (advancedPerformanceFlags Or 2)
            End If

            If Not _lastAXConnectionProperties.DisplayMenuWindowAnimations Then
                advancedPerformanceFlags = (advancedPerformanceFlags Or 4)
            End If

            If Not _lastAXConnectionProperties.DisplayThemes Then
                advancedPerformanceFlags = (advancedPerformanceFlags Or 8)
            End If

            If Not _lastAXConnectionProperties.DisplayCursorShadows Then
                advancedPerformanceFlags = (advancedPerformanceFlags Or 32)
            End If

            If Not _lastAXConnectionProperties.DisplayCursorBlinking Then
                advancedPerformanceFlags = (advancedPerformanceFlags Or 64)
            End If

            ' All performance bits from both sections are applied in a single write here, together
            ' with bitmap caching. Compression is set to the inverse of DisableCompression.
            AxMsRdpClientTerminal.AdvancedSettings2.BitmapPersistence = _lastAXConnectionProperties.CacheBitmaps
            AxMsRdpClientTerminal.AdvancedSettings2.PerformanceFlags = advancedPerformanceFlags
            AxMsRdpClientTerminal.AdvancedSettings2.Compress = Not _lastAXConnectionProperties.DisableCompression

            'Authentication
            If _RDPVersion >= Enums.RDPVersionType.AX4 Then
                'http://msdn.microsoft.com/en-us/library/aa382212.aspx
                AxMsRdpClientTerminal.AdvancedSettings4.AuthenticationLevel = _lastAXConnectionProperties.AuthenticationLevel
            End If

            ' With reset set, the settings are applied but the server name is not checked or
            ' assigned, and the menu returns to its reconnect state.
            If reset = True Then
                'reset flag
                Me.ReconnectToolStripMenuItem.Text = "&Reconnect"
                UpdateToolStripAndMenus(True)
            Else
                ' The blank-name throw lands in the local Catch, which clears the server on both
                ' the control and the saved properties, resets the menu and rethrows with a
                ' user-facing message. Any exception from assigning Server takes the same route.
                Try
                    'a blank server name is invalid
                    If _lastAXConnectionProperties.ServerName = "" Then Throw New Exception()
                    AxMsRdpClientTerminal.Server = _lastAXConnectionProperties.ServerName
                Catch ex As Exception
                    AxMsRdpClientTerminal.Server = ""
                    _lastAXConnectionProperties.ServerName = ""
                    'reset flag
                    Me.ReconnectToolStripMenuItem.Text = "&Reconnect"
                    UpdateToolStripAndMenus(True)
                    Throw New Exception("Remote server name or IP address is invalid.")
                End Try
                'For RDP 6+ and if TS Gateway is enabled set RDP gateway settings
                'check if server name is blank
                'validate gateway server name as well
                If RDPVersion >= Enums.RDPVersionType.AX6 AndAlso _lastAXConnectionProperties.TSGatewayEnabled Then
                    Try
                        ' A gateway server name is required only when auto-detect is off; with
                        ' auto-detect on, a blank host name is still written. A failure here
                        ' clears the remote server name, not the gateway fields.
                        If _lastAXConnectionProperties.TSGatewayAutoDetect = False AndAlso _lastAXConnectionProperties.TSGatewayServer = "" Then Throw New Exception()
                        'Gateway Hostname
                        CType(AxMsRdpClientTerminal.GetOCX, MSTSCLib.IMsRdpClient6).TransportSettings2.GatewayHostname = _lastAXConnectionProperties.TSGatewayServer
                    Catch ex As Exception
                        AxMsRdpClientTerminal.Server = ""
                        _lastAXConnectionProperties.ServerName = ""
                        'reset flag
                        Me.ReconnectToolStripMenuItem.Text = "&Reconnect"
                        UpdateToolStripAndMenus(True)
                        Throw New Exception("Remote Desktop Gateway server name is invalid.")
                    End Try
                End If
            End If
        Else
            ' Reached when PropertiesControl is Nothing; no control settings are touched in that
            ' case.
            Throw New Exception("Null reference exception: Properties control.")
        End If
        DebugLog.WriteToLogFile("SetAXSettingsFromConnectToDialog: Method exited.")
    End Sub

#End Region

End Class
