' Handles the disconnect side of an RDP session and the sizing of the remote desktop. A disconnect
' shows a cover over the ActiveX control and starts a timer that keeps asking the control to
' disconnect until it reports that it is no longer connected. If that takes longer than the
' timeout, it raises a recoverable error. When the after-connect and after-disconnect script
' threads finish, their handlers move onto the UI thread, clear their callback and restore the
' connect-to dialog. Desktop size is worked out from the display mode, clamped to limits for each
' version, then written to the control and cached together with its aspect ratio.
Imports NorveTec.Controls
Imports NorveTec.RDTabs.AppSettings
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.PowerShell.Engine

Partial Public Class RDPControl
    Inherits UserControl

#Region " CLASS MEMBERS "

#Region " MEMBER CONSTANTS "

#End Region

#Region " MEMBER VARIABLES "

#End Region

#End Region

#Region " EVENTS "

#End Region

#Region " PANELS "

#End Region

#Region " TIMERS "

#End Region

#Region " LABELS "

#End Region

#Region " FUNCTIONS "

#Region " PRIVATE FUNCTIONS "

    Private Sub ScriptFinishedDelegateAfterConnected()
        ' The script thread calls this from a worker thread; Invoke re-runs this same method on
        ' the control's thread and waits for it, so the Else branch only runs on the UI thread.
        If Me.InvokeRequired Then
            Dim d As New EngineThread.ThreadFinishedDelegate(AddressOf ScriptFinishedDelegateAfterConnected)
            Me.Invoke(d)
        Else
            _engineThreadAfterConnected.ThreadFinishedDelegateEvent = Nothing

            SetConnectToDialogFromProperties(_lastAXConnectionProperties)

            If _engineThreadAfterConnected.HadErrors Then
                SetDisconnectReason("""After Connected"" script had an error during execution.", "Script Error", False)
            End If
        End If
    End Sub
    'ScriptFinishedDelegate

    Private Sub ScriptFinishedDelegateAfterDisconnected()
        If Me.InvokeRequired Then
            Dim d As New EngineThread.ThreadFinishedDelegate(AddressOf ScriptFinishedDelegateAfterDisconnected)
            Me.Invoke(d)
        Else
            SetConnectToDialogFromProperties(_lastAXConnectionProperties)

            _engineThreadAfterDisconnected.ThreadFinishedDelegateEvent = Nothing

            ' The final disconnection steps run only once the after-disconnect script has
            ' completed.
            DoFinalDisconnectionProcedures()

            ' Puts the default disconnecting text back on the label.
            MultilabelConnecting.Items("DisconnectingText").Text = "Disconnecting... Please wait."

            If _engineThreadAfterDisconnected.HadErrors Then
                SetDisconnectReason("""After Disconnected"" script had an error during execution.", "Script Error", False)
            End If
        End If
    End Sub
    'ScriptFinishedDelegate

    Private Sub ShowDisconnectingCover()
        ' The connecting animation is stopped first because the disconnecting text is shown on the
        ' same multilabel.
        Me.ConnectingAnimationStop()

        MultilabelConnecting.Items("DisconnectingText").Visible = True

        Me.MultilabelConnecting.Enabled = True
        Me.MultilabelConnecting.Visible = True
        Me.MultilabelConnecting.BringToFront()

        Me.PanelCoverAxControl.Enabled = True
        Me.PanelCoverAxControl.Visible = True
        Me.PanelCoverAxControl.BringToFront()
    End Sub
    'ShowDisconnectingCover

    Private Sub DoDisconnect()
        DebugLog.WriteToLogFile("DoDisconnect: Method entered.")

        ' Nothing happens apart from logging when a dialog is open or the control does not report
        ' a connected state above zero.
        If _isDialogOpen = False AndAlso AxMsRdpClientTerminal.Connected > 0 Then
            ShowDisconnectingCover()

            ' The timeout in TimerDisconnect_Tick is measured from this time.
            _startDisconnectTime = System.DateTime.Now

            TimerRedial.Stop()
            TimerDisconnect.Start()

            ' Calling the tick handler directly makes the first Disconnect attempt happen now,
            ' instead of after one timer interval.
            TimerDisconnect_Tick(Me, EventArgs.Empty)
        End If

        DebugLog.WriteToLogFile("DoDisconnect: Method exited.")
    End Sub
    'DoDisconnect

    Private Sub TimerDisconnect_Tick(sender As Object, e As EventArgs) Handles TimerDisconnect.Tick
        DebugLog.WriteToLogFile("TimerDisconnect_Tick: Tick.")

        ' A Connected value of zero or less means the disconnect has finished, so polling ends.
        If AxMsRdpClientTerminal.Connected <= 0 Then
            TimerDisconnect.Stop()
        ElseIf DateTime.Now > _startDisconnectTime.AddSeconds(Enums.DISCONNECT_TIMEOUT) Then
            ' The flag is set before the exception leaves the tick handler.
            _disconnectTimedOut = True

            Throw New RDPRecoverableErrorException(
                New RDPDisconnectionTimeoutException("The system timed out while waiting for the RDP ActiveX control to properly disconnect and clean up resources."),
                Me
            )
        Else
            ' Disconnect is retried on every tick; a failed attempt is ignored and is tried again
            ' on the next tick, until the timeout.
            Try
                AxMsRdpClientTerminal.Disconnect()
            Catch
                'Don't catch error, it probably isn't ready
            End Try
        End If
    End Sub
    'TimerDisconnect_Tick

    Private Sub DisconnectedPanelCleanup()
        ' Marks the control as not connected before the panels are rearranged.
        _connectionState = False

        Me.MultilabelConnecting.SendToBack()

        Me.MultilabelConnecting.Enabled = False
        Me.MultilabelConnecting.Visible = False

        MultilabelConnecting.Items("DisconnectingText").Visible = False

        ' The cover panel stays visible and in front while the connect-to view is shown.
        Me.PanelCoverAxControl.Enabled = True
        Me.PanelCoverAxControl.Visible = True
        Me.PanelCoverAxControl.BringToFront()

        Me.ShowConnectTo()
    End Sub
    'DisconnectedPanelCleanup

    Private Sub SetAXScreenSizeSettings(mode As Enums.DisplayMode, statusBarHidden As Boolean, Optional width As Integer = Nothing, Optional height As Integer = Nothing)
        Dim result As Size = CalculateAXScreenSizeSettings(mode, statusBarHidden, width, height)

        AxMsRdpClientTerminal.DesktopWidth = result.Width
        AxMsRdpClientTerminal.DesktopHeight = result.Height

        _desktopSize.Width = result.Width
        _desktopSize.Height = result.Height

        ' Both values are integers, but / gives a Double: for example, 1280 by 800 gives 1.6.
        _desktopAspectRatio = result.Width / result.Height

        DoAspectRatioWork()
    End Sub
    'Private SetAXScreenSizeSettings

    Private Function CalculateAXScreenSizeSettings(mode As Enums.DisplayMode, statusBarHidden As Boolean, Optional width As Integer = Nothing, Optional height As Integer = Nothing) As Size

        ' Only these two modes replace the caller's size. For any other mode an omitted width or
        ' height stays 0 and is then raised to the minimum.
        Select Case mode
            Case Enums.DisplayMode.RDPAutomatic
                width = PanelTerminal.Width
                height = PanelTerminal.Height
            Case Enums.DisplayMode.FitAppWindow
                Dim ev As New RDPControlEventArgs_RequestAppWindowSize()

                RaiseEvent RequestAppWindowSize(Me, ev)

                width = ev.AppWindowSize.Width
                ' For example, an app window of 1200 by 900 with a tab panel 60 high and a
                ' 22-pixel status bar gives 1200 by 818. IIf evaluates both arguments, so
                ' GetStatusBarHeight runs even when the bar is hidden.
                height = ev.AppWindowSize.Height - (ev.OuterTabPanelSize.Height + CInt(IIf(statusBarHidden, 0, GetStatusBarHeight())))
        End Select

        If width < MinScreenX Then width = MinScreenX
        If height < MinScreenY Then height = MinScreenY

        ' The version checks run from newest to oldest because each one uses >=.
        If RDPVersion >= Enums.RDPVersionType.AX8 Then
            If width > MaxScreenX8 Then width = MaxScreenX8
            If height > MaxScreenY8 Then height = MaxScreenY8
        ElseIf RDPVersion >= Enums.RDPVersionType.AX5 Then
            If width > MaxScreenX5 Then width = MaxScreenX5
            If height > MaxScreenY5 Then height = MaxScreenY5
        Else
            If width > MaxScreenX4 Then width = MaxScreenX4
            If height > MaxScreenY4 Then height = MaxScreenY4
        End If

        Return New Size(width, height)
    End Function
    'CalculateAXScreenSizeSettings

#End Region

#End Region

End Class
