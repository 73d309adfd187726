' Links the RDP tab control's user interface to its connection actions: the Connect To properties
' panel, the Cancel and Cancel Redial buttons, the context and main menus, and the status bar
' buttons all call into a small set of Call* and Cancel* methods. Connection settings are kept in
' _currentAXConnectionProperties, which stands in for the properties control whenever it is
' detached. Settings are copied back into it on detach and pushed out to the control on attach.
' Title text, history entries and reconnects read _lastAXConnectionProperties instead. The
' _isCancelling flag and the Enabled and Visible state of the overlay buttons decide which cancel
' path a key press or command takes. The disconnect-code helpers map the ActiveX control's numeric
' reasons to error and redial decisions and to user-facing text.
Imports NorveTec.Controls
Imports NorveTec.RDTabs.AppSettings
Imports NorveTec.RDTabs.Protocol
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.ConnectionProperties.Enums
Imports NorveTec.RDTabs.ConnectionProperties.TitleXlate
Imports NorveTec.RDTabs.ConnectionProperties.SelectRedirectDevices

Partial Public Class RDPControl
    Inherits UserControl
    Implements IGenericTerminalProtocol

#Region "Methods - Connection Properties Control"


    ''' <summary>
    ''' Gets all information in the connection 
    ''' properties control and returns it as an
    ''' RDPConnectionProperties object.
    ''' 
    ''' Queries the control if it is attached.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetPropertiesFromConnectToDialog() As RDPConnectionProperties
        DebugLog.WriteToLogFile("GetPropertiesFromConnectToDialog: Method entered.")

        Dim props As RDPConnectionProperties
        ' While a properties control is attached it holds the live, possibly edited values, so a
        ' fresh object is filled from it; the stored properties are not consulted in that case.
        If PropertiesControl IsNot Nothing Then
            props = New RDPConnectionProperties

            'Get from connection properties control.
            PropertiesControl.FillPropertiesFromControl(props)
        Else
            ' When detached, the result is built from the stored properties through the
            ' constructor overload that takes another RDPConnectionProperties, so callers get a
            ' separate object rather than the field itself.
            props = New RDPConnectionProperties(_currentAXConnectionProperties)
        End If

        DebugLog.WriteToLogFile("GetPropertiesFromConnectToDialog: Method exited.")
        Return props
    End Function

    ''' <summary>
    ''' Sets all properties in the connection
    ''' properties control from a set of properties.
    ''' </summary>
    ''' <param name="prop"></param>
    ''' <remarks></remarks>
    Protected Sub SetConnectToDialogFromProperties(ByVal prop As RDPConnectionProperties)
        DebugLog.WriteToLogFile("SetConnectToDialogFromProperties: Method entered.")

        'Set in connection properties control.
        If PropertiesControl IsNot Nothing Then
            ' An attached control is updated, but the stored properties below are replaced whether
            ' or not a control is attached. A later AttachConnectionPropertiesControl fills from
            ' that field, so it will show these values.
            PropertiesControl.FillControlFromProperties(prop)
        End If

        ' Kept as a new object built from prop, not prop itself, so later changes the caller makes
        ' to prop are not tied to this field through the same reference.
        _currentAXConnectionProperties = New RDPConnectionProperties(prop)

        ' The tab colour event is raised from here as well as from the properties control
        ' callback. An import or other programmatic change therefore recolours the tab even while
        ' no properties control is attached.
        RaiseEvent TabColorHueChanged(Me, New RDPControlEventArgs_TabColorHueChanged(prop.TabColorHue))

        DebugLog.WriteToLogFile("SetConnectToDialogFromProperties: Method exited.")
    End Sub


#End Region

