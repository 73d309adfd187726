Imports NorveTec.RDTabs.ConnectionProperties.TitleXlate
Imports NorveTec.RDTabs.ConnectionProperties.Enums
Imports NorveTec.RDTabs.ConnectionProperties
Imports System.ComponentModel
Partial Public Class RDPControl : Inherits System.Windows.Forms.UserControl : Implements Protocol.IGenericTerminalProtocol

    '-- "Is in progress" tracking variables
    '-- Is "LOCKED/WAITING FOR USER INPUT" tracking

    '-- AXRDP Control and related variables/constants 
    ' ** This is Dimmed outside of the InitAXControl() method so that I can refer to it 
    ' ** outside of a With...End With block if needed.

    '-- CONSTRUCTOR
    Public Sub New(properties As RDPConnectionProperties, Optional isNewTab As Boolean = True, Optional rdpType As RDPVersionType = RDPVersionType.NotAvailable, Optional connect As Boolean = False)
        Me.New(False, rdpType)
        Reset(properties, isNewTab)
    End Sub

    '-- Creates the RDP control, including it's initial location, and enables it.
    Private Sub InitAXControl()
        ' The Finally block always removes the control from PanelTerminal. After this runs the
        ' control is detached, and ResumeTimersAndRDP adds it back.
        Const initialOffset As Integer = 0
        Try
            With New ComponentResourceManager(GetType(RDPControl))
                '-- Create the control.
                DirectCast(AxMsRdpClientTerminal, System.ComponentModel.ISupportInitialize).[BeginInit]()
                ' The initial ActiveX state is loaded from this class's resources. It must be set
                ' between BeginInit and EndInit.
                AxMsRdpClientTerminal.OcxState = CType(.GetObject("AxMsRdpClientTerminal.OcxState"), System.Windows.Forms.AxHost.State)
                AxMsRdpClientTerminal.Dock = System.Windows.Forms.DockStyle.None
                AxMsRdpClientTerminal.Left = initialOffset
                AxMsRdpClientTerminal.Top = initialOffset
                AxMsRdpClientTerminal.Width = 500
                AxMsRdpClientTerminal.Height = 500
                AxMsRdpClientTerminal.Padding = New Padding(0)
                AxMsRdpClientTerminal.Margin = New Padding(0)
                Me.PanelTerminal.Controls.Add(AxMsRdpClientTerminal)
                DirectCast(AxMsRdpClientTerminal, System.ComponentModel.ISupportInitialize).[EndInit]()
                AxMsRdpClientTerminal.BringToFront()
                ShowConnectTo()
                '-- Set a few properties
                Try
                    ' A failure to set this is ignored so that initialization continues.
                    AxMsRdpClientTerminal.AdvancedSettings.allowBackgroundInput = 1
                Catch
                End Try
                AxMsRdpClientTerminal.Enabled = False 'This ensures the user's initial key strokes don't get lost!
                Try
                    ' The built-in automatic reconnect is turned off. A failure here is also
                    ' ignored.
                    AxMsRdpClientTerminal.AdvancedSettings2.EnableAutoReconnect = False
                Catch
                End Try
            End With
        Finally
            Try
                Me.PanelTerminal.Controls.Remove(AxMsRdpClientTerminal)
            Catch
            End Try
        End Try
    End Sub

    Public Sub Reset(properties As RDPConnectionProperties, Optional isConnectionNew As Boolean = True) Implements Protocol.IGenericTerminalProtocol.Reset
        ' While a dialog is open the whole reset is skipped silently, and nothing is disconnected
        ' or raised.
        If Not _isDialogOpen Then
            Dim debugLog As New AppSettings.DebugLog.ExceptionLogBuilder
            Try
                '-- Start log
                debugLog.AppendLine("RDPControl.Reset: METHOD ENTERED.")

                '-- Initialize variables
                debugLog.AppendLine("RDPControl.Reset: Initialize variables.")
                ' A new connection gets a blank title with port 3389 and the default
                ' authentication level. A repeated connection reuses the names, port and level
                ' from properties.
                Dim myData As New TitleData((If(isConnectionNew, "", properties.FavoriteName)), (If(isConnectionNew, "", properties.ServerName)), (If(isConnectionNew, "", properties.UserName)), (If(isConnectionNew, 3389, properties.RDPPort)), (If(isConnectionNew, RDPAuthLevel.Attempt, properties.AuthenticationLevel)))

                '-- Disconnect if there's an active connection (and the control to be reset is not a freshly initialized control)
                '   Wait for disconnection, but for no longer than a certain amount of time, and resume any events as necessary.
                debugLog.AppendLine("RDPControl.Reset: Checking to see if RDP control is already connected.")
                ' AxMsRdpClientTerminal is late-bound, so Connected is read as a number and any
                ' value above zero counts as connected.
                If AxMsRdpClientTerminal.Connected > 0 Then
                    '-- Is connected
                    debugLog.AppendLine("RDPControl.Reset: RDP control is connected.  Attempting disconnect.")
                    DoDisconnect()
                    ' This loop has no timeout of its own. It ends only when Connected drops to
                    ' zero or when _disconnectTimedOut becomes True. DoEvents must stay
                    ' in the loop, because disconnect events are handled only while messages are
                    ' pumped.
                    While AxMsRdpClientTerminal.Connected > 0
                        System.Windows.Forms.Application.DoEvents()
                        If _disconnectTimedOut Then
                            ' This is caught below and wrapped again with the breadcrumb log, so
                            ' callers see it as the inner exception.
                            Throw New RDPRecoverableErrorException(New RDPDisconnectionTimeoutException("The system timed out while waiting for the RDP ActiveX control to properly disconnect and clean up resources."), Me)
                        End If
                        Threading.Thread.Sleep(10)
                    End While
                Else
                    '-- Not connected.
                    debugLog.AppendLine("RDPControl.Reset: RDP control is disconnected.")
                End If

                '-- Reset state
                debugLog.AppendLine("RDPControl.Reset: Stopping connecting animation.")
                ' The animation is stopped before the state fields are cleared, which puts the tab
                ' into the Disconnected state first.
                ConnectingAnimationStop(RDPConnectionState.Disconnected)
                debugLog.AppendLine("RDPControl.Reset: Reset state.")
                _connectionState = RDPConnectionState.Disconnected
                _isReconnecting = False
                _isReconnectingUsingMSBuiltin = False
                _isCancelling = False
                _timeConnected = New Date
                _timeSpanConnected = New TimeSpan
                _isNewConnection = isConnectionNew
                _hasEverConnected = False
                _hasEverDisconnected = False
                _statusbarResolutionReadyToCalculate = False
                _statusbarResolutionWidth = 0
                _statusbarResolutionHeight = 0
                _statusbarResolutionBitDepth = 0
                _pcSelectedTab = 0
                _pcFocusedControl = String.Empty
                _forceStatusBarInvisible = False
                _forceScaledView = False
                _allowedToFocus = True
                debugLog.AppendLine("RDPControl.Reset: Raise ConnectionStateChanged.")
                ' This is raised even when the control was already disconnected, so the host
                ' always receives the reset state.
                RaiseEvent ConnectionStateChanged(Me, New RDPControlEventArgs_ConnectionStateChanged(RDPControlEventArgs_ConnectionStateChanged.RDPConnectionStates.Disconnected))

                '-- Raise TSGatewayDisableWarning Event
                debugLog.AppendLine("RDPControl.Reset: Checking to see if remote desktop gateway is supported.")
                ' The warning is raised when the version is below Windows7 or when
                ' GatewayIsSupported is zero. AndAlso skips reading TransportSettings2 on older
                ' versions.
                If Not (_RDPVersion >= RDPVersionType.AX7 AndAlso AxMsRdpClientTerminal.TransportSettings2.GatewayIsSupported > 0) Then
                    debugLog.AppendLine("RDPControl.Reset: Gateway is NOT supported -- raise event to warn user.")
                    RaiseEvent TSGatewayDisableWarning(Me, EventArgs.Empty)
                End If

                '-- Set the tab title
                debugLog.AppendLine("RDPControl.Reset: Set the tab title.")
                RaiseTitleBarChanged(myData)

                '-- Set Late-bound properties and clear check states
                debugLog.AppendLine("RDPControl.Reset: Assign late-bound property: Me.AxMsRdpClientTerminal.Server")
                ' The server is cleared so that the next connection does not reuse the old
                ' address.
                AxMsRdpClientTerminal.Server = ""
                debugLog.AppendLine("RDPControl.Reset: Assign statusbar menu text property.")
                ReconnectToolStripMenuItem.Text = "&Reconnect"
                debugLog.AppendLine("RDPControl.Reset: Update statusstrip and menus.")
                UpdateToolStripAndMenus(True)
                debugLog.AppendLine("RDPControl.Reset: Reset ""disconnect"" reason.")
                SetDisconnectReason("This tab has not yet connected to a remote computer.", "New Connection", False)

                ' History is kept when the same tab reconnects, so earlier disconnect reasons stay
                ' in the tab's context menu.
                If isConnectionNew Then
                    debugLog.AppendLine("RDPControl.Reset: Clear history.")
                    ClearHistory()
                Else
                    debugLog.AppendLine("RDPControl.Reset: History is maintained because this is not a new connection!")
                End If

                '-- Set panel cover properties.
                debugLog.AppendLine("RDPControl.Reset: Set panel cover properties.")
                ' The cover is brought above the terminal, which keeps the session hidden until a
                ' new connection is made.
                ShowConnectTo()
                PanelCoverAxControl.BringToFront()
                _pcSelectedTab = 0

                '-- Set Connection Properties.
                debugLog.AppendLine("RDPControl.Reset: Assign provided connection properties.")
                SetConnectToDialogFromProperties(properties)

                '-- Start sub-timers
                debugLog.AppendLine("RDPControl.Reset: Resume timers and enable RDP control.")
                ' This re-attaches the control to PanelTerminal if it is missing. The later steps
                ' depend on it being attached.
                ResumeTimersAndRDP()

                '-- Seed the lastconnectionproperties variable (because of the position, I'm not really sure this is needed... but doesn't hurt)
                debugLog.AppendLine("RDPControl.Reset: Seed the LastConnectionProperties variable.")
                _lastAXConnectionProperties = New RDPConnectionProperties(properties)

                '-- Open the connection properties dialog as soon as possible.
                debugLog.AppendLine("RDPControl.Reset: Open connection properties dialog.")
                DoConnectToAfterInitialize()

                '-- Set the size so fast performance is enabled.
                debugLog.AppendLine("RDPControl.Reset: Reset AX Control size.")
                SetAxControlSize()
                debugLog.AppendLine("RDPControl.Reset: METHOD FINISHED.")
            Catch ex As Exception
                ' The original exception is kept as the inner exception. The message adds every
                ' step logged so far, which shows where Reset stopped.
                Throw New Exception("-- Execution Breadcrumb (See Inner Exception for original error) --" & vbNewLine & debugLog.ToString, ex)
            End Try
        End If  '-- IF Me._isDialogOpen = True
    End Sub

    ''' <summary>
    ''' The control stays in the same place while suspended, so the tab itself serves as the cache
    ''' reference.
    ''' </summary>
    Public Function SuspendProtocolAndGetCacheReference() As Object Implements Protocol.IGenericTerminalProtocol.SuspendProtocolAndGetCacheReference
        '-- In reality, we don't have to do anything special with the RDP control since it's at the same
        '   location when it's suspended as when it's active.  Therefore, we just disconnect and return
        '   ourselves.
        SuspendTimersAndRDPAndDisconnect()
        Return Me
    End Function

    ''' <summary>
    ''' This always returns False.
    ''' </summary>
    Public Function CloseTerminalControl() As Boolean Implements Protocol.IGenericTerminalProtocol.CloseTerminalControl
        Return False
    End Function

    Public Sub SuspendTimersAndRDPAndDisconnect()
        AppSettings.DebugLog.WriteToLogFile("SuspendTimersAndRDPAndDisconnect: Method entered.")

        '-- Stop sub-timers without generating a status strip update.
        TimerConnectToAfterInitialize.Stop()
        TimerStatusStripUpdate.Stop()
        TimerDeferredScaleWorkOnResize.Stop()
        TimerDisconnect.Stop()
        TimerDisplayTickleWorkaround.Stop()
        TimerErrorBlink.Stop()
        TimerRedial.Stop()

        '-- Stop timer that updates the statusstrip
        TimerStatusStripUpdate.Stop()

        '-- Display the disconnecting label.
        ShowDisconnectingCover()

        '-- Disconnect if, and only if, the control is connected
        If IsConnected Then
            DoDisconnect()
            ' As in Reset, the loop exits when IsConnected turns False while DoEvents pumps
            ' messages, or when _disconnectTimedOut becomes True.
            While IsConnected
                System.Windows.Forms.Application.DoEvents()
                If _disconnectTimedOut Then Exit While
                Threading.Thread.Sleep(10)
            End While
        End If

        '-- Clear the I-cant-disconnect problem icon.
        MultilabelConnectTo.Items("ErrorIcon").Visible = False

        '-- Reset last connection properties.
        _lastAXConnectionProperties.FavoriteName = ""
        _lastAXConnectionProperties.ServerName = ""
        _lastAXConnectionProperties.UserName = ""
        _lastAXConnectionProperties.RDPPort = 3389
        _lastAXConnectionProperties.AuthenticationLevel = RDPAuthLevel.Attempt

        '-- Remove AxMsRdpClientTerminal from panel if it exists.
        If PanelTerminal.Controls.Contains(AxMsRdpClientTerminal) Then
            PanelTerminal.Controls.Remove(AxMsRdpClientTerminal)
        End If
        DetachConnectionPropertiesControl()

        AppSettings.DebugLog.WriteToLogFile("SuspendTimersAndRDPAndDisconnect: Method exited.")
    End Sub

    ''' <summary>
    ''' When the control is already in PanelTerminal, this only restarts the status strip timer.
    ''' </summary>
    Public Sub ResumeTimersAndRDP()
        AppSettings.DebugLog.WriteToLogFile("ResumeTimersAndRDP: Method entered.")

        '-- Re-enable the status bar timer, and RDP timer.
        TimerStatusStripUpdate.Start()

        '-- It's always disconnected at this point, so we don't need to check other states.
        If Not PanelTerminal.Controls.Contains(AxMsRdpClientTerminal) Then
            '-- Create the control AND RESET ALL PROPERTIES!
            DirectCast(AxMsRdpClientTerminal, System.ComponentModel.ISupportInitialize).[BeginInit]()
            Me.PanelTerminal.Controls.Add(AxMsRdpClientTerminal)
            Me.MultilabelConnecting.SendToBack()
            Me.MultilabelConnecting.Enabled = False
            Me.MultilabelConnecting.Visible = False
            ' The control takes focus only when _allowedToFocus is True. Reset sets it to True
            ' before calling this method.
            If _allowedToFocus Then AxMsRdpClientTerminal.Focus()
            AxMsRdpClientTerminal.Dock = System.Windows.Forms.DockStyle.None
            AxMsRdpClientTerminal.Left = 0
            AxMsRdpClientTerminal.Top = 0
            ' The control is sized to fill the panel, not the fixed 500 by 500 that InitAXControl
            ' uses.
            AxMsRdpClientTerminal.Width = Me.PanelTerminal.Width()
            AxMsRdpClientTerminal.Height = Me.PanelTerminal.Height()
            AxMsRdpClientTerminal.BringToFront()
            '-- Show the connect box 
            ShowConnectTo()
            ' The connect cover is placed above the newly attached terminal, so the user sees the
            ' connect box rather than an empty session.
            PanelCoverAxControl.Enabled = True
            PanelCoverAxControl.Visible = True
            PanelCoverAxControl.BringToFront()
            AxMsRdpClientTerminal.Padding = New Padding(0)
            AxMsRdpClientTerminal.Margin = New Padding(0)
            DirectCast(AxMsRdpClientTerminal, System.ComponentModel.ISupportInitialize).[EndInit]()
        End If

        AppSettings.DebugLog.WriteToLogFile("ResumeTimersAndRDP: Method exited.")
    End Sub

    '-- Clrs the historical "disconnect reason" data; when the user right-clicks a tab, this info
    '   is represented in the menu text via the context menu opening event.
    Public Sub ClearHistory()
        ' _history must be non-null here, because Reset and Close call this method.
        _history.Clear()
    End Sub

    Public Sub Close()
        '-- Stop timers
        TimerConnectToAfterInitialize.Stop()
        TimerStatusStripUpdate.Stop()
        '-- Erase errors
        ClearHistory()
        '-- Close
        Try : AxMsRdpClientTerminal.Disconnect() : Catch : End Try
    End Sub

    '*******************************************
    '********** EVENTS *************************
    '********************************************

End Class
