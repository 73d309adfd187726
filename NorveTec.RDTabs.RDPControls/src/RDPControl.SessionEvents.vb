' Handles the RDP tab control's user interface events and the events raised by its hosted ActiveX
' RDP client. A display-name overlay is built by CallChangeDisplayName and answered through the
' Accept and Cancel handlers. Four timers drive the error icon blink, the redial countdown, a
' deferred first connect and status strip refreshes. The AX client's warning, error, connecting
' and connected events update the same shared state: _connectionState, _isDialogOpen,
' _isPreConnecting, the _history list and _lastAXConnectionProperties. On connecting, the client
' is sized first and the animation started; on connected, it is revealed and focused, and any
' "After Connected" script runs.
#Region "Imports"

Imports NorveTec.RDTabs.AppSettings
Imports NorveTec.RDTabs.ConnectionProperties
Imports MSTSCLib
Imports AxMSTSCLib
Imports NorveTec.RDTabs.PowerShell
Imports NorveTec.Windows

#End Region

''' <summary>
''' RDP Tab control.
''' </summary>
Partial Public Class RDPControl
    Inherits System.Windows.Forms.UserControl
    Implements Protocol.IGenericTerminalProtocol

#Region "Events"

#End Region

#Region "Controls"

#End Region

#Region "Member variables - Private, general"

#End Region

#Region "Member variables - Private, powershell driver "

#End Region

#Region "Member variables - Friend"

    'AX Control site RDP control

#End Region

#Region "Member variables - Protected"

#End Region


#Region "Handling dialog results from change display name"

    ''' <summary>
    ''' Runs only while _allowedToScreenCaptureOrChangeDisplayName is set. It replaces any earlier
    ''' overlay, centres and wires a new one, seeds it with the current favorite name, then clears
    ''' the permission through its property.
    ''' </summary>
    Public Sub CallChangeDisplayName() Implements Protocol.IGenericTerminalProtocol.CallChangeDisplayName

        If (_allowedToScreenCaptureOrChangeDisplayName) Then

            If (_changeDisplayNameControl IsNot Nothing) Then

                If (_changeDisplayNameControl.IsDisposed = False) Then

                    ' The handlers read the _changeDisplayNameControl field, which is about to
                    ' point at a new overlay, so the old overlay is detached before it is closed;
                    ' each RemoveHandler is guarded so a failure cannot stop the rebuild.
                    Try
                        RemoveHandler _changeDisplayNameControl.Accept, AddressOf ChangeDisplayNameHandler_Accept
                    Catch
                        'Ignore
                    End Try

                    Try
                        RemoveHandler _changeDisplayNameControl.Cancel, AddressOf ChangeDisplayNameHandler_Cancel
                    Catch
                        'Ignore
                    End Try

                    _changeDisplayNameControl.Close()
                End If

                ' Cleared even when the old overlay was already disposed, so the checks above are
                ' skipped next time.
                _changeDisplayNameControl = Nothing

            End If

            ' Kept hidden while it is added and positioned, and shown only once the handlers are
            ' attached.
            _changeDisplayNameControl = New ChangeDisplayName
            _changeDisplayNameControl.Visible = False
            Controls.Add(_changeDisplayNameControl)
            With _changeDisplayNameControl
                .Dock = DockStyle.None
                .Anchor = AnchorStyles.None
                Try
                    ' Centres the overlay in this control: a width of 800 and an overlay width of
                    ' 300 give x = 400 - 150 = 250. The divisions yield Double values that become
                    ' Integer coordinates; if that fails, the overlay falls back to the top-left
                    ' corner.
                    .Location = New Point((Me.Width / 2) - (_changeDisplayNameControl.Width / 2), (Me.Height / 2) - (_changeDisplayNameControl.Height / 2))
                Catch
                    .Location = New Point(0, 0)
                End Try
            End With
            AddHandler _changeDisplayNameControl.Accept, AddressOf ChangeDisplayNameHandler_Accept
            AddHandler _changeDisplayNameControl.Cancel, AddressOf ChangeDisplayNameHandler_Cancel
            _changeDisplayNameControl.Visible = True
            _changeDisplayNameControl.BringToFront()
            ' Focus moves first to the overlay and then to its text box, and only while this
            ' control may take focus.
            If (_allowedToFocus) Then
                _changeDisplayNameControl.Focus()
            End If
            If (_allowedToFocus) Then
                _changeDisplayNameControl.TextBoxName.Focus()
            End If
            _changeDisplayNameControl.TextBoxName.Text = _lastAXConnectionProperties.FavoriteName
            ' Selecting the prefilled name means typing replaces it rather than appending.
            _changeDisplayNameControl.TextBoxName.SelectAll()
            AllowedToScreenCaptureOrChangeDisplayName = False
        End If

    End Sub

    ''' <summary>
    ''' Stores the new name in the last-used properties and in either the properties control, when
    ''' one exists, or the current properties. It then raises a title bar refresh and detaches both
    ''' handlers, so a later click on the same overlay does nothing.
    ''' </summary>
    Public Sub ChangeDisplayNameHandler_Accept(sender As Object, e As EventArgs)
        _lastAXConnectionProperties.FavoriteName = _changeDisplayNameControl.NewName
        If (PropertiesControl Is Nothing) Then
            _currentAXConnectionProperties.FavoriteName = _changeDisplayNameControl.NewName
        Else
            PropertiesControl.DisplayName = _changeDisplayNameControl.NewName
        End If
        RaiseTitleBarChanged(Nothing)
        Try
            RemoveHandler _changeDisplayNameControl.Accept, AddressOf ChangeDisplayNameHandler_Accept
        Catch
            'Ignore
        End Try

        Try
            RemoveHandler _changeDisplayNameControl.Cancel, AddressOf ChangeDisplayNameHandler_Cancel
        Catch
            'Ignore
        End Try
    End Sub

    ''' <summary>
    ''' Leaves every name unchanged and only detaches both handlers from the overlay.
    ''' </summary>
    Public Sub ChangeDisplayNameHandler_Cancel(sender As Object, e As EventArgs)
        Try
            RemoveHandler _changeDisplayNameControl.Accept, AddressOf ChangeDisplayNameHandler_Accept
        Catch
            'Ignore
        End Try

        Try
            RemoveHandler _changeDisplayNameControl.Cancel, AddressOf ChangeDisplayNameHandler_Cancel
        Catch
            'Ignore
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' With the count starting at 0, the first tick hides the icon, counts 1 to 4 toggle it
    ''' (visible, hidden, visible, hidden) and count 5 stops the timer with the icon left visible.
    ''' </summary>
    Private Sub TimerErrorBlink_Tick(sender As Object, e As EventArgs) Handles TimerErrorBlink.Tick
        If (_errorBlinkCount <= 0) Then
            MultilabelConnectTo.Items("ErrorIcon").Visible = False
        ElseIf (_errorBlinkCount >= 5) Then
            TimerErrorBlink.Stop()
            MultilabelConnectTo.Items("ErrorIcon").Visible = True
        Else
            MultilabelConnectTo.Items("ErrorIcon").Visible = (Not MultilabelConnectTo.Items("ErrorIcon").Visible)
        End If
        _errorBlinkCount += 1
    End Sub

    ''' <summary>
    ''' Counts down once per tick. A count of 3 shows "2 seconds" and then "1 second", and the third
    ''' tick redials through DoConnect(True). A successful connection stops the countdown at any
    ''' point.
    ''' </summary>
    Private Sub TimerRedial_Tick(sender As Object, e As EventArgs) Handles TimerRedial.Tick
        DebugLog.WriteToLogFile("TimerRedial_Tick: Tick.")
        _redialCurrentCount -= 1
        If (IsConnected) Then
            'Timer should be aborted
            TimerRedial.Stop()
        ElseIf (_redialCurrentCount <= 0) Then
            'stop now redial
            TimerRedial.Stop()
            MultilabelConnecting.Items("ReconnectingCover").Visible = False
            MultilabelConnecting.Items("LastResult").Visible = False
            MultilabelConnecting.Items("CancelRedialButton").Visible = False
            MultilabelConnecting.Items("CancelRedialButton").Enabled = False
            If (_isReconnecting) Then
                MultilabelConnecting.Items("ReconnectingText").Text = "Reconnecting.  "
            Else
                MultilabelConnecting.Items("ReconnectingText").Text = "Redialing.  "
            End If
            ' With retry 2 and a maximum of 5 this gives "Attempt 2 of 5."; a maximum of 0 or less
            ' drops the " of" part.
            MultilabelConnecting.Items("ReconnectingText").Text &= "Attempt " & _redialCurrentRetry.ToString & CStr(IIf(_maxRedialTimes > 0, " of " & _maxRedialTimes.ToString, "")) & "."
            DoConnect(True)
        Else
            If (_isReconnecting) Then
                MultilabelConnecting.Items("ReconnectingText").Text = "Reconnecting in "
            Else
                MultilabelConnecting.Items("ReconnectingText").Text = "Redialing in "
            End If
            MultilabelConnecting.Items("ReconnectingText").Text &= _redialCurrentCount.ToString & " seconds.  Attempt " & _redialCurrentRetry.ToString & CStr(IIf(_maxRedialTimes > 0, " of " & _maxRedialTimes.ToString, "")) & "."
        End If
    End Sub

    ''' <summary>
    ''' Stopped before DoConnectTo runs, so the deferred connect happens once per timer start.
    ''' </summary>
    Private Sub TimerConnectToAfterInitialize_Tick(sender As Object, e As EventArgs) Handles TimerConnectToAfterInitialize.Tick
        _statusbarResolutionReadyToCalculate = True
        TimerConnectToAfterInitialize.Stop()
        DoConnectTo()
    End Sub

    ''' <summary>
    ''' An InvalidComObjectException means the COM object behind the ActiveX client is no longer
    ''' usable, so the timer is stopped to avoid failing on every tick; other exceptions are not
    ''' caught here.
    ''' </summary>
    Private Sub TimerStatusStripUpdate_Tick(sender As Object, e As EventArgs) Handles TimerStatusStripUpdate.Tick
        Try
            UpdateToolStripAndMenus(False)
        Catch ex As System.Runtime.InteropServices.InvalidComObjectException
            Try
                TimerStatusStripUpdate.Stop()
            Catch
                'ignore
            End Try
        End Try
    End Sub

    Private Sub RDPControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If (AxMsRdpClientTerminal IsNot Nothing) Then
            ' Blanks the AX client's built-in connecting and disconnected messages.
            AxMsRdpClientTerminal.ConnectingText = ""
            AxMsRdpClientTerminal.DisconnectedText = ""
        End If
    End Sub

#Region "Delete Control"

    ''' <summary>
    ''' The AX client is removed from the panel before it is disposed, and the field is set to
    ''' Nothing so the null checks elsewhere skip it.
    ''' </summary>
    Private Sub RDPControl_Dispose() Handles Me.Disposed
        Try
            PanelTerminal.Controls.Remove(AxMsRdpClientTerminal)
        Catch
            'Ignore
        End Try
        If (AxMsRdpClientTerminal IsNot Nothing) Then
            AxMsRdpClientTerminal.Dispose()
            AxMsRdpClientTerminal = Nothing
        End If
    End Sub

#End Region

#Region "GotFocus"

    ''' <summary>
    ''' Has no Handles clause and sends focus to the same routine used by OnGotFocus.
    ''' </summary>
    Private Sub MultilabelConnectTo_GotFocus(sender As Object, e As EventArgs)
        OnControlFocusedOrActivated()
    End Sub

    Protected Overrides Sub OnGotFocus(e As EventArgs)
        MyBase.OnGotFocus(e)
        OnControlFocusedOrActivated()
    End Sub