#Region "Methods - Public - Miscellaneous"

    ''' <summary>
    ''' Classifies a disconnect reason. Only the listed codes count as non-errors, and any other
    ''' value, including 0 and unknown codes, returns True. Example: 264 (timeout) falls to Case
    ''' Else and returns True, while 2824 is listed and returns False.
    ''' </summary>
    Private Function IsDisconnectionCodeAnError(ByVal err As Integer) As Boolean
        Select Case err
            Case 1, 2, 3, 4 'Closed by client, by server or by number command
                Return False

            Case 263, 266, 522, 1033, 1289, 2824, 7943, 50331677, 50331678, 50331698 'Not treated as errors
                Return False

            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Decides independently of IsDisconnectionCodeAnError, so the two answers can differ. Example:
    ''' 4 is not an error and still allows redial; 2823 is an error but blocks redial; 7943 is
    ''' neither an error nor redialable. Every unlisted code, including unknown ones, allows redial.
    ''' </summary>
    Private Function IsDisconnectionCodeAllowingRedial(ByVal err As Integer) As Boolean
        Select Case err
            'Connect errors starting at 2000
            Case 1, 263, 1289, 2823, 3335 'User, RDP host or user canceled during TLS or credentials connection
                Return False

            Case 7943 'User canceled during Network Level Authentication request
                Return False

            Case 8967 'RDP host cannot contact domain controller to perform Network Level Authentication
                Return False

            Case 50331670 'Terminal server gateway server or client error before connecting to the gateway host
                Return False

            Case 50331677, 50331678, 50331698 'User canceled during TS gateway login
                Return False

            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Turns a disconnect reason into the message shown to the user. controlErrMsg is used only for
    ''' codes not listed here, and several codes share the same text (262, 518 and 774 all give "Out
    ''' of memory.").
    ''' </summary>
    Private Function DisconnectionErrorCodeToString(ByVal err As Integer, Optional ByVal controlErrMsg As String = "") As String
        Select Case err
            Case 0 'DW_DISCONNECT_REASON_NOT_SPECIFIED
                Return "No additional information is available."

            'Disconnects (not errors)
            Case 1 'DW_DISCONNECT_REASON_USER_BASED
                Return "Session was disconnected/cancelled by user."
            Case 2 'DW_DISCONNECT_REASON_SELF_DISCONNECTION
                Return "Session was disconnected remotely by user or computer."
            Case 3 'DW_DISCONNECT_REASON_DST_SERVER_SHUTDOWN
                Return "Session was disconnected by remote computer."
            Case 4 'DW_DISCONNECT_REASON_LOST_CONNECTION
                Return "Session was unexpectedly disconnected."


            'Connect errors starting at 2000
            Case 260 'ClientPropertyViolationOrConnectFailure
                Return "Unable to resolve remote host name to an IP address (DNS look-up failure)."
            Case 262 'ConnectMemoryErrorDisconnect
                Return "Out of memory."
            Case 263 'ConnectSecurityNoUpgradeDisconnect
                Return "Session was disconnected by user because TLS is required or user did not want to proceed after certificate warning."
            Case 264 'ConnectTimeoutDisconnect
                Return "Connection timed out."
            Case 266 'ConnectSmartCardSubsystemFailure
                Return "Unable to retrieve Smart Card credentials because the Smart Card service is not running."
            Case 516 'ConnectWinsockFailure
                Return "Unable to communicate with remote server (possible reasons: not a Microsoft remote desktop server, incorrect RDP port, firewall interference, temporary network problems, RDP version incompatibility, or TLS not supported by the remote server)."
            Case 519 'ConnectCredSspFailure
                Return "Unable to authenticate using Network Level Authentication."
            Case 518 'ConnectMemoryError
                Return "Out of memory."
            Case 520 'ConnectServerNotFound
                Return "Remote server is not available or does not exist."
            Case 522 'ConnectSmartCardNotFound
                Return "Unable to retrieve Smart Card credentials because no smart card reader was detected."


            'Networking errors starting at 3000
            Case 772 'NetworkWinSockSendFailure
                Return "WinSock ""send"" call failure."
            Case 774 'NetworkMemoryError
                Return "Out of memory."
            Case 776 'NetworkInvalidAddress
                Return "Invalid IP address specified."
            Case 1028 'NetworkWinsSockReceiveFailure
                Return "WinSock ""recv"" call failure."
            Case 1030 'NetworkSecurityDataFailure
                Return "Invalid security data."
            Case 1032 'NetworkInternalFailure
                Return "Internal error."
            Case 1033 'NetworkSecurityDisabledFailure
                Return "The remote computer requires that TLS authentication be enabled to connect."
            Case 1286 'NetworkSecurityVersionFailure
                Return "Invalid encryption method specified."
            Case 1288 'NetworkSocksResolutionFailure
                Return "Unable to resolve remote host name to an IP address (DNS look-up failed)."
            Case 1289 'NetworkDFNHostOnSecureGatewaySecurityDisabled
                Return "User cancelled connection to server which did not support TLS"


            'Licensing errors starting at 4000
            Case 1540 'ProtocolLicensingHostNameQueryFailed
                Return """GetHostByName"" call failed."
            Case 1542 'ProtocolLicensingSecurityDataFailure
                Return "Invalid server security data."
            Case 1544 'ProtocolLicensingTimerFailure
                Return "Internal timer error."
            Case 1796 'ProtocolLicensingTimeoutFailure
                Return "Time-out occurred."
            Case 1798 'ProtocolLicensingCertificateUnpackFailure
                Return "Failed to unpack server certificate."
            Case 1800 'ProtocolLicensingConnectionLimitDisconnect
                Return "You are already connected to the console of this computer. A new console session cannot be established."
            Case 1801 'ProtocolLicensingRedirectDisconnect
                Return "Unable to connect to remote computer because required certificate is invalid or user declined certificate warning message."


            'Connection progress errors starting at 5000
            Case 2052 'ProtocolCapabilitiesBadIPAddress
                Return "Specified IP address is bad or invalid."
            Case 2056 'ProtocolCapabilitiesConnectionMgrFailure
                Return "Internal security error."
            Case 2308 'ProtocolCapabilitiesMainFailure
                Return "Connection was lost due to network problems."
            Case 2310 'ProtocolCapabilitiesInputFailure
                Return "Internal security error."
            Case 2312 'ProtocolCapabilitiesLicensingTimeout
                Return "Licensing time-out."
            Case 2566 'ProtocolCapabilitiesSetLicensingSecurityFailure
                Return "Internal security error."


            'General connection errors starting at 6000
            Case 2822 'GeneralEncryptionFailure
                Return "Encryption error."
            Case 2823 'GeneralLicensingFailure = 2823
                Return "The user account being used to log on to the remote computer is currently disabled, locked out, or has an expired password."
            Case 2824 'ConnectionClosedByServer = 2824 a.k.a. GENERAL_CLOSED_BY_MCS
                Return "Session was disconnected by remote computer."
            Case 2825 'GeneralLicensingCardReaderFailure = 2825
                Return "The remote computer requires Network Level Authentication (NLA) in order to connect.  Enable NLA with the checkbox on the ""Logon"" tab."
            Case 3078 'GeneralDecryptionFailure
                Return "Decryption error."
            Case 3334 'GeneralClientInfoDisconnect
                Return "Unable to connect because the remote desktop library returned a resource exhaustion error.  Try restarting RD Tabs if this persists.  Disabling bitmap caching may help."
            Case 3335 'GeneralLockedAccountLicensingFailure
                Return "The account you are attempting to log on with has been locked out."
            Case 4360 'GeneralTimerFailure GENERAL_ASYNC_ENGINE_TIMER_FAILURE
                Return "Session was unexpectedly interrupted."
            Case 5383 'GeneralConnectClientIdMismatchDisconnect
                Return "The remote computer identity does not match the machine you attempted to connect to."


            'Network Level Authentication errors
            Case 6151 'GeneralCredSspFailureDisconnect
                Return "Network Level Authentication request failed."
            Case 7431 'GeneralCredSspStaleCredDisconnect
                Return "Cannot verify the identity of the remote computer because there is too large of a time or date difference between your computer and the remote computer.  Make sure your system clock is correct."
            Case 7943 'GeneralCredSspLogonFailedDisconnect
                Return "User cancelled Network Level Authentication credentials request."
            Case 8967 'GeneralCredSspNtLogonFailedDisconnect
                Return "The remote computer that you are trying to connect to requires Network Level Authentication (NLA), but a domain controller cannot be contacted to perform NLA."


            'Terminal server gateway connection errors
            Case 50331654 'RDGatewayClient_Tls
                Return "The selected Remote Desktop Gateway server has a ""subject name mismatch"" certificate error (you may need to use a different name for this server or use the server's FQDN)."

            Case 50331656 'RDGatewayClient_Error_BadParameters
                Return "Unable to connect to Remote Desktop Gateway server.  The Gateway server name may be invalid."

            Case 50331660 'RDGatewayClient_Error_CannotConnect
                Return "Unable to connect to Remote Desktop Gateway server (possible reasons: not a Microsoft Remote Desktop Gateway server, firewall interference, temporary network problems, DNS resolution failure, or incorrectly typed)."

            Case 50331661 'RDGatewayClient_Error_NoSpnMatch
                Return "Unable to connect to Remote Desktop Gateway server (possible reasons: not a Microsoft Remote Desktop Gateway server, firewall interference, temporary network problems, DNS resolution failure, or incorrectly typed)."

            Case 50331670 'RDGatewayClient_Error_DnsResolve
                Return "Connection to the Remote Desktop Gateway was successful, but the remote host name did not resolve.  Remote host may not exist or may not be accessible through specified Remote Desktop Gateway."

            Case 50331677 'RDGatewayClient_Error_LoginFailed
                Return "User cancelled the connection at the Remote Desktop Gateway authentication prompt."

            Case 50331678 'RDGatewayClient_Error_UserAborted
                Return "User cancelled the connection at the Remote Desktop Gateway certificate warning."

            Case 50331698 'General_Error_UserAborted
                Return "Session was ended because the remote computer timed out due to not receiving any input. "

            ' Example: err = 12345 with controlErrMsg "abc" gives "Unknown disconnection code:
            ' 12345 - abc - Please report this to the RD Tabs developer."; when controlErrMsg
            ' keeps its default, the " - abc" segment is left out.
            Case Else
                Return "Unknown disconnection code: " & err.ToString & _
                    If(controlErrMsg <> "", " - " & controlErrMsg, "") & _
                    " - Please report this to the RD Tabs developer."
        End Select
    End Function

    Public Sub FocusToTerminalOrConnectionProperties() _
            Implements IGenericTerminalProtocol.FocusToTerminalOrConnectionProperties

        ' Interface entry point for giving this tab focus; the choice between the terminal and the
        ' properties panel is made in OnControlFocusedOrActivated.
        OnControlFocusedOrActivated()
    End Sub

#End Region


#Region "Methods - Protected - Multilabel and Buttons - Cancel Connection"

    Private Sub MultilabelConnecting_ChildKeyPress(sender As Object, e As KeyEventArgs) Handles MultilabelConnecting.ChildKeyPress
        ' Escape cancels at most one thing. A pending redial is checked first, then an ongoing
        ' connect. A button counts only when it is both Enabled and Visible, which is the same
        ' rule CallDisconnect uses.
        If e.KeyData = Keys.Escape Then
            If MultilabelConnecting.Items("CancelRedialButton").Enabled AndAlso MultilabelConnecting.Items("CancelRedialButton").Visible Then
                CancelRedial()
            ElseIf MultilabelConnecting.Items("CancelButton").Enabled AndAlso MultilabelConnecting.Items("CancelButton").Visible Then
                CancelConnection()
            End If
        End If
    End Sub

    Private Sub MultilabelConnecting_ItemMouseUp(sender As Object, e As MultiLabelMouseArgs) Handles MultilabelConnecting.ItemMouseUp
        ' Only left-button releases on the two named overlay items act; other buttons and other
        ' items are ignored.
        If e.Item.Name = "CancelButton" AndAlso e.Button = MouseButtons.Left Then
            CancelConnection()
        ElseIf e.Item.Name = "CancelRedialButton" AndAlso e.Button = MouseButtons.Left Then
            CancelRedial()
        End If
    End Sub

    ''' <summary>
    ''' allow is built up from three independent sources: force, a running pre-connect engine
    ''' thread, or the Connecting state with no cancel already in progress. Any one of them is
    ''' enough to run the cancel sequence.
    ''' </summary>
    Private Sub CancelConnection(Optional ByVal force As Boolean = False)
        DebugLog.WriteToLogFile("CancelConnection: Method entered.")

        Dim allow As Boolean = False

        If force Then
            allow = True
        End If

        'We in the pre-connecting phase ("ConnectingBefore").
        If _engineThreadBeforeConnecting IsNot Nothing AndAlso _engineThreadBeforeConnecting.IsRunning Then
            _engineThreadBeforeConnecting.Cancel()
            allow = True
        End If

        'If we're in the middle of connecting.
        If CurrentConnectionState = RDPConnectionState.Connecting AndAlso
           _isCancelling = False Then
            allow = True
        End If

        If allow Then
            ' If the connection state is still Disconnected, the cancel arrived before the
            ' connection itself began, so the pre-connecting flag is cleared here.
            If _connectionState = RDPConnectionState.Disconnected Then
                _isPreConnecting = False
            End If

            ' Set before DoDisconnect runs. From here on, the Connecting check above and the guard
            ' in CancelRedial both refuse further cancel requests.
            _isCancelling = True

            'Set UI for the cancelling state.
            ConnectingAnimationCancel()


            'Disconnect.
            DoDisconnect()
            ' Reads _lastAXConnectionProperties.ServerName, so this path expects a connection
            ' attempt to have populated the last-used properties.
            _history.Add(New ConnectionHistoryItem(_lastAXConnectionProperties.ServerName, "Cancelling", "Cancelling connection."))
        End If

        DebugLog.WriteToLogFile("CancelConnection: Method exited.")
    End Sub


    Private Sub CancelRedial()
        DebugLog.WriteToLogFile("CancelRedial: Method entered.")

        'If we're in the middle of connecting.
        If CurrentConnectionState = RDPConnectionState.Connecting AndAlso
           TimerRedial.Enabled AndAlso
           _isCancelling = False Then
            _isCancelling = True
            ' The timer is stopped first so no further redial attempt can fire while the overlay
            ' is being torn down.
            TimerRedial.Stop()

            ConnectingAnimationStop()

            ' Hides the whole connecting overlay and each of its reconnect items, and disables the
            ' redial button so Escape and CallDisconnect no longer route to CancelRedial.
            MultilabelConnecting.Visible = False
            MultilabelConnecting.Enabled = False
            MultilabelConnecting.SendToBack()
            MultilabelConnecting.Items("ReconnectingCover").Visible = False
            MultilabelConnecting.Items("LastResult").Visible = False
            MultilabelConnecting.Items("ReconnectingText").Visible = False
            MultilabelConnecting.Items("CancelRedialButton").Visible = False
            MultilabelConnecting.Items("CancelRedialButton").Enabled = False


            ' Records the user cancel as the disconnect reason shown afterwards, replacing the
            ' reason from the failed attempt.
            SetDisconnectReason("Redial/reconnection cancelled by user", "", False)

            ' The error icon is hidden and its blink timer stopped, so the Connect To screen shows
            ' no error indicator after a user-initiated cancel.
            MultilabelConnectTo.Items("ErrorIcon").Visible = False
            TimerErrorBlink.Stop()

            ' Finishes through the shared end-of-disconnection path rather than DoDisconnect,
            ' because during a redial wait there is no live session to disconnect.
            DoFinalDisconnectionProcedures()
        End If

        DebugLog.WriteToLogFile("CancelRedial: Method exited.")
    End Sub

