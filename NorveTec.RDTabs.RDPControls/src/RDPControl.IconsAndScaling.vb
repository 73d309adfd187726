' Supplies the tab icons for each connection state, routes focus and the connect and close
' actions, and sizes and centers the ActiveX RDP client inside PanelTerminal. Here the layout pass
' in DoAspectRatioWork is run from two one-shot timers: one started when the panel resizes while
' connected, the other by DoDisplayTickleWorkaround. These methods share _connectionState,
' _isPreConnecting, _desktopSize, _desktopAspectRatio, _forceScaledView and the check state of the
' scaling menu items. OnConnectButtonClicked calls DoConnect only after
' SetAXSettingsFromConnectToDialog succeeds; if it fails, the error is reported and the control
' returns to the connect-to view.
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.ConnectionProperties.Enums

Partial Public Class RDPControl
#Region " Component Designer generated code "
    Inherits System.Windows.Forms.UserControl
    Implements NorveTec.RDTabs.Protocol.IGenericTerminalProtocol

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not during finalization,
        ' while the base class is disposed in both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Control Designer

#End Region

    Public ReadOnly Property ConnectedIcon() As System.Drawing.Icon Implements Protocol.IGenericTerminalProtocol.ConnectedIcon
        Get
            Return My.Resources.M_RD_Connected
        End Get
    End Property

    Public ReadOnly Property StaticConnectingIcon() As System.Drawing.Icon Implements Protocol.IGenericTerminalProtocol.StaticConnectingIcon
        Get
            Return My.Resources.M_RD_ConnectingBG
        End Get
    End Property

    ''' <summary>
    ''' Returns the same resource as StaticConnectingIcon, so the animated and static connecting
    ''' states show the same image.
    ''' </summary>
    Public ReadOnly Property AnimatableConnectingIcon() As System.Drawing.Icon Implements Protocol.IGenericTerminalProtocol.AnimatableConnectingIcon
        Get
            Return My.Resources.M_RD_ConnectingBG
        End Get
    End Property

    Public ReadOnly Property DisconnectedIcon() As System.Drawing.Icon Implements Protocol.IGenericTerminalProtocol.DisconnectedIcon
        Get
            Return My.Resources.M_RD_Disconnected
        End Get
    End Property

    ''' <summary>
    ''' Returns False here; as an overridable member, a derived class can answer True.
    ''' </summary>
    Protected Overridable Function AmIAPropertyEditor() As Boolean
        Return False
    End Function

    Protected Overridable Sub OnControlFocusedOrActivated()
        ' The connecting state is checked first, so the connecting label takes focus even if
        ' IsConnected is also true.
        If IsConnecting Then
            Me.MultilabelConnecting.Focus()
        ElseIf IsConnected Then
            ' Focus goes to the RDP client only when _allowedToFocus is set, and is skipped when
            ' the client already has focus.
            If Me.AxMsRdpClientTerminal IsNot Nothing AndAlso _allowedToFocus AndAlso Not Me.AxMsRdpClientTerminal.Focused Then
                Me.AxMsRdpClientTerminal.Focus()
            End If
        Else
            If Me.PropertiesControl IsNot Nothing Then
                Me.PropertiesControl.Focus()
            End If
        End If
    End Sub

    Protected Overridable Sub OnCloseTabClicked()
        CallClose()
    End Sub

    Protected Overridable Sub OnConnectButtonClicked()
        Try
            SetAXSettingsFromConnectToDialog(False)

            ' An empty favorite name falls back to the server name, so title text built from
            ' FavoriteName has a value.
            If _lastAXConnectionProperties.FavoriteName = "" Then
                _lastAXConnectionProperties.FavoriteName = _lastAXConnectionProperties.ServerName
            End If
        Catch ex As Exception
            SetDisconnectReason(ex.Message, "Error Initializing", True)
            PanelTerminal.AutoScrollMinSize = New Drawing.Size(MinScrollConnectToX, MinScrollConnectToY)
            DoConnectTo()

            Dim ea As New RDPControlEventArgs_RequestTitleBarStyles
            Dim data As New TitleXlate.TitleData(_lastAXConnectionProperties.FavoriteName, _
                              _lastAXConnectionProperties.ServerName, _
                              _lastAXConnectionProperties.UserName, _
                              _lastAXConnectionProperties.RDPPort, _
                              _lastAXConnectionProperties.AuthenticationLevel)

            ' RequestTitleBarStyles is raised first so handlers can fill ea before TitleBarChanged
            ' reads ea.Disconnected and ea.MaxLength.
            RaiseEvent RequestTitleBarStyles(Me, ea)

            RaiseEvent TitleBarChanged(Me, New RDPControlEventArgs_TitleBarChanged(TitleXlate.Parse(ea.Disconnected, data, ea.MaxLength)))

            RaiseEvent ConnectionStateChanged(Me, New RDPControlEventArgs_ConnectionStateChanged(RDPControlEventArgs_ConnectionStateChanged.RDPConnectionStates.DisconnectedError))
            ' Leaving here skips DoConnect, so a failed settings read never starts a connection.
            Exit Sub
        End Try

        DoConnect(False)
    End Sub

    Protected Overridable Function CheckBoxDrivesAndDevicesEnableOverride() As Boolean
        Return False
    End Function

    Sub DoDisplayTickleWorkaround()
        ' The timer is started only while connected; its tick does the actual resize.
        If IsConnected Then
            Me.TimerDisplayTickleWorkaround.Start()
        End If
    End Sub

    Private Sub DoScaleWork()
        If AxMsRdpClientTerminal IsNot Nothing Then
            ' SmartSizing is on when scaling is forced or the scale-to-fit menu item is checked,
            ' and off otherwise.
            If _forceScaledView OrElse Me.ScaleDesktopToFitPaneToolStripMenuItem.Checked Then
                AxMsRdpClientTerminal.AdvancedSettings2.SmartSizing = True
            Else
                AxMsRdpClientTerminal.AdvancedSettings2.SmartSizing = False
            End If
        End If
    End Sub

    Private Sub SetAxControlSize()
        ' On each axis, the client is clamped to the smaller of the panel and the desktop size and
        ' centered in any spare space. For example, a panel 1200 wide with a 1024-wide desktop
        ' gives Width 1024 and Left (1200-1024)/2 = 88. In any other state the client shrinks to
        ' 10x10 at the origin.
        If _connectionState = NorveTec.RDTabs.ConnectionProperties.Enums.RDPConnectionState.Connected OrElse
            _connectionState = NorveTec.RDTabs.ConnectionProperties.Enums.RDPConnectionState.Authenticating OrElse
            _isPreConnecting = True Then

            Me.PanelTerminal.AutoScrollMinSize = New Drawing.Size(0, 0)
            Me.PanelTerminal.AutoScroll = False

            If PanelTerminal.Width > _desktopSize.Width Then
                Me.AxMsRdpClientTerminal.Width = _desktopSize.Width
                Me.AxMsRdpClientTerminal.Left = (PanelTerminal.Width - _desktopSize.Width) / 2
            Else
                Me.AxMsRdpClientTerminal.Width = PanelTerminal.Width
                Me.AxMsRdpClientTerminal.Left = 0
            End If

            If PanelTerminal.Height > _desktopSize.Height Then
                Me.AxMsRdpClientTerminal.Height = _desktopSize.Height
                Me.AxMsRdpClientTerminal.Top = (PanelTerminal.Height - _desktopSize.Height) / 2
            Else
                Me.AxMsRdpClientTerminal.Height = PanelTerminal.Height
                Me.AxMsRdpClientTerminal.Top = 0
            End If
        Else
            Me.AxMsRdpClientTerminal.Width = 10
            Me.AxMsRdpClientTerminal.Height = 10
            Me.AxMsRdpClientTerminal.Left = 0
            Me.AxMsRdpClientTerminal.Top = 0
        End If
    End Sub

    Private Sub DoAspectRatioWork()
        If IsConnected Then
            ' AndAlso binds tighter than OrElse, so _forceScaledView alone enters this block,
            ' while without it both menu items must be checked.
            If _forceScaledView OrElse Me.ScaleDesktopToFitPaneToolStripMenuItem.Checked AndAlso Me.MaintainAspectRatioToolStripMenuItem.Checked Then
                If _connectionState = RDPConnectionState.Connected OrElse
                            _connectionState = RDPConnectionState.Authenticating OrElse
                            _isPreConnecting = True Then

                    ' Letterboxing applies only when the desktop is larger than the panel on at
                    ' least one axis.
                    If _desktopSize.Width > PanelTerminal.Width OrElse _desktopSize.Height > PanelTerminal.Height Then
                        Dim PanelAspectRatio As Double = PanelTerminal.Width / PanelTerminal.Height
                        ' With a 1000x500 panel (ratio 2.0) and a 1.6 desktop, WidthTemp =
                        ' 1000/(2.0/1.6) = 800 and Left = 100, so the client fills the full height
                        ' with side bars.
                        If _desktopAspectRatio < PanelAspectRatio Then
                            Dim WidthTemp As Integer = CInt(PanelTerminal.Width / (PanelAspectRatio / _desktopAspectRatio))
                            Me.AxMsRdpClientTerminal.Top = 0
                            Me.AxMsRdpClientTerminal.Left = (PanelTerminal.Width - WidthTemp) / 2
                            Me.AxMsRdpClientTerminal.Width = WidthTemp
                            Me.AxMsRdpClientTerminal.Height = PanelTerminal.Height
                            Exit Sub
                        ElseIf _desktopAspectRatio > PanelAspectRatio Then
                            Dim HeightTemp As Integer = CInt(PanelTerminal.Height / (_desktopAspectRatio / PanelAspectRatio))
                            Me.AxMsRdpClientTerminal.Top = (PanelTerminal.Height - HeightTemp) / 2
                            Me.AxMsRdpClientTerminal.Left = 0
                            Me.AxMsRdpClientTerminal.Width = PanelTerminal.Width
                            Me.AxMsRdpClientTerminal.Height = HeightTemp
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' This clamp-and-center path is reached when letterboxing does not apply, including
            ' when the two ratios are exactly equal.
            If _desktopSize.Width < PanelTerminal.Width Then
                Me.AxMsRdpClientTerminal.Left = (PanelTerminal.Width - _desktopSize.Width) / 2
                Me.AxMsRdpClientTerminal.Width = _desktopSize.Width
            Else
                Me.AxMsRdpClientTerminal.Left = 0
                Me.AxMsRdpClientTerminal.Width = PanelTerminal.Width
            End If

            If _desktopSize.Height < PanelTerminal.Height Then
                Me.AxMsRdpClientTerminal.Top = (PanelTerminal.Height - _desktopSize.Height) / 2
                Me.AxMsRdpClientTerminal.Height = _desktopSize.Height
            Else
                Me.AxMsRdpClientTerminal.Top = 0
                Me.AxMsRdpClientTerminal.Height = PanelTerminal.Height
            End If
        End If
    End Sub

    Private Sub DoStatusBarWork()
        ' The status bar is shown only when StatusBarVisible is set and it is not forced hidden.
        If StatusBarVisible AndAlso Not _forceStatusBarInvisible Then
            Me.ConnectionStatusBarRDP.Visible = True
        Else
            Me.ConnectionStatusBarRDP.Visible = False
        End If
    End Sub

    Private Sub PanelTerminal_SizeChanged(sender As Object, e As EventArgs) Handles PanelTerminal.SizeChanged
        If IsConnected Then
            ' Layout runs on the timer's tick instead of inside SizeChanged, and the tick stops
            ' the timer, so each start produces one pass.
            Me.TimerDeferredScaleWorkOnResize.Start()
        End If
    End Sub

    Private Sub TimerDisplayTickleWorkaround_Tick(sender As Object, e As EventArgs) Handles TimerDisplayTickleWorkaround.Tick
        Me.TimerDisplayTickleWorkaround.Stop()
        ' The height is bumped by one pixel and then recomputed by DoAspectRatioWork. If the
        ' connection has ended by this tick, DoAspectRatioWork changes nothing and the extra pixel
        ' remains.
        Me.AxMsRdpClientTerminal.Height += 1
        Me.DoAspectRatioWork()
    End Sub

    Private Sub TimerDeferredScaleWorkOnResize_Tick(sender As Object, e As EventArgs) Handles TimerDeferredScaleWorkOnResize.Tick
        Me.TimerDeferredScaleWorkOnResize.Stop()
        ' The menus are refreshed on every tick, but IsConnected is checked again because the
        ' state can change between the resize and the tick.
        Me.UpdateToolStripAndMenus(True)
        If IsConnected Then
            Me.DoAspectRatioWork()
        End If
    End Sub
End Class