#End Region

#Region "Events From AX Control"

    Private Sub RDP_OnRemoteDesktopSizeChange(sender As Object, e As AxMSTSCLib.IMsTscAxEvents_OnRemoteDesktopSizeChangeEvent)
        DebugLog.WriteToLogFile("RDP_OnRemoteDesktopSizeChange: Method entered.")
        _desktopSize.Width = e.width
        _desktopSize.Height = e.height
        ' Caches the remote desktop size and its width-to-height ratio before DoAspectRatioWork
        ' runs. For example, 1920 by 1080 gives about 1.78.
        _desktopAspectRatio = e.width / e.height
        DoAspectRatioWork()
        DebugLog.WriteToLogFile("RDP_OnRemoteDesktopSizeChange: Method exited.")
    End Sub

    ''' <summary>
    ''' Marks a dialog as open, records the warning and disables Cancel while the user answers the
    ''' pop-up, then asks the host to focus this tab.
    ''' </summary>
    Private Sub RDP_OnAuthenticationWarningDisplayed(sender As Object, e As EventArgs)
        DebugLog.WriteToLogFile("RDP_OnAuthenticationWarningDisplayed: Method entered.")
        _isDialogOpen = True
        _history.Add(New ConnectionHistoryItem(_lastAXConnectionProperties.ServerName, "Warning", "User was presented with an authentication warning."))
        MultilabelConnectingCircle.Items("ConnectingText").Text = "Connection warning - See pop-up message box"
        MultilabelConnecting.Items("CancelButton").Enabled = False
        RaiseEvent SetFocusToMeNow(Me, EventArgs.Empty)
        DebugLog.WriteToLogFile("RDP_OnAuthenticationWarningDisplayed: Method exited.")
    End Sub

    Private Sub RDP_OnWarning(sender As Object, e As AxMSTSCLib.IMsTscAxEvents_OnWarningEvent)
        DebugLog.WriteToLogFile("RDP_OnWarning: Method entered.")
        _isDialogOpen = True
        _history.Add(New ConnectionHistoryItem(_lastAXConnectionProperties.ServerName, "Warning", "User was presented with a warning."))
        MultilabelConnectingCircle.Items("ConnectingText").Text = "Connection warning - See pop-up message box"
        MultilabelConnecting.Items("CancelButton").Enabled = False
        RaiseEvent SetFocusToMeNow(Me, EventArgs.Empty)
        DebugLog.WriteToLogFile("RDP_OnWarning: Method exited.")
    End Sub

    ''' <summary>
    ''' Clears the dialog and pre-connecting flags and disables Cancel; unlike the warning handlers,
    ''' it adds no history entry.
    ''' </summary>
    Private Sub RDP_OnFatalError(sender As Object, e As AxMSTSCLib.IMsTscAxEvents_OnFatalErrorEvent)
        DebugLog.WriteToLogFile("RDP_OnFatalError: Method entered.")
        _isDialogOpen = False
        _isPreConnecting = False
        MultilabelConnecting.Items("CancelButton").Enabled = False
        RaiseEvent SetFocusToMeNow(Me, EventArgs.Empty)
        DebugLog.WriteToLogFile("RDP_OnFatalError: Method exited.")
    End Sub

    Private Sub RDP_OnConnecting(sender As Object, e As EventArgs)
        DebugLog.WriteToLogFile("RDP_OnConnecting: Method entered.")
        _isDialogOpen = False
        _connectionState = Enums.RDPConnectionState.Connecting
        _isPreConnecting = False
        _history.Add(New ConnectionHistoryItem(_lastAXConnectionProperties.ServerName, "Connecting", "Attempting to connect."))
        ' The AX client is sized before the animation starts and before the scale and aspect work
        ' runs.
        SetAxControlSize()
        ConnectingAnimationStart(_lastAXConnectionProperties.ServerName, False)
        UpdateToolStripAndMenus(True)
        DoScaleWork()
        DoAspectRatioWork()
        DebugLog.WriteToLogFile("RDP_OnConnecting: Method exited.")
    End Sub

    Private Sub RDP_OnConnected(sender As Object, e As EventArgs)
        DebugLog.WriteToLogFile("RDP_OnConnected: Method entered.")
        _isDialogOpen = False
        Dim settingsArgs As New RDPControlEventArgs_RequestMiscApplicationSettings()
        Dim focusArgs As New RDPControlEventArgs_DoIHaveInputFocus
        PanelTerminal.BackColor = SystemColors.ControlDark
        ' Resets the retry counter so a later redial starts its attempt count afresh.
        _redialCurrentRetry = 0
        TimerDisplayTickleWorkaround.Start()
        ' Brings the AX client forward and hides and disables the cover panel, so the session is
        ' shown in place of the connecting screen.
        AxMsRdpClientTerminal.BringToFront()
        AxMsRdpClientTerminal.Enabled = True
        AxMsRdpClientTerminal.Visible = True
        PanelCoverAxControl.SendToBack()
        PanelCoverAxControl.Visible = False
        PanelCoverAxControl.Enabled = False
        HideConnectTo()
        ConnectingAnimationStop(Enums.RDPConnectionState.Connected)
        _hasEverConnected = True
        _timeConnected = Date.Now
        _connectionState = Enums.RDPConnectionState.Connected
        _isPreConnecting = False
        _isReconnecting = False
        _history.Add(New ConnectionHistoryItem(_lastAXConnectionProperties.ServerName, "Connected", "Successfully connected to computer."))
        ' Handlers fill in the settings object, which decides whether this tab may take focus
        ' after connecting.
        RaiseEvent RequestMiscApplicationSettings(Me, settingsArgs)
        If (settingsArgs.MayIStealFocusAfterConnecting) Then
            RaiseEvent SetFocusToMeNow(Me, EventArgs.Empty)
        End If
        RaiseEvent AddToMRUServers(Me, New RDPControlEventArgs_AddToMRUServers(_lastAXConnectionProperties.ServerName))
        RaiseEvent DoIHaveInputFocus(Me, focusArgs)
        ' Focuses the AX client only if the host reports input focus, focus is allowed and the
        ' client is not already focused.
        If (focusArgs.DoIHaveInputFocus AndAlso _allowedToFocus AndAlso (Not AxMsRdpClientTerminal.Focused)) Then
            AxMsRdpClientTerminal.Focus()
        End If
        DoScaleWork()
        DoAspectRatioWork()
        UpdateToolStripAndMenus(True)
        If (_lastAXConnectionProperties.ScriptEnabledAfterConnected) Then
            ' The engine can return Nothing, an error sentinel or a running thread. For a thread,
            ' the completion delegate is attached.
            _engineThreadAfterConnected = PowerShell.Engine.ExecuteScriptFile(_lastAXConnectionProperties.ScriptAfterConnected, _lastAXConnectionProperties)
            If (_engineThreadAfterConnected IsNot Nothing) Then
                _engineThreadAfterConnected.ThreadFinishedDelegateEvent = AddressOf ScriptFinishedDelegateAfterConnected
                ' Covers a script that finished before the delegate was attached: the delegate is
                ' dropped and the connect dialog is refreshed here.
                If (_engineThreadAfterConnected.IsFinished) Then
                    _engineThreadAfterConnected.ThreadFinishedDelegateEvent = Nothing
                    SetConnectToDialogFromProperties(_lastAXConnectionProperties)
                End If
                ' Checked separately from the finished test, so a missing script is still recorded
                ' in the history.
                If (PowerShell.Engine.EngineThread.IsReferenceErrorSentinel(_engineThreadAfterConnected)) Then
                    _history.Add(New ConnectionHistoryItem(_lastAXConnectionProperties.ServerName, "Script Engine Error", "Unable to execute ""After Connected"" script.  Script missing?"))
                End If
            Else
                _history.Add(New ConnectionHistoryItem(_lastAXConnectionProperties.ServerName, "Script Engine Error", "Unable to execute ""After Connected"" script due to unknown fatal engine error."))
            End If
        End If
        DebugLog.WriteToLogFile("RDP_OnConnected: Method exited.")
    End Sub

#End Region

End Class