#End Region

#Region "Keyboard and Mouse - Buttons - Connect To Dialog"
    Private Sub ButtonConnectToConnect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonConnectToConnect.Click
        OnConnectButtonClicked()
    End Sub

    Private Sub ButtonImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonImport.Click
        ' The import dialog is seeded with the current settings. Only an OK result applies its
        ' properties, through SetConnectToDialogFromProperties, so cancelling the dialog changes
        ' nothing.
        Dim rdpImport As New RDPFile.Import(GetPropertiesFromConnectToDialog())
        If rdpImport.ShowDialog = DialogResult.OK Then
            SetConnectToDialogFromProperties(rdpImport.ConnectionProperties)
        End If
    End Sub

#End Region

#Region "Keyboard and Mouse - Menus - Context (right-click)"

    Private Sub ScaleDesktoptoFitPaneToolStripMenuItem_CheckChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ScaleDesktopToFitPaneToolStripMenuItem.CheckedChanged
        ' The live desktop is rescaled only when a session exists; otherwise the menu state is
        ' simply remembered for the next connection.
        If IsConnected Then
            DoScaleWork()
        End If

        ' Mirrors the menu check into the properties panel so both places show the same scaling
        ' choice.
        If PropertiesControl IsNot Nothing Then
            PropertiesControl.ScaleDesktopEnabled = ScaleDesktopToFitPaneToolStripMenuItem.Checked
        End If

        'Toggle the aspect ratio menu item.
        MaintainAspectRatioToolStripMenuItem.Enabled = ScaleDesktopToFitPaneToolStripMenuItem.Checked
        DoAspectRatioWork()
    End Sub

    Private Sub MaintainAspectRatioToolStripMenuItem_CheckChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MaintainAspectRatioToolStripMenuItem.CheckedChanged
        If PropertiesControl IsNot Nothing Then
            ' Keeps the panel's aspect checkbox in step with the menu before the aspect ratio is
            ' reapplied.
            PropertiesControl.AspectRatioEnabled = MaintainAspectRatioToolStripMenuItem.Checked
        End If

        DoAspectRatioWork()
    End Sub

