' Handles the RDP ActiveX control's disconnect and built-in auto-reconnect events, and exposes the
' IGenericTerminalProtocol state properties. RDP_OnDisconnected takes one of three paths. A
' failure while still connecting either starts a redial countdown on TimerRedial or raises
' BadConnection. Reason code 2308 with the control's own auto-reconnect enabled starts a
' reconnection countdown. Every other case ends the session, optionally runs an after-disconnected
' script, and calls DoFinalDisconnectionProcedures. The fields _connectionState, _isReconnecting,
' _isReconnectingUsingMSBuiltin and _redialCurrentRetry carry state between these handlers, the
' redial timer and the later connect attempts. RDP_OnAutoReconnecting and RDP_OnAutoReconnected
' set and clear those flags around the ActiveX control's own reconnect.
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.PowerShell
Imports NorveTec.RDTabs.RegionSelector
Imports AxMSTSCLib
Imports RDRCI
Imports NorveTec.RDTabs.PowerShell.Engine.EngineThread
Imports MSTSCLib
Imports System.Runtime.InteropServices
Imports NorveTec.RDTabs.Protocol
Partial Public Class RDPControl
  Inherits System.Windows.Forms.UserControl
  Implements IGenericTerminalProtocol

  ''' <summary>
  ''' Runs on every disconnect of the ActiveX control, including failed connect attempts. Listeners
  ''' get ConnectionStateChanged before the method decides whether to retry, so they see
  ''' Disconnected or DisconnectedError even when a redial follows.
  ''' </summary>
  Private Sub RDP_OnDisconnected(ByVal sender As Object, ByVal e As IMsTscAxEvents_OnDisconnectedEvent)

    AppSettings.DebugLog.WriteToLogFile("RDP_OnDisconnected: Method entered.")

    ' A running after-connected script is cancelled. A finished or absent script engine thread is
    ' left as it is.
    _isDialogOpen = False

    If Not _engineThreadAfterConnected Is Nothing Then

      If _engineThreadAfterConnected.IsRunning Then

        _engineThreadAfterConnected.Cancel()

      End If

    End If

    _isPreConnecting = False
    ' IsDisconnecting reads TimerDisconnect.Enabled, so stopping the timer here makes
    ' IsDisconnecting report False from now on.
    TimerDisconnect.Stop()
    PanelTerminal.BackColor = SystemColors.Window

    Dim requestErrorReason As String = ""

    ' This is set on every path, including ones that go on to redial.
    _hasEverDisconnected = True

    PanelCoverAxControl.BringToFront()

    ' The control's own error text is requested only on AX4 or newer. If GetErrorDescription
    ' throws, the reason is built with empty extra text and disconnect handling continues.
    If RDPVersion >= Enums.RDPVersionType.AX4 Then
      Try

        ' Append MS error description to results
        requestErrorReason = Me.DisconnectionErrorCodeToString(e.discReason, AxMsRdpClientTerminal.GetErrorDescription(e.discReason, 0))

      Catch ex As Exception

        requestErrorReason = Me.DisconnectionErrorCodeToString(e.discReason, "")

      End Try
    Else

      requestErrorReason = Me.DisconnectionErrorCodeToString(e.discReason, "")

    End If

    If Me.IsDisconnectionCodeAnError(e.discReason) = True Then

      RaiseEvent ConnectionStateChanged(Me, New RDPControlEventArgs_ConnectionStateChanged(RDPControlEventArgs_ConnectionStateChanged.RDPConnectionStates.DisconnectedError))

    Else

      RaiseEvent ConnectionStateChanged(Me, New RDPControlEventArgs_ConnectionStateChanged(RDPControlEventArgs_ConnectionStateChanged.RDPConnectionStates.Disconnected))

    End If

    ' Any open region selection overlay is closed and released so it does not outlive the session.
    If (Not _regionSelectionControl Is Nothing AndAlso Not _regionSelectionControl.IsDisposed) Then

      _regionSelectionControl.Close()
      _regionSelectionControl = Nothing

    End If

    If (Not _changeDisplayNameControl Is Nothing AndAlso Not _changeDisplayNameControl.IsDisposed) Then

      ' The handlers are detached before Close, each in its own Try, so a failed RemoveHandler
      ' does not stop the other removal or the close.
      Try
        RemoveHandler _changeDisplayNameControl.Accept, AddressOf ChangeDisplayNameHandler_Accept
      Catch
      End Try
      Try
        RemoveHandler _changeDisplayNameControl.Cancel, AddressOf ChangeDisplayNameHandler_Cancel
      Catch
      End Try

      _changeDisplayNameControl.Close()
      _changeDisplayNameControl = Nothing

    End If

    ' Sometimes the server will throw us off the ship.  Only try reconnecting in this case (since OnConnected or OnReassignSucceed mean we should already be back from a drop).
    If _connectionState = Enums.RDPConnectionState.Connecting AndAlso Not _isCancelling AndAlso Not _isReconnectingUsingMSBuiltin Then

      ' The connect attempt failed, or a reconnect was dropped before it finished. The reason is
      ' recorded with an error flag taken from the disconnect code.
      Me.SetDisconnectReason(requestErrorReason, "Unable to Connect", Me.IsDisconnectionCodeAnError(e.discReason))

      Dim args As New RDPControlEventArgs_RequestMiscApplicationSettings

      RaiseEvent RequestMiscApplicationSettings(Me, args)

      ' The host supplies the delay and attempt limit. A reconnect after a lost session uses the
      ' reconnection settings, and a plain connect failure uses the redial settings. The label
      ' prefix is set to match.
      If _isReconnecting Then

        MultilabelConnecting.Items("ReconnectingText").Text = "Reconnecting in "
        _redialCurrentCount = Convert.ToInt32(args.ReconnectionDelay)
        _maxRedialTimes = Convert.ToInt32(args.ReconnectionTimes)

      Else

        MultilabelConnecting.Items("ReconnectingText").Text = "Redialing in "
        _redialCurrentCount = Convert.ToInt32(args.RedialDelay)
        _maxRedialTimes = Convert.ToInt32(args.RedialTimes)

      End If

      ' A retry happens when the connection allows auto-redial and the code permits redial. It
      ' also happens when a reconnect is under way and the code counts as an error.
      If (_lastAXConnectionProperties.AutoRedial AndAlso IsDisconnectionCodeAllowingRedial(e.discReason)) OrElse (_isReconnecting AndAlso IsDisconnectionCodeAnError(e.discReason)) Then

        ' A maximum of 0 means no limit. Example: max 3, delay 10, retry 2 gives retry 3 and the
        ' text "Redialing in 10 seconds.  Attempt 3 of 3.". On the next failure 3 < 3 is false, so
        ' control falls through to BadConnection.
        If _maxRedialTimes = 0 OrElse _redialCurrentRetry < _maxRedialTimes Then

          ' With no limit the counter could otherwise overflow, so it stops at Int32.MaxValue.
          If _redialCurrentRetry < Int32.MaxValue Then
            _redialCurrentRetry += 1
          End If

          MultilabelConnecting.Items("ReconnectingText").Text = MultilabelConnecting.Items("ReconnectingText").Text & _redialCurrentCount.ToString & " seconds.  Attempt " & _redialCurrentRetry.ToString & CStr(IIf(_maxRedialTimes > 0, " of " & _maxRedialTimes.ToString, "")) & "."

          MultilabelConnecting.Items("ReconnectingCover").Visible = True
          MultilabelConnecting.Items("LastResult").Visible = True
          MultilabelConnecting.Items("ReconnectingText").Visible = True

          MultilabelConnecting.Items("CancelRedialButton").Visible = True
          MultilabelConnecting.Items("CancelRedialButton").Enabled = True

          MultilabelConnecting.Visible = True
          MultilabelConnecting.Enabled = True

          MultilabelConnecting.BringToFront()

          PanelCoverAxControl.Enabled = True
          PanelCoverAxControl.Visible = True
          PanelCoverAxControl.BringToFront()

          If _allowedToFocus = True Then
            MultilabelConnecting.Focus()
          End If

          ' TimerRedial drives the countdown. Exit Sub also skips the shared tail below, so the
          ' terminal is not shrunk and the menus are not refreshed on this path.
          TimerRedial.Start()

          Exit Sub

        End If

      End If

      ' Retries are used up or not allowed. The connecting animation stops, the host gets
      ' BadConnection, and final procedures reset _redialCurrentRetry to 0.
      ConnectingAnimationStop()
      MultilabelConnecting.Items("ReconnectingText").Visible = False

      RaiseEvent BadConnection(Me, New RDPControlEventArgs_BadConnection(_lastAXConnectionProperties.ServerName, e.discReason, requestErrorReason))

      DoFinalDisconnectionProcedures()

    ElseIf _useRDTabsAutoReconnect AndAlso e.discReason = 2308 AndAlso _lastAXConnectionProperties.AutoReconnect Then

      ' The session dropped with code 2308 while this control's own auto-reconnect is on. Unlike
      ' the redial path, no attempt limit is checked before counting the attempt.
      Dim args As New RDPControlEventArgs_RequestMiscApplicationSettings

      RaiseEvent RequestMiscApplicationSettings(Me, args)

      SetDisconnectReason(vbNewLine & "Remote session was lost at " & Date.Now.ToString & ".", "Disconnected - Attempting to Reconnect")
      _redialCurrentCount = Convert.ToInt32(args.ReconnectionDelay)
      _maxRedialTimes = Convert.ToInt32(args.ReconnectionTimes)

      _redialCurrentRetry += 1
      ' With _isReconnecting set, a later failed attempt made while Connecting takes the first
      ' branch. That branch then uses the reconnection delay and limit and retries on any error
      ' code.
      _isReconnecting = True

      MultilabelConnecting.Items("ReconnectingText").Text = "Reconnecting in "
      MultilabelConnecting.Items("ReconnectingText").Text = MultilabelConnecting.Items("ReconnectingText").Text & _redialCurrentCount.ToString & " seconds.  Attempt " & _redialCurrentRetry.ToString & CStr(IIf(_maxRedialTimes > 0, " of " & _maxRedialTimes.ToString, "")) & "."
      MultilabelConnecting.Items("ReconnectingCover").Visible = True
      MultilabelConnecting.Items("LastResult").Visible = True
      MultilabelConnecting.Items("ReconnectingText").Visible = True
      MultilabelConnecting.Items("CancelRedialButton").Visible = True
      MultilabelConnecting.Items("CancelRedialButton").Enabled = True

      MultilabelConnecting.Visible = True
      MultilabelConnecting.Enabled = True
      MultilabelConnecting.BringToFront()

      PanelCoverAxControl.Enabled = True
      PanelCoverAxControl.Visible = True
      PanelCoverAxControl.BringToFront()

      If _allowedToFocus = True Then
        MultilabelConnecting.Focus()
      End If

      TimerRedial.Start()

    Else

      ' This is a normal or final disconnect. All reconnect flags are cleared so a later connect
      ' starts fresh and IsConnecting returns False.
      DisconnectedPanelCleanup()
      MultilabelConnecting.Items("ReconnectingCover").Visible = False
      _isReconnecting = False
      _isReconnectingUsingMSBuiltin = False
      _isPreConnecting = False

      _connectionState = Enums.RDPConnectionState.Disconnected

      ' The title becomes "Session Terminated Unexpectedly" for error codes and "Disconnected"
      ' otherwise, and only error codes start the error blink.
      SetDisconnectReason("Remote session was closed at " & Date.Now.ToString & "." & vbNewLine & vbNewLine & requestErrorReason, IIf(IsDisconnectionCodeAnError(e.discReason), "Session Terminated Unexpectedly", "Disconnected"), Me.IsDisconnectionCodeAnError(e.discReason))

      ' When the after-disconnected script is enabled, finalisation depends on the script. The
      ' titlebar is updated first because the script may keep the control in this state for a
      ' while.
      If _lastAXConnectionProperties.ScriptEnabledAfterDisconnected Then

        UpdateTitlebar()

        _engineThreadAfterDisconnected = Engine.ExecuteScriptFile(_lastAXConnectionProperties.ScriptAfterDisconnected, _lastAXConnectionProperties)

        If Not _engineThreadAfterDisconnected Is Nothing Then

          ' The delegate is attached before IsFinished is checked. If the thread has already
          ' finished, the delegate is cleared and this method finalises itself. Otherwise it shows
          ' a status text and does not call DoFinalDisconnectionProcedures.
          _engineThreadAfterDisconnected.ThreadFinishedDelegateEvent = AddressOf ScriptFinishedDelegateAfterDisconnected

          If _engineThreadAfterDisconnected.IsFinished Then

            _engineThreadAfterDisconnected.ThreadFinishedDelegateEvent = Nothing

            SetConnectToDialogFromProperties(_lastAXConnectionProperties)

            DoFinalDisconnectionProcedures()

          Else

            MultilabelConnecting.Items("DisconnectingText").Text = "Running script after disconnecting..."

          End If

          ' The sentinel check runs whether or not the thread had finished, so a missing script
          ' file is always logged to history.
          If IsReferenceErrorSentinel(_engineThreadAfterDisconnected) = True Then
            _history.Add(New ConnectionHistoryItem(_lastAXConnectionProperties.ServerName, "Script Engine Error", "Unable to execute ""After Disconnected"" script.  Script missing?"))
          End If

        Else

          ' If the engine returned no thread at all, the control is finalised at once so it does
          ' not stay stuck in the disconnecting view.
          _history.Add(New ConnectionHistoryItem(_lastAXConnectionProperties.ServerName, "Script Engine Error", "Unable to execute ""After Disconnected"" script due to unknown fatal engine error."))

          DoFinalDisconnectionProcedures()

        End If

      Else

        DoFinalDisconnectionProcedures()

      End If

    End If

    ' The ActiveX control is parked as a 10 by 10 control at the panel origin while disconnected.
    ' Scaling and aspect ratio are then recomputed from that state.
    AxMsRdpClientTerminal.Left = 0
    AxMsRdpClientTerminal.Top = 0
    AxMsRdpClientTerminal.Width = 10
    AxMsRdpClientTerminal.Height = 10

    Me.UpdateToolStripAndMenus(True)

    DoScaleWork()
    DoAspectRatioWork()

    AppSettings.DebugLog.WriteToLogFile("RDP_OnDisconnected: Method exited.")

  End Sub

  ''' <summary>
  ''' Raised when the ActiveX control starts its own reconnect. Setting
  ''' _isReconnectingUsingMSBuiltin makes RDP_OnDisconnected skip its redial branch if this attempt
  ''' is dropped. Returning autoReconnectContinueAutomatic lets the control keep retrying by itself.
  ''' </summary>
  Private Function RDP_OnAutoReconnecting(ByVal sender As Object, ByVal e As IMsTscAxEvents_OnAutoReconnectingEvent) As AutoReconnectContinueState

    AppSettings.DebugLog.WriteToLogFile("RDP_OnAutoReconnecting: Method entered.")

    _isPreConnecting = False
    Dim titleStyles As New RDPControlEventArgs_RequestTitleBarStyles

    Dim td As New TitleXlate.TitleData(_lastAXConnectionProperties.FavoriteName, _lastAXConnectionProperties.ServerName, _lastAXConnectionProperties.UserName, _lastAXConnectionProperties.RDPPort, _lastAXConnectionProperties.AuthenticationLevel)

    _connectionState = Enums.RDPConnectionState.Connecting
    _isReconnecting = True
    _isReconnectingUsingMSBuiltin = True

    ' The host fills titleStyles through this event. TitleXlate.Parse then formats the Connecting
    ' style with the connection's data, limited to MaxLength.
    RaiseEvent RequestTitleBarStyles(Me, titleStyles)

    RaiseEvent TitleBarChanged(Me, New RDPControlEventArgs_TitleBarChanged(TitleXlate.Parse(titleStyles.Connecting, td, titleStyles.MaxLength)))

    RaiseEvent ConnectionStateChanged(Me, New RDPControlEventArgs_ConnectionStateChanged(RDPControlEventArgs_ConnectionStateChanged.RDPConnectionStates.Connecting))

    Me.UpdateToolStripAndMenus(True)

    DoScaleWork()
    DoAspectRatioWork()

    AppSettings.DebugLog.WriteToLogFile("RDP_OnAutoReconnecting: Method exited.")

    Return AutoReconnectContinueState.autoReconnectContinueAutomatic

  End Function

  ''' <summary>
  ''' The built-in reconnect succeeded, so the state returns to Connected and both reconnect flags
  ''' are cleared. A later disconnect is then treated as a new event.
  ''' </summary>
  Private Sub RDP_OnAutoReconnected(ByVal sender As Object, ByVal e As EventArgs)

    AppSettings.DebugLog.WriteToLogFile("RDP_OnAutoReconnected: Method entered.")

    Dim titleStyles As New RDPControlEventArgs_RequestTitleBarStyles

    Dim td As New TitleXlate.TitleData(_lastAXConnectionProperties.FavoriteName, _lastAXConnectionProperties.ServerName, _lastAXConnectionProperties.UserName, _lastAXConnectionProperties.RDPPort, _lastAXConnectionProperties.AuthenticationLevel)

    RaiseEvent RequestTitleBarStyles(Me, titleStyles)

    _connectionState = Enums.RDPConnectionState.Connected
    _isReconnecting = False
    _isReconnectingUsingMSBuiltin = False

    RaiseEvent TitleBarChanged(Me, New RDPControlEventArgs_TitleBarChanged(TitleXlate.Parse(titleStyles.Connected, td, titleStyles.MaxLength)))

    RaiseEvent ConnectionStateChanged(Me, New RDPControlEventArgs_ConnectionStateChanged(RDPControlEventArgs_ConnectionStateChanged.RDPConnectionStates.Connected))

    Me.UpdateToolStripAndMenus(True)
    AppSettings.DebugLog.WriteToLogFile("RDP_OnAutoReconnected: Method exited.")

  End Sub

  ''' <summary>
  ''' Writes the reason to both overlay panels and to history. An error resets the blink counter to
  ''' 0 and starts TimerErrorBlink. An empty title falls back to "Disconnected".
  ''' </summary>
  Private Sub SetDisconnectReason(ByVal message As String, Optional ByVal title As String = "", Optional ByVal isError As Boolean = False)

    If isError = True Then
      _errorBlinkCount = 0
      MultilabelConnectTo.Items("ErrorIcon").Visible = True
      TimerErrorBlink.Start()
    End If

    If title.Length > 0 Then

      MultilabelConnectTo.Items("Title").Text = title

    Else

      MultilabelConnectTo.Items("Title").Text = "Disconnected"

    End If

    MultilabelConnectTo.Items("Message").Text = message
    MultilabelConnecting.Items("LastResult").Text = message

    ' Log it
    _history.Add(New ConnectionHistoryItem(_lastAXConnectionProperties.ServerName, "Disconnected", message))

  End Sub

  ''' <summary>
  ''' Asks the host for title styles through RequestTitleBarStyles, then sends the formatted
  ''' Disconnected style back through TitleBarChanged.
  ''' </summary>
  Private Sub UpdateTitlebar()

    Dim titleStyles As New RDPControlEventArgs_RequestTitleBarStyles

    Dim td As New TitleXlate.TitleData(_lastAXConnectionProperties.FavoriteName, _lastAXConnectionProperties.ServerName, _lastAXConnectionProperties.UserName, _lastAXConnectionProperties.RDPPort, _lastAXConnectionProperties.AuthenticationLevel)

    RaiseEvent RequestTitleBarStyles(Me, titleStyles)

    RaiseEvent TitleBarChanged(Me, New RDPControlEventArgs_TitleBarChanged(TitleXlate.Parse(titleStyles.Disconnected, td, titleStyles.MaxLength)))

  End Sub

  ''' <summary>
  ''' Shared end point for every path that stops retrying. It resets the retry counter, hides the
  ''' connecting overlay behind the cover panel, shows the connect-to view and marks the state
  ''' Disconnected.
  ''' </summary>
  Private Sub DoFinalDisconnectionProcedures()

    Dim args As New RDPControlEventArgs_RequestMiscApplicationSettings

    _redialCurrentRetry = 0

    PanelCoverAxControl.Enabled = True
    PanelCoverAxControl.Visible = True

    PanelCoverAxControl.BringToFront()

    MultilabelConnecting.SendToBack()
    MultilabelConnecting.Enabled = False
    MultilabelConnecting.Visible = False

    ShowConnectTo()

    _connectionState = Enums.RDPConnectionState.Disconnected
    _isPreConnecting = False
    Me.UpdateToolStripAndMenus(True)

    StatusBarVisible = True

    ' The ActiveX control is disabled so input does not reach it while the cover panel is shown.
    AxMsRdpClientTerminal.Enabled = False

    ' Settings are requested after the state is already Disconnected. Closing on disconnect then
    ' skips the titlebar update and the Reconnect menu text.
    RaiseEvent RequestMiscApplicationSettings(Me, args)

    If args.AutomaticallyCloseOnDisconnection = True Then

      Me.CallClose()

    Else

      ' Set the titlebar to a disconnected look and send it to the user.
      UpdateTitlebar()

      DoConnectTo()
      ReconnectToolStripMenuItem.Text = "&Reconnect to " & _lastAXConnectionProperties.ServerName

    End If

  End Sub

  ''' <summary>
  ''' The hue comes from the live properties editor when there is one, otherwise from the last
  ''' connection properties. It is -1 when neither exists.
  ''' </summary>
  Public ReadOnly Property CurrentTabColorHue() As Integer Implements IGenericTerminalProtocol.CurrentTabColorHue

    Get

      If Not PropertiesControl Is Nothing Then

        Return PropertiesControl.BaseHue

      Else

        If Not _lastAXConnectionProperties Is Nothing Then

          Return _lastAXConnectionProperties.TabColorHue

        Else

          Return -1

        End If

      End If

    End Get

  End Property
  Public ReadOnly Property ConnectionGUID As String Implements IGenericTerminalProtocol.ConnectionGUID

    Get
      Return _connectionGUID.ToString
    End Get

  End Property

  Public Property AllowedToFocus As Boolean Implements IGenericTerminalProtocol.AllowedToFocus

    Get
      Return _allowedToFocus
    End Get
    Set(value As Boolean)
      _allowedToFocus = value
    End Set

  End Property

  ''' <summary>
  ''' Changing the forced scaled view recomputes scaling and aspect ratio at once.
  ''' </summary>
  Public Property ForceScaledView As Boolean Implements IGenericTerminalProtocol.ForceScaledView

    Get
      Return _forceScaledView
    End Get
    Set(value As Boolean)
      _forceScaledView = value
      DoScaleWork()
      DoAspectRatioWork()
    End Set

  End Property


  ''' <summary>
  ''' Both this setter and StatusBarVisible store their value and call DoStatusBarWork, which
  ''' combines the two flags.
  ''' </summary>
  Public Property ForceStatusBarInvisible As Boolean Implements IGenericTerminalProtocol.ForceStatusBarInvisible

    Get
      Return _forceStatusBarInvisible
    End Get
    Set(value As Boolean)
      _forceStatusBarInvisible = value
      DoStatusBarWork()
    End Set

  End Property

  Public Property StatusBarVisible As Boolean Implements IGenericTerminalProtocol.StatusBarVisible

    Get
      Return _statusBarVisibility
    End Get
    Set(value As Boolean)
      _statusBarVisibility = value
      DoStatusBarWork()
    End Set

  End Property

  Public ReadOnly Property HasEverConnected As Boolean Implements IGenericTerminalProtocol.HasEverConnected

    Get

      Return _hasEverConnected

    End Get

  End Property

  Public Property DisableMRUUpdating As Boolean Implements IGenericTerminalProtocol.DisableMRUUpdating

    Get

      Return _disableMRUUpdating

    End Get
    Set(value As Boolean)

      _disableMRUUpdating = value

    End Set

  End Property

  ''' <summary>
  ''' Menus are refreshed so screen capture and rename items follow the new permission.
  ''' </summary>
  Public Property AllowedToScreenCaptureOrChangeDisplayName As Boolean Implements IGenericTerminalProtocol.AllowedToScreenCaptureOrChangeDisplayName

    Get
      Return _allowedToScreenCaptureOrChangeDisplayName
    End Get
    Set(value As Boolean)
      _allowedToScreenCaptureOrChangeDisplayName = value
      UpdateToolStripAndMenus(True)
    End Set

  End Property

  Public ReadOnly Property CurrentConnectionState As Enums.RDPConnectionState Implements IGenericTerminalProtocol.CurrentConnectionState

    Get

      Return _connectionState

    End Get

  End Property

  ''' <summary>
  ''' Requires the ActiveX control to report a connection and the internal state to be Connected.
  ''' Before any connection has been made, and if the ActiveX host is in an invalid state, this
  ''' returns False.
  ''' </summary>
  Public ReadOnly Property IsConnected As Boolean Implements IGenericTerminalProtocol.IsConnected

    Get

      If Not AxMsRdpClientTerminal Is Nothing AndAlso HasEverConnected Then

        Try

          Return (AxMsRdpClientTerminal.Connected > 0) And (_connectionState = Enums.RDPConnectionState.Connected)

        Catch ex As AxHost.InvalidActiveXStateException

          Return False

        End Try

      Else

        Return False

      End If

    End Get

  End Property

  ''' <summary>
  ''' This is True during pre-connect and reconnect phases as well, even when _connectionState is
  ''' not Connecting.
  ''' </summary>
  Public ReadOnly Property IsConnecting As Boolean Implements IGenericTerminalProtocol.IsConnecting

    Get

      If Not AxMsRdpClientTerminal Is Nothing Then

        Return (_connectionState = Enums.RDPConnectionState.Connecting OrElse _isPreConnecting OrElse _isReconnecting)

      Else

        Return False

      End If

    End Get

  End Property

  ''' <summary>
  ''' This is True only while TimerDisconnect runs and the ActiveX control still reports a
  ''' connection.
  ''' </summary>
  Public ReadOnly Property IsDisconnecting As Boolean Implements IGenericTerminalProtocol.IsDisconnecting

    Get

      If Not AxMsRdpClientTerminal Is Nothing Then

        Return (TimerDisconnect.Enabled And (AxMsRdpClientTerminal.Connected > 0))

      Else

        Return False

      End If

    End Get

  End Property

  ''' <summary>
  ''' Shadows hides any inherited member named RDPVersion. Callers get the detected client version
  ''' stored in _RDPVersion.
  ''' </summary>
  Public Shadows ReadOnly Property RDPVersion As Enums.RDPVersionType Implements IGenericTerminalProtocol.RDPVersion

    Get

      Return _RDPVersion

    End Get

  End Property

  Public ReadOnly Property RDPVersionString As String Implements IGenericTerminalProtocol.RDPVersionString

    Get

      Return _RDPVersionString

    End Get

  End Property

  Public WriteOnly Property InlineAutoComplete As Boolean Implements IGenericTerminalProtocol.InlineAutoComplete

    Set(value As Boolean)

      If Not Me.PropertiesControl Is Nothing Then
        PropertiesControl.InlineAutoComplete = value
      End If

    End Set

  End Property

  ''' <summary>
  ''' This and the following state properties mirror the current Enabled or Text values of the menu
  ''' items, which UpdateToolStripAndMenus maintains.
  ''' </summary>
  Public ReadOnly Property SaveToFavoritesState As Boolean Implements IGenericTerminalProtocol.SaveToFavoritesState

    Get

      Return SaveToFavoritesToolStripMenuItem.Enabled

    End Get

  End Property

  Public ReadOnly Property ReconnectState As Boolean Implements IGenericTerminalProtocol.ReconnectState

    Get

      Return ReconnectToolStripMenuItem.Enabled

    End Get

  End Property

  Public ReadOnly Property DisconnectState As Boolean Implements IGenericTerminalProtocol.DisconnectState

    Get

      Return DisconnectToolStripMenuItem.Enabled

    End Get

  End Property

  Public ReadOnly Property ReconnectStateText As String Implements IGenericTerminalProtocol.ReconnectStateText

    Get

      Return ReconnectToolStripMenuItem.Text

    End Get

  End Property

  Public ReadOnly Property ShouldBeCached As Boolean Implements IGenericTerminalProtocol.ShouldBeCached

    Get

      Return True

    End Get

  End Property

  ''' <summary>
  ''' Hiding with SuspendBackgroundNetworkTraffic moves the ActiveX control out of PanelTerminal
  ''' into a parking control and minimises its window. Showing the control restores it and puts it
  ''' back in the panel.
  ''' </summary>
  Public Property TerminalVisibility As Boolean Implements IGenericTerminalProtocol.TerminalVisibility

    Get

      Return _terminalVisibility

    End Get

    Set(value As Boolean)

      ' As a Static local, the parking control keeps its contents between calls of this setter.
      Static unusedControlCache As New Control()

      _terminalVisibility = value

      If value = True Then

        ShowWindow(AxMsRdpClientTerminal.Handle, ShowWindowCommands.SW_RESTORE)
        Me.SetAxControlSize()
        Me.DoAspectRatioWork()

        ' The control is re-added with layout suspended. Dock, padding and margin are reset so the
        ' size set above is not overridden by docking.
        If unusedControlCache.Controls.Contains(AxMsRdpClientTerminal) Then

          PanelTerminal.SuspendLayout()
          AxMsRdpClientTerminal.SuspendLayout()
          unusedControlCache.Controls.Remove(AxMsRdpClientTerminal)
          PanelTerminal.Controls.Add(Me.AxMsRdpClientTerminal)
          AxMsRdpClientTerminal.Dock = DockStyle.None
          AxMsRdpClientTerminal.Padding = New Padding(0, 0, 0, 0)
          AxMsRdpClientTerminal.Margin = New Padding(0, 0, 0, 0)
          AxMsRdpClientTerminal.ResumeLayout()
          PanelTerminal.ResumeLayout()

        End If

        ' The terminal comes to the front only when connected. Otherwise the cover panels stay on
        ' top of it.
        If Me.IsConnected Then

          AxMsRdpClientTerminal.BringToFront()

        Else

          AxMsRdpClientTerminal.SendToBack()

        End If

        ' Assigning the stored value to itself reruns DoStatusBarWork for the shown terminal.
        StatusBarVisible = _statusBarVisibility

      Else

        ' Without SuspendBackgroundNetworkTraffic, hiding only records the flag and leaves the
        ' control in place and unminimised.
        If _lastAXConnectionProperties.SuspendBackgroundNetworkTraffic Then

          If PanelTerminal.Controls.Contains(AxMsRdpClientTerminal) Then

            PanelTerminal.Controls.Remove(AxMsRdpClientTerminal)
            unusedControlCache.Controls.Add(AxMsRdpClientTerminal)

          End If

          ShowWindow(AxMsRdpClientTerminal.Handle, ShowWindowCommands.SW_MINIMIZE)

        End If

      End If

    End Set

  End Property

End Class
