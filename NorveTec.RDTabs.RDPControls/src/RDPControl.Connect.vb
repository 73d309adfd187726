' Refreshes the MRU list, keeps the status bar and menus in step with the connection state, and
' starts a connection, running a "before connecting" script first if one is set. DoConnect
' prepares the control, picks the auto-reconnect mode, hides the connect-to dialog and resizes the
' ActiveX control. It then either calls DoConnectAfterScript directly or starts the script through
' Engine and waits for ScriptFinishedDelegateBeforeConnecting. DoConnectAfterScript is guarded by
' _hasAttemptedConnect, which DoConnect resets, so Connect is called at most once per attempt
' however many paths reach it. UpdateToolStripAndMenus is called after each state change to redraw
' buttons, menus and status text from the same shared fields.
Imports NorveTec.RDTabs.RDPFile
Imports NorveTec.RDTabs.AppSettings
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.ConnectionProperties.Enums
Imports NorveTec.RDTabs.PowerShell
Imports NorveTec.Windows.GroupPolicy
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports NorveTec.RDTabs.Protocol

Partial Public Class RDPControl
    Inherits System.Windows.Forms.UserControl
    Implements IGenericTerminalProtocol

#Region "Subs"

    '----------------------------------------------------CONNECT MENU SUBS---------------------------------------------------------

    Public Sub UpdateMRU() Implements IGenericTerminalProtocol.UpdateMRU

        ' Asks the host for the current MRU list through an event; whatever a handler places in
        ' MRUList is passed to the overload below, which ignores a Nothing list.
        Dim mruListArgs As New RDPControlEventArgs_RequestCurrentMRUList
        RaiseEvent RequestCurrentMRUList(Me, mruListArgs)

        UpdateMRU(mruListArgs.MRUList)

    End Sub
    ''' <summary>
    ''' Pushes the list into PropertiesControl; does nothing when the list is Nothing, when MRU
    ''' updating is disabled, or when no properties control exists.
    ''' </summary>
    Public Sub UpdateMRU(ByVal MRUList As ArrayList) Implements IGenericTerminalProtocol.UpdateMRU

        If (MRUList IsNot Nothing) Then

            If _disableMRUUpdating = True Then Exit Sub
            If PropertiesControl Is Nothing Then Exit Sub

            PropertiesControl.UpdateMRU(MRUList)

        End If

    End Sub

    ''' <summary>
    ''' Recomputes every status bar field and menu item from one of three states: connected,
    ''' connecting, or anything else (treated as disconnected). Any exception jumps to the Catch
    ''' below, which writes placeholder text instead. Pass raise = False to refresh the UI without
    ''' raising the connection-menu-changed notification.
    ''' </summary>
    Public Sub UpdateToolStripAndMenus(Optional ByVal raise As Boolean = True) Implements IGenericTerminalProtocol.UpdateToolStripAndMenus

        ' Tracks whether a resource name has already been appended, so ", " is placed only between
        ' names and "Nothing" only when none were added.
        Dim anythingBefore As Boolean = False
        Try

            If IsConnected Then

                ConnectionStatusBarRDP.ConnectionMenuText = "Connected"
                ' Recomputed on each call only while connected; in the other states
                ' _timeSpanConnected keeps its last value, so the timer keeps showing the last
                ' session's length.
                _timeSpanConnected = DateTime.Now.Subtract(_timeConnected)

                ConnectionStatusBarRDP.RightButtonAddFavoriteEnabled = True
                ' One flag controls both screenshot buttons, the four screen-capture menu items
                ' and the change-display-name item.
                If _allowedToScreenCaptureOrChangeDisplayName Then
                    ConnectionStatusBarRDP.RightButtonScreenshotEnabled = True
                    ConnectionStatusBarRDP.RightButtonScreenshotRegionEnabled = True
                Else
                    ConnectionStatusBarRDP.RightButtonScreenshotEnabled = False
                    ConnectionStatusBarRDP.RightButtonScreenshotRegionEnabled = False
                End If
                ConnectionStatusBarRDP.RightButtonDisconnectEnabled = True
                ' Reconnect is offered in neither the connected nor the connecting state; only the
                ' disconnected branch can enable it.
                ConnectionStatusBarRDP.RightButtonReconnectEnabled = False

                SaveToFavoritesToolStripMenuItem.Enabled = True
                ScreenCaptureEntireDesktopToolStripMenuItem.Enabled = _allowedToScreenCaptureOrChangeDisplayName
                ScreenCaptureRegionOfDesktopToolStripMenuItem.Enabled = _allowedToScreenCaptureOrChangeDisplayName
                CONTEXTScreenCaptureEntireRemoteDesktopToolStripMenuItem.Enabled = _allowedToScreenCaptureOrChangeDisplayName
                CONTEXTScreenCaptureRegionOfRemoteDesktopToolStripMenuItem.Enabled = _allowedToScreenCaptureOrChangeDisplayName
                ChangeDisplayNameToolStripMenuItem.Enabled = _allowedToScreenCaptureOrChangeDisplayName
                ReconnectToolStripMenuItem.Enabled = False
                DisconnectToolStripMenuItem.Enabled = True

            ElseIf IsConnecting Then

                ConnectionStatusBarRDP.ConnectionMenuText = "Connecting..."
                ConnectionStatusBarRDP.RightButtonAddFavoriteEnabled = False
                ConnectionStatusBarRDP.RightButtonScreenshotEnabled = False
                ConnectionStatusBarRDP.RightButtonScreenshotRegionEnabled = False
                ConnectionStatusBarRDP.RightButtonReconnectEnabled = False
                ConnectionStatusBarRDP.RightButtonDisconnectEnabled = True

                SaveToFavoritesToolStripMenuItem.Enabled = False
                ScreenCaptureEntireDesktopToolStripMenuItem.Enabled = False
                ScreenCaptureRegionOfDesktopToolStripMenuItem.Enabled = False
                CONTEXTScreenCaptureEntireRemoteDesktopToolStripMenuItem.Enabled = False
                CONTEXTScreenCaptureRegionOfRemoteDesktopToolStripMenuItem.Enabled = False
                ChangeDisplayNameToolStripMenuItem.Enabled = False
                ReconnectToolStripMenuItem.Enabled = False
                DisconnectToolStripMenuItem.Enabled = True

            Else

                ConnectionStatusBarRDP.ConnectionMenuText = "Disconnected"
                ConnectionStatusBarRDP.RightButtonAddFavoriteEnabled = False

                ConnectionStatusBarRDP.RightButtonScreenshotEnabled = False
                ConnectionStatusBarRDP.RightButtonScreenshotRegionEnabled = False
                ConnectionStatusBarRDP.RightButtonDisconnectEnabled = False

                ' Reconnect is offered only after at least one disconnect, with a server name set,
                ' and when no after-disconnect script exists or it has finished.
                If _hasEverDisconnected AndAlso AxMsRdpClientTerminal.Server <> "" AndAlso ((_engineThreadAfterDisconnected Is Nothing) OrElse (_engineThreadAfterDisconnected.IsFinished)) Then
                    ConnectionStatusBarRDP.RightButtonReconnectEnabled = True
                    ReconnectToolStripMenuItem.Enabled = True
                Else
                    ConnectionStatusBarRDP.RightButtonReconnectEnabled = False
                    ReconnectToolStripMenuItem.Enabled = False
                End If


                SaveToFavoritesToolStripMenuItem.Enabled = False
                ScreenCaptureEntireDesktopToolStripMenuItem.Enabled = False
                ScreenCaptureRegionOfDesktopToolStripMenuItem.Enabled = False
                CONTEXTScreenCaptureEntireRemoteDesktopToolStripMenuItem.Enabled = False
                CONTEXTScreenCaptureRegionOfRemoteDesktopToolStripMenuItem.Enabled = False
                ChangeDisplayNameToolStripMenuItem.Enabled = False
                DisconnectToolStripMenuItem.Enabled = False

            End If

            ' History is usable as soon as it holds at least one entry, whatever the connection
            ' state.
            If _history.Count > 0 Then
                ConnectionStatusBarRDP.RightButtonHistoryEnabled = True
                ConnectionHistoryToolStripMenuItem.Enabled = True
            Else
                ConnectionStatusBarRDP.RightButtonHistoryEnabled = False
                ConnectionHistoryToolStripMenuItem.Enabled = False
            End If

            ' TimeSpan.Hours is only the hours component (0 to 23) and days are not shown, so 25 h
            ' 3 m 4 s displays as 01:03:04.
            ConnectionStatusBarRDP.ConnectionTimerText = String.Format("{0:00}:{1:00}:{2:00}", _timeSpanConnected.Hours, _timeSpanConnected.Minutes, _timeSpanConnected.Seconds)

            ' While connected, the real desktop size and the last used bit depth are shown.
            ' Otherwise the size the current settings would produce is shown, but only once
            ' _statusbarResolutionReadyToCalculate is set; until then the previous values stay.
            If IsConnected Then
                _statusbarResolutionWidth = _desktopSize.Width
                _statusbarResolutionHeight = _desktopSize.Height
                _statusbarResolutionBitDepth = _lastAXConnectionProperties.BitDepth
            Else
                If _statusbarResolutionReadyToCalculate Then
                    Dim stsSize As System.Drawing.Size = CalculateAXScreenSizeSettings(_currentAXConnectionProperties.DesktopDisplayMode, _currentAXConnectionProperties.HideStatusBar, _currentAXConnectionProperties.DesktopWidth, _currentAXConnectionProperties.DesktopHeight)
                    _statusbarResolutionWidth = stsSize.Width
                    _statusbarResolutionHeight = stsSize.Height
                    _statusbarResolutionBitDepth = _currentAXConnectionProperties.BitDepth
                End If
            End If

            ' A bit depth of 0 means nothing has been computed yet; the cover panel's size and a
            ' fixed "32bit" are shown instead, e.g. a 1024x768 panel gives "1024x768, 32bit".
            If _statusbarResolutionBitDepth > 0 Then
                ConnectionStatusBarRDP.ConnectionResolutionText = _statusbarResolutionWidth.ToString & "x" & _statusbarResolutionHeight.ToString & ", " & _statusbarResolutionBitDepth & "bit"
            Else
                ConnectionStatusBarRDP.ConnectionResolutionText = PanelCoverAxControl.Width & "x" & PanelCoverAxControl.Height & ", " & "32bit"
            End If


            'Security Options Status Bar
            If _RDPVersion >= Enums.RDPVersionType.AX4 Then
                ' AdvancedSettings4 is only read for AX4 or newer. Require maps to "TLS Required",
                ' Attempt to "TLS Attempt", and any other level, or any older control, to "Legacy
                ' RDP Security".
                If AxMsRdpClientTerminal.AdvancedSettings4.AuthenticationLevel = Enums.RDPAuthLevel.Require Then
                    ConnectionStatusBarRDP.ConnectionSecurityText = "TLS Required"

                ElseIf AxMsRdpClientTerminal.AdvancedSettings4.AuthenticationLevel = Enums.RDPAuthLevel.Attempt Then
                    ConnectionStatusBarRDP.ConnectionSecurityText = "TLS Attempt"

                Else
                    ConnectionStatusBarRDP.ConnectionSecurityText = "Legacy RDP Security"

                End If
            Else
                ConnectionStatusBarRDP.ConnectionSecurityText = "Legacy RDP Security"
            End If

            'Shared Resources Status Bar
            ConnectionStatusBarRDP.ConnectionSharedResourcesText = "Shared: "

            ' Names are appended in a fixed order: Drives, Devices, Clipboard, Printers, Serial
            ' Ports, Smart Cards. With drives and printers redirected the text is "Shared: Drives,
            ' Printers"; with nothing redirected it is "Shared: Nothing".
            If AxMsRdpClientTerminal.AdvancedSettings2.RedirectDrives Then
                ConnectionStatusBarRDP.ConnectionSharedResourcesText &= "Drives"
                anythingBefore = True
            End If

            ' Devices and clipboard are only reported for AX5 or newer; devices come from the
            ' stored _areDevicesRedirected flag, not from a control setting.
            If RDPVersion >= Enums.RDPVersionType.AX5 AndAlso _areDevicesRedirected Then
                If anythingBefore Then ConnectionStatusBarRDP.ConnectionSharedResourcesText &= ", "
                ConnectionStatusBarRDP.ConnectionSharedResourcesText &= "Devices"
                anythingBefore = True
            End If
            If RDPVersion >= Enums.RDPVersionType.AX5 AndAlso AxMsRdpClientTerminal.AdvancedSettings6.RedirectClipboard Then
                If anythingBefore Then ConnectionStatusBarRDP.ConnectionSharedResourcesText &= ", "
                ConnectionStatusBarRDP.ConnectionSharedResourcesText &= "Clipboard"
                anythingBefore = True
            End If

            If AxMsRdpClientTerminal.AdvancedSettings2.RedirectPrinters Then
                If anythingBefore Then ConnectionStatusBarRDP.ConnectionSharedResourcesText &= ", "
                ConnectionStatusBarRDP.ConnectionSharedResourcesText &= "Printers"
                anythingBefore = True
            End If

            If AxMsRdpClientTerminal.AdvancedSettings2.RedirectPorts Then
                If anythingBefore Then ConnectionStatusBarRDP.ConnectionSharedResourcesText &= ", "
                ConnectionStatusBarRDP.ConnectionSharedResourcesText &= "Serial Ports"
                anythingBefore = True
            End If

            If AxMsRdpClientTerminal.AdvancedSettings2.RedirectSmartCards Then
                If anythingBefore Then ConnectionStatusBarRDP.ConnectionSharedResourcesText &= ", "
                ConnectionStatusBarRDP.ConnectionSharedResourcesText &= "Smart Cards"
                anythingBefore = True
            End If

            If Not anythingBefore Then
                ConnectionStatusBarRDP.ConnectionSharedResourcesText &= "Nothing"
            End If

            'Notes Status Bar
            ConnectionStatusBarRDP.ConnectionNotesText = _firstLineOfNotes
            ' The notification is raised last, so listeners see the fully updated status bar and
            ' menus.
            If raise Then
                RaiseConnectionMenuChanged()
            End If

        Catch
            ' Each fallback assignment has its own Try, so one failing field does not stop the
            ' others. Fields set before the failure, the notes text and all menu items keep
            ' whatever they already had.
            Try
                ConnectionStatusBarRDP.ConnectionMenuText = " ----- "
            Catch
            End Try
            Try
                ConnectionStatusBarRDP.ConnectionTimerText = " - "
            Catch
            End Try
            Try
                ConnectionStatusBarRDP.ConnectionSecurityText = " - "
            Catch
            End Try
            Try
                ConnectionStatusBarRDP.ConnectionResolutionText = " - "
            Catch
            End Try
            Try
                ConnectionStatusBarRDP.ConnectionSharedResourcesText = " - "
            Catch
            End Try
        End Try


    End Sub

    '-Connect To------------
    Private Sub DoConnectToAfterInitialize()


        ' Only starts TimerConnectToAfterInitialize and returns at once; no connect-to work is
        ' done in this call.
        TimerConnectToAfterInitialize.Start()


    End Sub
    ''' <summary>
    ''' Puts the control back into the connect-to view. It clears both reconnect flags, turns
    ''' scrolling back on, hides the connecting label, brings the cover panel to the front and
    ''' refreshes menus.
    ''' </summary>
    Private Sub DoConnectTo()


        DebugLog.WriteToLogFile("DoConnectTo: Method entered.")


        _isReconnecting = False
        _isReconnectingUsingMSBuiltin = False
        ' Gives the connect-to view a minimum scroll area, so it can scroll when the control is
        ' smaller than MinScrollConnectToX by MinScrollConnectToY.
        PanelTerminal.AutoScrollMinSize = New Size(MinScrollConnectToX, MinScrollConnectToY)
        PanelTerminal.AutoScroll = True
        MultilabelConnecting.SendToBack()
        MultilabelConnecting.Enabled = False
        MultilabelConnecting.Visible = False
        ShowConnectTo()
        PanelCoverAxControl.Enabled = True
        PanelCoverAxControl.Visible = True
        PanelCoverAxControl.BringToFront()

        UpdateToolStripAndMenus()

        DebugLog.WriteToLogFile("DoConnectTo: Method exited.")

    End Sub


    '-Connect---------------
    Private Sub DoConnect(Optional ByVal isReconnecting As Boolean = False)

        ' Collects a trail of steps. On an exception the trail goes into the wrapping exception's
        ' message, so the log shows how far DoConnect got before failing.
        Dim breadcrumbs As New DebugLog.ExceptionLogBuilder
        Try


            breadcrumbs.AppendLine("RDPControl.DoConnect: METHOD ENTERED.")

            ' Reset for each attempt so that DoConnectAfterScript calls Connect exactly once for
            ' it.
            _hasAttemptedConnect = False

            breadcrumbs.AppendLine("RDPControl.DoConnect: Hide error icon, if visible.")
            MultilabelConnectTo.Items("ErrorIcon").Visible = False

            ' While a dialog is open the request is dropped with no message; only the flag reset
            ' and error-icon hiding above have taken effect.
            If _isDialogOpen = True Then
                breadcrumbs.AppendLine("RDPControl.DoConnect: Dialog IS open. Exiting sub.")
                Exit Sub
            Else


                If RDPVersion >= Enums.RDPVersionType.AX5 Then

                    breadcrumbs.AppendLine("RDPControl.DoConnect: AX5 or greater.")

                    ' The host supplies PublicModeDisabled and AutoReconnectMode through this
                    ' event; with no handler the arguments keep their defaults.
                    Dim appSettings As New RDPControlEventArgs_RequestMiscApplicationSettings

                    breadcrumbs.AppendLine("RDPControl.DoConnect: Raise RequestMiscApplicationSettings.")
                    RaiseEvent RequestMiscApplicationSettings(Me, appSettings)

                    If _RDPVersion >= Enums.RDPVersionType.AX6 Then
                        breadcrumbs.AppendLine("RDPControl.DoConnect: Set AdvancedSettings6.PublicMode = Not appSettings.PublicModeDisabled.")
                        ' Public mode is the inverse of the host's PublicModeDisabled setting.
                        AxMsRdpClientTerminal.AdvancedSettings6.PublicMode = Not appSettings.PublicModeDisabled

                        breadcrumbs.AppendLine("RDPControl.DoConnect: Disable relative mouse mode.")
                        AxMsRdpClientTerminal.AdvancedSettings7.RelativeMouseMode = False
                    Else
                        breadcrumbs.AppendLine("RDPControl.DoConnect: Less than AX6.")
                    End If

                    ' The auto-reconnect mode is chosen only on a fresh connect; a reconnect keeps
                    ' the mode set by the earlier connect. MicrosoftHandler turns on the control's
                    ' built-in reconnect; any other mode turns it off and sets
                    ' _useRDTabsAutoReconnect. Controls below AX5 always get
                    ' _useRDTabsAutoReconnect.
                    If Not isReconnecting Then
                        breadcrumbs.AppendLine("RDPControl.DoConnect: Not reconnecting.")

                        If (appSettings.AutoReconnectMode = RDPControlEventArgs_RequestMiscApplicationSettings.AutoReconnectionModes.MicrosoftHandler) Then
                            breadcrumbs.AppendLine("RDPControl.DoConnect: Set RDP EnableAutoReconnect = True.")
                            AxMsRdpClientTerminal.AdvancedSettings2.EnableAutoReconnect = True
                            _useRDTabsAutoReconnect = False
                        Else
                            breadcrumbs.AppendLine("RDPControl.DoConnect: Set RDP EnableAutoReconnect = False.")
                            AxMsRdpClientTerminal.AdvancedSettings2.EnableAutoReconnect = False
                            _useRDTabsAutoReconnect = True
                        End If

                    Else
                        breadcrumbs.AppendLine("RDPControl.DoConnect: Is reconnecting.")
                    End If
                Else
                    breadcrumbs.AppendLine("RDPControl.DoConnect: AX4 or lower.")
                    _useRDTabsAutoReconnect = True
                End If

                _isPreConnecting = True

                'make sure the scroll stuff isn't set before resizing the ax control
                PanelTerminal.AutoScrollMinSize = New Size(0, 0)
                PanelTerminal.AutoScroll = False


                SetAxControlSize()
                breadcrumbs.AppendLine("RDPControl.DoConnect: Hide connection properties box.")
                HideConnectTo()

                breadcrumbs.AppendLine("RDPControl.DoConnect: Check if status bar is hidden.")
                ' Uses PropertiesControl's setting when it exists, otherwise the current AX
                ' properties. This can only hide the status bar; it never makes it visible again.
                If (PropertiesControl IsNot Nothing AndAlso PropertiesControl.HideStatusBar) OrElse (PropertiesControl Is Nothing AndAlso _currentAXConnectionProperties.HideStatusBar) Then
                    breadcrumbs.AppendLine("RDPControl.DoConnect: Status bar is hidden.")
                    StatusBarVisible = False
                Else
                    breadcrumbs.AppendLine("RDPControl.DoConnect: Status bar is NOT hidden.")
                End If


                breadcrumbs.AppendLine("RDPControl.DoConnect: Set connection flags.")
                _isNewConnection = False
                _isCancelling = False

                breadcrumbs.AppendLine("RDPControl.DoConnect: Set time connected to Date.Now.")
                ' The timer counts from here, so script time and handshake are included. A 10 s
                ' script and a 5 s handshake show 00:00:15 at the moment of connecting.
                _timeConnected = DateTime.Now

                breadcrumbs.AppendLine("RDPControl.DoConnect: Update toolstrip and menus.")
                UpdateToolStripAndMenus()

                ' On a reconnect the script is skipped and Connect is called at once. The block
                ' further down is skipped because isReconnecting is True.
                If isReconnecting Then
                    breadcrumbs.AppendLine("RDPControl.DoConnect: Reconnecting.")
                    DoConnectAfterScript()
                End If


                breadcrumbs.AppendLine("RDPControl.DoConnectAfterScript: Start connecting animation.")
                ' The second argument is True only when a before-connecting script is about to
                ' run; it is always False on a reconnect.
                ConnectingAnimationStart(_lastAXConnectionProperties.ServerName, _lastAXConnectionProperties.ScriptEnabledBeforeConnecting AndAlso Not isReconnecting)

                breadcrumbs.AppendLine("RDPControl.DoConnectAfterScript: Invoke DoEvents.")
                ' Lets queued window messages, such as repaints of the animation and hidden
                ' panels, be processed before the script starts or Connect is called.
                Application.DoEvents()

                If isReconnecting = False Then

                    breadcrumbs.AppendLine("RDPControl.DoConnect: Not reconnecting.")

                    If _lastAXConnectionProperties.ScriptEnabledBeforeConnecting Then
                        breadcrumbs.AppendLine("RDPControl.DoConnect: Before connecting script enabled.")
                        ' The engine returns a thread, an error sentinel or Nothing; each case is
                        ' handled below.
                        _engineThreadBeforeConnecting = Engine.ExecuteScriptFile(_lastAXConnectionProperties.ScriptBeforeConnecting, _lastAXConnectionProperties)


                        If _engineThreadBeforeConnecting IsNot Nothing AndAlso Not Engine.EngineThread.IsReferenceErrorSentinel(_engineThreadBeforeConnecting) Then

                            ' The callback is attached only after the script has started, so a
                            ' script that already finished would never call it. The IsFinished
                            ' check below covers that by clearing the callback and calling the
                            ' handler directly.
                            _engineThreadBeforeConnecting.ThreadFinishedDelegateEvent = AddressOf ScriptFinishedDelegateBeforeConnecting

                            If _engineThreadBeforeConnecting.IsFinished Then
                                'this wont get a chance to get it's event started
                                _engineThreadBeforeConnecting.ThreadFinishedDelegateEvent = Nothing
                                ScriptFinishedDelegateBeforeConnecting()

                            End If

                        ElseIf Engine.EngineThread.IsReferenceErrorSentinel(_engineThreadBeforeConnecting) Then

                            breadcrumbs.AppendLine("RDPControl.DoConnect: Before connecting script failed to execute (engine returned ERROR SENTINEL).")

                            ' Sentinel case: the failure is recorded in history, then
                            ' ScriptConnectAnywayOnError decides whether to connect anyway or
                            ' cancel with an error reason.
                            _history.Add(New ConnectionHistoryItem(_lastAXConnectionProperties.ServerName, "Script Engine Error", "Unable to execute ""Before Connecting"" script.  Script missing?"))

                            If _lastAXConnectionProperties.ScriptConnectAnywayOnError Then
                                breadcrumbs.AppendLine("RDPControl.DoConnect: Connecting anyway due to setting.")
                                DoConnectAfterScript()
                            Else
                                breadcrumbs.AppendLine("RDPControl.DoConnect: Cancelling connection due to error.")
                                _history.Add(New ConnectionHistoryItem(_lastAXConnectionProperties.ServerName, "Cancelling", "Connection cancelling due to script engine error."))
                                DisconnectedPanelCleanup()
                                SetDisconnectReason("Unable to execute ""Before Connecting"" script.  Script missing?", "Error Connecting", False)

                            End If

                        Else
                            ' Nothing case: always cancels, even when ScriptConnectAnywayOnError
                            ' is set, and adds two history entries.
                            breadcrumbs.AppendLine("RDPControl.DoConnect: Before connecting script failed to execute (engine returned NULL).")
                            _history.Add(New ConnectionHistoryItem(_lastAXConnectionProperties.ServerName, "Script Engine Error", "Unable to execute ""Before Connecting"" script due to unknown fatal engine error."))
                            _history.Add(New ConnectionHistoryItem(_lastAXConnectionProperties.ServerName, "Cancelling", "Connection cancelling due to script engine error."))
                            DisconnectedPanelCleanup()
                            SetDisconnectReason("Unable to execute ""Before Connecting"" script due to unknown fatal engine error.", "Error Connecting", False)
                        End If

                    Else
                        ' With no before-connecting script, the connection starts immediately.
                        DoConnectAfterScript()

                    End If

                End If

            End If


        Catch ex As RDPRecoverableErrorException
            ' An RDPRecoverableErrorException, such as one from DoConnectAfterScript, is rethrown
            ' unchanged so it is not wrapped a second time.
            Throw
        Catch comEx As COMException
            ' COM errors from the ActiveX control become recoverable errors tied to this control;
            ' every other error is wrapped in a plain Exception. Both carry the breadcrumb trail.
            Throw New RDPRecoverableErrorException("-- Execution Breadcrumb (See Inner Exception for original error) --" & vbNewLine & breadcrumbs.ToString, comEx, Me)
        Catch ex As Exception
            Throw New Exception("-- Execution Breadcrumb (See Inner Exception for original error) --" & vbNewLine & breadcrumbs.ToString, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Reached from several paths: reconnect, no script, the script-error sentinel with
    ''' connect-anyway set, and script completion. _hasAttemptedConnect makes only the first call
    ''' per DoConnect actually call Connect.
    ''' </summary>
    Private Sub DoConnectAfterScript()

        Dim breadcrumbs As New DebugLog.ExceptionLogBuilder

        Try

            If _hasAttemptedConnect = False Then

                _hasAttemptedConnect = True

                ' Restarts the animation without the script indicator, since any script has
                ' finished or been skipped by now.
                ConnectingAnimationStart(_lastAXConnectionProperties.ServerName, False)

                breadcrumbs.AppendLine("RDPControl.DoConnectAfterScript: Call RDP Connect.")
                AxMsRdpClientTerminal.Connect()

            End If

        Catch comEx As COMException
            ' COM failures from Connect are turned into recoverable errors; DoConnect rethrows
            ' them unchanged.
            Throw New RDPRecoverableErrorException("-- Execution Breadcrumb (See Inner Exception for original error) --" & vbNewLine & breadcrumbs.ToString, comEx, Me)
        Catch ex As Exception
            Throw New Exception("-- Execution Breadcrumb (See Inner Exception for original error) --" & vbNewLine & breadcrumbs.ToString, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Completion handler for the before-connecting script. It may be called on the engine's
    ''' thread, so it re-invokes itself on the UI thread; Invoke waits until the UI-thread call
    ''' returns.
    ''' </summary>
    Private Sub ScriptFinishedDelegateBeforeConnecting()

        If InvokeRequired Then
            Dim d As New Engine.EngineThread.ThreadFinishedDelegate(AddressOf ScriptFinishedDelegateBeforeConnecting)
            Invoke(d)
        Else
            ' Detaches the callback first so it cannot be called again for this script run.
            _engineThreadBeforeConnecting.ThreadFinishedDelegateEvent = Nothing
            SetConnectToDialogFromProperties(_lastAXConnectionProperties)
            ' With errors and no connect-anyway, the attempt cancels with "Script Error".
            ' Otherwise a cancelled script cancels and any other result connects. Because
            ' cancellation is checked only inside this branch, a cancelled script that also had
            ' errors, with connect-anyway off, reports the error message rather than the cancelled
            ' one.
            If (_lastAXConnectionProperties.ScriptConnectAnywayOnError = True OrElse _engineThreadBeforeConnecting.HadErrors = False) Then
                If _engineThreadBeforeConnecting.IsCancelled Then
                    CancelConnection(True)
                    DisconnectedPanelCleanup()
                    SetDisconnectReason("""Before Connecting"" script execution was cancelled.")
                Else
                    DoConnectAfterScript()
                End If

            Else
                CancelConnection(True)
                DisconnectedPanelCleanup()
                SetDisconnectReason("""Before Connecting"" script had an error during execution.", "Script Error")
            End If
        End If


    End Sub

#End Region

End Class