#End Region

#Region "Methods - Public - Attaching/Detaching Connection Properties Control"

    Public Sub AttachConnectionPropertiesControl(ByRef cpc As ConnectionPropertiesControl)
        ' A Nothing argument is ignored and leaves any current attachment unchanged.
        If cpc IsNot Nothing Then
            PropertiesControl = cpc

            ' Wires the eight callbacks the panel uses to reach this tab;
            ' DetachConnectionPropertiesControl removes them with ClearHandlers.
            PropertiesControl.AddHandlers(
                AddressOf PropertiesControl_DoConnect,
                AddressOf PropertiesControl_RequestDevices,
                AddressOf PropertiesControl_ScaleDesktop,
                AddressOf PropertiesControl_RequestCurrentMRUList,
                AddressOf PropertiesControl_TabColorHueChanged,
                AddressOf PropertiesControl_NotesChanged,
                AddressOf PropertiesControl_RequestScriptName,
                AddressOf PropertiesControl_RequestSelectScript)

            'Copy existing TSGW support into properties control.
            PropertiesControl.TSGatewayIsSupported = _tsGatewayIsSupported

            'Copy RDP version displayed on properties screen into properties control.
            ' Both come before the fill, which offers 24/32-bit colour and TLS only by version.
            PropertiesControl.RDPVersion = _RDPVersion

            ' Fills from the stored properties, which hold what Detach saved or what
            ' SetConnectToDialogFromProperties last set, so edits survive a detach and reattach.
            PropertiesControl.FillControlFromProperties(_currentAXConnectionProperties)

            'Set selected tab.
            PropertiesControl.TabControlConnectTo.SelectedIndex = _pcSelectedTab

            'Set size and position.
            PropertiesControl.Size = MultilabelConnectTo.Items("Control").Size
            MultilabelConnectTo.Controls.Add(PropertiesControl)
            PropertiesControl.Location = MultilabelConnectTo.Items("Control").Location
            PropertiesControl.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            PropertiesControl.TabIndex = 0
            PropertiesControl.BringToFront()


            ' Visibility follows the current state: while disconnecting the panel is hidden behind
            ' the disconnecting cover, while connected or connecting it stays hidden, and only
            ' when idle is the Connect To screen shown.
            If IsDisconnecting Then
                HideConnectTo()
                ShowDisconnectingCover()
            ElseIf IsConnected OrElse IsConnecting Then
                HideConnectTo()
            Else
                ShowConnectTo()
            End If
        End If
    End Sub

    Public Sub DetachConnectionPropertiesControl()
        ' Does nothing when no panel is attached, so calling it twice is harmless.
        If PropertiesControl IsNot Nothing Then
            'Copy the selected tab before we remove the control.
            _pcSelectedTab = PropertiesControl.TabControlConnectTo.SelectedIndex

            'Fill the current properties with any changed data
            'from the control before it is removed.
            PropertiesControl.FillPropertiesFromControl(_currentAXConnectionProperties)

            HideConnectTo()

            ' Handlers are cleared before the panel is removed, so the detached panel can no
            ' longer raise connect, device or script requests into this tab.
            PropertiesControl.ClearHandlers()
            MultilabelConnectTo.Controls.Remove(PropertiesControl)
            PropertiesControl = Nothing
        End If
    End Sub

    Private Sub PropertiesControl_DoConnect(ByVal sender As Object, ByVal e As EventArgs)
        OnConnectButtonClicked()
    End Sub

    Private Sub PropertiesControl_RequestDevices(ByVal sender As Object, ByVal e As DeviceInfoCollection)
        ' The panel passes in its own DeviceInfoCollection, which GetRDPDevices fills for it.
        GetRDPDevices(e)
    End Sub

    Private Sub PropertiesControl_ScaleDesktop(ByVal sender As Object, ByRef scale As Boolean, ByVal aspect As Boolean)
        ' Only values that differ are assigned. A real change then runs the CheckedChanged
        ' handlers above, which rescale and push the state back to the panel.
        If ScaleDesktopToFitPaneToolStripMenuItem.Checked <> scale Then
            ScaleDesktopToFitPaneToolStripMenuItem.Checked = scale
        End If

        If MaintainAspectRatioToolStripMenuItem.Checked <> aspect Then
            MaintainAspectRatioToolStripMenuItem.Checked = aspect
        End If
    End Sub

    Private Sub PropertiesControl_RequestCurrentMRUList(ByVal sender As Object, ByVal mru As RDPControlEventArgs_RequestCurrentMRUList)
        ' Forwards the panel's request to this control's host with Me as sender; the host fills
        ' the same args object the panel holds.
        RaiseEvent RequestCurrentMRUList(Me, mru)
    End Sub

    Private Sub PropertiesControl_TabColorHueChanged(ByVal sender As Object, ByVal hue As Integer)
        ' Unlike the MRU request, the original sender, the panel, is passed through rather than
        ' Me.
        RaiseEvent TabColorHueChanged(sender, New RDPControlEventArgs_TabColorHueChanged(hue))
    End Sub

    Private Sub PropertiesControl_NotesChanged(ByVal sender As Object, ByVal notes As String)
        ' The second argument is True here; notes arriving from the panel go through SetNotes like
        ' notes set elsewhere.
        SetNotes(notes, True)
    End Sub

    Private Sub PropertiesControl_RequestScriptName(ByVal sender As Object, ByVal scriptFileName As String, ByRef scriptName As String)
        ' The panel receives its answer through the ByRef parameter. The host's event handler sets
        ' e.ScriptName, which is copied back after RaiseEvent returns; with no handler the value
        ' is whatever the args object holds by default.
        Dim e As New RDPControlEventArgs_RequestScriptName(scriptFileName)
        RaiseEvent RequestScriptName(sender, e)
        scriptName = e.ScriptName
    End Sub

    Private Sub PropertiesControl_RequestSelectScript(ByVal sender As Object, ByRef scriptFileName As String, ByRef scriptName As String)
        Dim e As New RDPControlEventArgs_RequestSelectScript

        ' Both ByRef outputs are taken from the same args object after the host's handlers have
        ' run, so the file name and the display name always come from one selection.
        RaiseEvent RequestSelectScript(sender, e)
        scriptFileName = e.ScriptFileName
        scriptName = e.ScriptName
    End Sub
#End Region

#Region "Methods - Private - Connect"

    ''' <summary>
    ''' Disabling CancelButton here makes the Escape handler, the mouse handler and CallDisconnect
    ''' stop routing to CancelConnection while the cancel completes, since each of them requires the
    ''' button to be Enabled.
    ''' </summary>
    Private Sub ConnectingAnimationCancel()
        MultilabelConnectingCircle.Items("ConnectingText").Text = "Cancelling connection.  Please wait..."
        MultilabelConnecting.Items("CancelButton").Enabled = False
        UpdateToolStripAndMenus(True)
    End Sub

    ''' <summary>
    ''' Shows the connecting overlay. The host is first asked for title bar styles; the title is
    ''' then produced by Parse from the e.Connecting template, the last connection's fields and
    ''' e.MaxLength, and the Connecting state is announced to the host.
    ''' </summary>
    Private Sub ConnectingAnimationStart(Optional ByVal serverName As String = "", Optional ByVal beforeScriptRunning As Boolean = False)
        'Title Bar.
        Dim e As New RDPControlEventArgs_RequestTitleBarStyles
        Dim data As New TitleData(_lastAXConnectionProperties.FavoriteName, _
                                  _lastAXConnectionProperties.ServerName, _
                                  _lastAXConnectionProperties.UserName, _
                                  _lastAXConnectionProperties.RDPPort, _
                                    _lastAXConnectionProperties.AuthenticationLevel)

        RaiseEvent RequestTitleBarStyles(Me, e)
        RaiseEvent TitleBarChanged(Me, New RDPControlEventArgs_TitleBarChanged( _
                Parse(e.Connecting, data, e.MaxLength)))

        RaiseEvent ConnectionStateChanged(Me, New RDPControlEventArgs_ConnectionStateChanged(RDPControlEventArgs_ConnectionStateChanged.RDPConnectionStates.Connecting))


        ' Text priority: a pre-connect script message wins, then the server name, then a generic
        ' message. serverName is trimmed for the test, so "  " counts as no name and gives
        ' "Connecting...".
        If beforeScriptRunning Then
            'Tab Control Connection Label - If a script is getting processed before the 
            'connection attempt begins.
            MultilabelConnectingCircle.Items("ConnectingText").Text = "Running script before connecting..."
        ElseIf serverName.Trim <> "" Then
            'Tab Control Connection Label - Connecting to server.
            MultilabelConnectingCircle.Items("ConnectingText").Text = "Connecting to " & serverName
        Else
            MultilabelConnectingCircle.Items("ConnectingText").Text = "Connecting..."
        End If


        'Tab Control - Connecting screen.
        PanelCoverAxControl.BringToFront()
        MultilabelConnecting.Items("CancelButton").Enabled = True
        MultilabelConnecting.Enabled = True
        MultilabelConnecting.Visible = True
        MultilabelConnecting.BringToFront()

        MultilabelConnectingCircle.Items("ConnectingText").Visible = True
        MultilabelConnectingCircle.Items("ConnectingText").Enabled = True
        MultilabelConnectingCircle.Items("WaitCircle").Visible = True
        MultilabelConnectingCircle.Items("WaitCircle").Enabled = True
        MultilabelConnectingCircle.Enabled = True
        MultilabelConnectingCircle.Visible = True
        MultilabelConnectingCircle.BringToFront()

        'Set controls (note. there's none now other than Cancel button).
        UpdateToolStripAndMenus(True)

        ' Focus moves to the connecting overlay, whose ChildKeyPress handler maps Escape to a
        ' cancel, but only when this tab is currently allowed to take focus.
        If _allowedToFocus Then
            MultilabelConnecting.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reverses ConnectingAnimationStart: both overlays are disabled, hidden and sent to the back,
    ''' and CancelButton is disabled so the cancel routes no longer match.
    ''' </summary>
    Private Sub ConnectingAnimationStop()
        MultilabelConnecting.Enabled = False
        MultilabelConnecting.Visible = False

        MultilabelConnectingCircle.Enabled = False
        MultilabelConnectingCircle.Visible = False

        MultilabelConnecting.SendToBack()
        MultilabelConnectingCircle.SendToBack()

        MultilabelConnectingCircle.Items("ConnectingText").Visible = False
        MultilabelConnectingCircle.Items("ConnectingText").Enabled = False
        MultilabelConnectingCircle.Items("WaitCircle").Visible = False
        MultilabelConnectingCircle.Items("WaitCircle").Enabled = False

        MultilabelConnecting.Items("ReconnectingText").Visible = False
        MultilabelConnecting.Items("CancelButton").Enabled = False
    End Sub
    ''' <summary>
    ''' Stops the animation and reports the end of connecting to the host. The title always uses the
    ''' e.Connected template, while the state passed to the host is whatever the caller supplies.
    ''' </summary>
    Private Sub ConnectingAnimationStop(ByVal currentConnectionState As RDPConnectionState)
        Dim e As New RDPControlEventArgs_RequestTitleBarStyles
        Dim data As New TitleData(_lastAXConnectionProperties.FavoriteName, _
        _lastAXConnectionProperties.ServerName, _
        _lastAXConnectionProperties.UserName, _
        _lastAXConnectionProperties.RDPPort, _
            _lastAXConnectionProperties.AuthenticationLevel)
        RaiseEvent RequestTitleBarStyles(Me, e)
        RaiseEvent TitleBarChanged(Me, New RDPControlEventArgs_TitleBarChanged( _
                Parse(e.Connected, data, e.MaxLength)))

        RaiseEvent ConnectionStateChanged(Me, New RDPControlEventArgs_ConnectionStateChanged(currentConnectionState))

        ' The plain overload runs last, after the host has already received the new title and
        ' state.
        ConnectingAnimationStop()
    End Sub

#End Region


#Region "Keyboard and Mouse - Buttons and Menus - Methods - RDP Map"


    ''' <summary>
    ''' The context menu item and the main menu item both go through CallScreenCapture, so its
    ''' "allowed and connected" check applies to each of them.
    ''' </summary>
    Private Sub CaptureEntireRemoteDesktopToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CONTEXTScreenCaptureEntireRemoteDesktopToolStripMenuItem.Click _
            , ScreenCaptureEntireDesktopToolStripMenuItem.Click
        CallScreenCapture()
    End Sub


    ''' <summary>
    ''' Both entries pass no region, which makes CallScreenRegionCapture open an unpositioned
    ''' selector.
    ''' </summary>
    Private Sub CaptureRegionOfRemoteDesktopToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CONTEXTScreenCaptureRegionOfRemoteDesktopToolStripMenuItem.Click _
            , ScreenCaptureRegionOfDesktopToolStripMenuItem.Click
        CallScreenRegionCapture()
    End Sub

    ''' <summary>
    ''' Menu reconnect uses the same path as the status bar button: CallReconnect restores the last
    ''' screen size settings before connecting.
    ''' </summary>
    Private Sub ReconnectToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ReconnectToolStripMenuItem.Click
        CallReconnect()
    End Sub

    ''' <summary>
    ''' CallDisconnect chooses between disconnecting, cancelling a redial and cancelling a connect,
    ''' based on state.
    ''' </summary>
    Private Sub DisconnectToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DisconnectToolStripMenuItem.Click
        CallDisconnect()
    End Sub

    Private Sub CloseTabToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseTabToolStripMenuItem.Click
        ' The menu item and ButtonCloseTab both use OnCloseTabClicked, whereas the status bar
        ' close button raises CloseTabClicked directly through CallClose.
        OnCloseTabClicked()
    End Sub

    Private Sub ButtonCloseTab_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCloseTab.Click
        OnCloseTabClicked()
    End Sub

    ''' <summary>
    ''' Does nothing until a connection has populated the last-used properties; see
    ''' CallSaveToFavorites.
    ''' </summary>
    Private Sub SaveToFavoritesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveToFavoritesToolStripMenuItem.Click
        CallSaveToFavorites()
    End Sub

    Private Sub ConnectionHistoryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ConnectionHistoryToolStripMenuItem.Click
        CallHistory()
    End Sub


    Private Sub ChangeDisplayNameToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChangeDisplayNameToolStripMenuItem.Click
        CallChangeDisplayName()
    End Sub


#End Region

#Region "Keyboard and Mouse - Buttons and Menus - Methods - RDP ConnectionStatusBar"

    Private Sub ConnectionStatusBarRDP_ButtonConnectionMenuClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ConnectionStatusBarRDP.ButtonConnectionMenuClicked
        ' The status bar supplies the position where the main menu opens, instead of the cursor
        ' position.
        ContextMenuStripMainMenu.Show(ConnectionStatusBarRDP.MenuPosition)
    End Sub

    Private Sub ConnectionStatusBarRDP_ButtonAddFavoriteClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ConnectionStatusBarRDP.ButtonAddFavoriteClicked
        CallSaveToFavorites()
    End Sub

    Private Sub ConnectionStatusBarRDP_ButtonHistoryClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ConnectionStatusBarRDP.ButtonHistoryClicked
        CallHistory()
    End Sub

    Private Sub ConnectionStatusBarRDP_ButtonScreenshotClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ConnectionStatusBarRDP.ButtonScreenshotClicked
        CallScreenCapture()
    End Sub

    Private Sub ConnectionStatusBarRDP_ButtonScreenshotRegionClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ConnectionStatusBarRDP.ButtonScreenshotRegionClicked
        CallScreenRegionCapture()
    End Sub

    Private Sub ConnectionStatusBarRDP_ButtonScreenshotRightClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ConnectionStatusBarRDP.ButtonScreenshotRightClicked, ConnectionStatusBarRDP.ButtonScreenshotRegionRightClicked
        ' Right-clicking either screenshot button opens the same capture menu at the cursor
        ' position.
        ContextMenuStripScreenCapture.Show(Control.MousePosition)
    End Sub


    Private Sub ConnectionStatusBarRDP_ButtonReconnectClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ConnectionStatusBarRDP.ButtonReconnectClicked
        CallReconnect()
    End Sub

    Private Sub ConnectionStatusBarRDP_ButtonDisconnectClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ConnectionStatusBarRDP.ButtonDisconnectClicked
        CallDisconnect()
    End Sub

    Private Sub ConnectionStatusBarRDP_ButtonCloseClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ConnectionStatusBarRDP.ButtonCloseClicked
        CallClose()
    End Sub
#End Region


#Region "Keyboard and Mouse - Buttons and Menus - Calls"

    Public Sub CallSaveToFavorites() Implements IGenericTerminalProtocol.CallSaveToFavorites
        If _lastAXConnectionProperties IsNot Nothing Then
            ' Sends the last connection's properties together with _password to the host. It is
            ' skipped entirely while no connection has been attempted and
            ' _lastAXConnectionProperties is Nothing.
            RaiseEvent SaveToFavoritesClicked(Me, New RDPControlEventArgs_SaveToFavorites(_lastAXConnectionProperties, _password))
        End If
    End Sub

    Public Sub CallHistory()
        ' The window receives the last connection's favourite name and the same _history list that
        ' CancelConnection appends to. It is shown modeless, so this call returns at once.
        Dim ch As New ConnectionHistory(_lastAXConnectionProperties.FavoriteName, _history)
        ch.Show()
    End Sub


    Public Sub CallReconnect() Implements IGenericTerminalProtocol.CallReconnect
        ' Reconnect rebuilds the screen size settings from the last connection before DoConnect.
        ' Only Custom mode passes the stored width and height; RDPAutomatic and FitAppWindow pass
        ' 0 and 0.
        HideConnectTo()

        'Re-set the screen size to what it was during construction.
        If _lastAXConnectionProperties.DesktopDisplayMode = DisplayMode.RDPAutomatic Then
            SetAXScreenSizeSettings(DisplayMode.RDPAutomatic, _lastAXConnectionProperties.HideStatusBar, 0, 0)
        ElseIf _lastAXConnectionProperties.DesktopDisplayMode = DisplayMode.FitAppWindow Then
            SetAXScreenSizeSettings(DisplayMode.FitAppWindow, _lastAXConnectionProperties.HideStatusBar, 0, 0)
        Else
            SetAXScreenSizeSettings(DisplayMode.Custom, _lastAXConnectionProperties.HideStatusBar, _lastAXConnectionProperties.DesktopWidth, _lastAXConnectionProperties.DesktopHeight)
        End If

        ' DoConnect receives False here, while new connections from the Connect To screen go
        ' through OnConnectButtonClicked instead.
        DoConnect(False)
    End Sub

    Public Sub CallConnect() Implements IGenericTerminalProtocol.CallConnect
        ' Ignored while _isDialogOpen is set. Otherwise the delayed connect timer is stopped
        ' first, so an explicit connect and the timer-driven one cannot both start.
        If Not _isDialogOpen Then
            TimerConnectToAfterInitialize.Stop()
            HideConnectTo()
            OnConnectButtonClicked()
        End If
    End Sub

    Public Sub CallDisconnect() Implements IGenericTerminalProtocol.CallDisconnect
        ' Priority: a live session is disconnected; otherwise a pending redial is cancelled;
        ' otherwise an in-progress connect is cancelled. When none applies, the call does nothing.
        If IsConnected Then
            DoDisconnect()
        ElseIf MultilabelConnecting.Items("CancelRedialButton").Enabled AndAlso MultilabelConnecting.Items("CancelRedialButton").Visible Then
            CancelRedial()
        ElseIf MultilabelConnecting.Items("CancelButton").Enabled AndAlso MultilabelConnecting.Items("CancelButton").Visible Then
            CancelConnection()
        End If
    End Sub

    Public Sub CallClose() Implements IGenericTerminalProtocol.CallClose
        ' Only raises the request; closing the tab is left to the host's handler.
        RaiseEvent CloseTabClicked(Me, EventArgs.Empty)
    End Sub

    Public Sub CallScreenCapture() Implements IGenericTerminalProtocol.CallScreenCapture
        ' Capture requires both the permission flag and the Connected state; while connecting or
        ' disconnected the request is dropped silently.
        If _allowedToScreenCaptureOrChangeDisplayName AndAlso _connectionState = RDPConnectionState.Connected Then
            RaiseEvent ScreenCaptureClicked(Me, EventArgs.Empty)
        End If
    End Sub

    Public Sub CallScreenRegionCapture() Implements IGenericTerminalProtocol.CallScreenRegionCapture
        ' Rectangle.Empty means no preset region, which the overload turns into a selector created
        ' without a rectangle.
        CallScreenRegionCapture(Rectangle.Empty)
    End Sub

    Public Sub CallScreenRegionCapture(ByVal rect As Rectangle)
        If _allowedToScreenCaptureOrChangeDisplayName AndAlso _connectionState = RDPConnectionState.Connected Then
            ' Any earlier selector that is still alive is closed and released, so at most one
            ' selector is attached to this control at a time.
            If _regionSelectionControl IsNot Nothing AndAlso Not _regionSelectionControl.IsDisposed Then
                _regionSelectionControl.Close()
                _regionSelectionControl = Nothing
            End If

            ' A non-empty rectangle starts the selector at that region; otherwise the
            ' parameterless constructor is used.
            If Not rect = Rectangle.Empty Then
                _regionSelectionControl = New RegionSelection(rect)
            Else
                _regionSelectionControl = New RegionSelection()
            End If
            ' The selector is added to Controls hidden; this method never makes it visible.
            _regionSelectionControl.Visible = False
            Me.Controls.Add(_regionSelectionControl)

            ' Capture and display-name changes are switched off before the event is raised, so
            ' repeated clicks fail the guard above until other code turns the property back on.
            AllowedToScreenCaptureOrChangeDisplayName = False
            RaiseEvent ScreenRegionCaptureClicked(Me, New RDPControlEventArgs_RegionSelection(_regionSelectionControl))
        End If
    End Sub


#End Region

End Class
