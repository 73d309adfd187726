' Serves the host's queries through the generic terminal protocol interface: input focus, status
' bar height, window size, redirectable devices, title bar text and connection menu state, plus
' the notes editor and the "connect to" overlay. Several members raise an event and read back what
' a handler wrote into the event args, so their results depend on a handler being attached. The
' title bar path reads shared state (_isNewConnection, _connectionState and
' _lastAXConnectionProperties), which SetNotes and SetConnectionAsNotNew update. HideConnectTo and
' ShowConnectTo share _pcFocusedControl: hiding records the focused control's name and showing
' restores focus to it and clears it, so the two calls are meant to alternate.
Imports NorveTec.RDTabs.AppSettings
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.PowerShell
Imports NorveTec.Windows.GroupPolicy
Imports NorveTec.Controls
Imports MSTSCLib
Imports RDRCI
Imports NorveTec.RDTabs.ConnectionProperties.TitleXlate

Partial Public Class RDPControl
    Inherits System.Windows.Forms.UserControl
    Implements NorveTec.RDTabs.Protocol.IGenericTerminalProtocol

#Region "PropertiesControl event handlers"

    ''' <summary>
    ''' notes must not be Nothing, since IndexOf is called on it. The text goes to both property
    ''' sets so they stay equal, and only the part before the first Environment.NewLine is cached,
    ''' e.g. "Rack 4" &amp; vbCrLf &amp; "UPS" caches "Rack 4", while text with no line break is
    ''' cached whole.
    ''' </summary>
    Private Sub SetNotes(ByVal notes As String, Optional ByVal updateEditorControl As Boolean = True)
        _lastAXConnectionProperties.Notes = notes
        _currentAXConnectionProperties.Notes = notes

        Dim iCrLf = notes.IndexOf(Environment.NewLine)
        If iCrLf < 0 Then
            _firstLineOfNotes = notes
        Else
            _firstLineOfNotes = notes.Substring(0, iCrLf)
        End If

        ' Passing False leaves the text box as it is, so the editor is only written when the
        ' caller asks for it.
        If updateEditorControl AndAlso PropertiesControl IsNot Nothing Then PropertiesControl.TextBoxNotes.Text = notes

        UpdateToolStripAndMenus(True)
    End Sub

    Private Sub HideConnectTo()
        ' A name is recorded only when none is held yet, so a second hide before a show keeps the
        ' first name. Only direct children of the selected tab are searched, so a focused control
        ' nested deeper is not found and nothing is recorded.
        If PropertiesControl IsNot Nothing AndAlso _pcFocusedControl.Length <= 0 Then
            For Each oControl As Control In PropertiesControl.TabControlConnectTo.SelectedTab.Controls
                If oControl.Focused Then
                    _pcFocusedControl = oControl.Name
                    Exit For
                End If
            Next
        End If

        ' Sending the overlay to the back as well as hiding it keeps it from covering the controls
        ' beneath it.
        MultilabelConnectTo.Visible = False
        MultilabelConnectTo.Enabled = False
        MultilabelConnectTo.SendToBack()
    End Sub

    Private Sub ShowConnectTo()
        MultilabelConnectTo.Visible = True
        MultilabelConnectTo.Enabled = True
        MultilabelConnectTo.BringToFront()
        If PropertiesControl IsNot Nothing Then
            ' The default item is focused even when _allowedToFocus is False; only the explicit
            ' Focus calls depend on that flag.
            If _allowedToFocus Then PropertiesControl.Focus()
            PropertiesControl.FocusToDefaultConnectToItem()

            ' A recorded name overrides the default item, which restores the user's place from
            ' before the overlay was hidden.
            If _pcFocusedControl.Length > 0 Then
                For Each oControl As Control In PropertiesControl.TabControlConnectTo.SelectedTab.Controls
                    If oControl.Name = _pcFocusedControl Then
                        If Not _allowedToFocus Then Exit For
                        oControl.Focus()
                        Exit For
                    End If
                Next
            End If

            ' Cleared whether or not focus was restored, so the next HideConnectTo can record
            ' again.
            _pcFocusedControl = String.Empty
        End If
    End Sub

#End Region

#Region "Events"

#End Region

#Region "Public Functions"

    Public ReadOnly Property IsInputFocusOnThisSession As Object _
        Implements Protocol.IGenericTerminalProtocol.IsInputFocusOnThisSession
        Get
            ' The result is whatever a DoIHaveInputFocus handler stores in the args; with no
            ' handler it stays at the value the args object starts with.
            Dim inputOptions = New RDPControlEventArgs_DoIHaveInputFocus()

            RaiseEvent DoIHaveInputFocus(Me, inputOptions)

            Return inputOptions.DoIHaveInputFocus
        End Get
    End Property

    ''' <summary>
    ''' Gets the height of the status bar in pixels.
    ''' </summary>
    ''' <returns>The status bar height if it is visible, otherwise 0.</returns>
    Public Function GetStatusBarHeight() As Integer Implements Protocol.IGenericTerminalProtocol.GetStatusBarHeight
        ' A bar hidden for a screenshot (ForceStatusBarInvisible) takes no height, as in DoStatusBarWork.
        If StatusBarVisible AndAlso Not _forceStatusBarInvisible Then
            Return ConnectionStatusBarRDP.Height
        Else
            Return 0
        End If
    End Function


#Region "Device Support"


    ''' <summary>
    ''' Fills the caller's collection in place and reports through EnumerationNotSupported. A
    ''' control older than AX5 sets the flag with no message, a failing first read of
    ''' DeviceCollection shows a message and sets it, and a Nothing collection shows a message but
    ''' leaves it False with the collection empty. Any other exception is rethrown wrapped.
    ''' </summary>
    Public Sub GetRDPDevices(ByRef curDevices As ConnectionProperties.SelectRedirectDevices.DeviceInfoCollection) _
        Implements Protocol.IGenericTerminalProtocol.GetRDPDevices

        ' The log lines are only seen if something throws, when they become the wrapped
        ' exception's message and show how far the method got.
        Dim AppDebugLog As New DebugLog.ExceptionLogBuilder

        With AppDebugLog
            .AppendLine("RDPControl.GetRDPDevices: METHOD ENTERED.")

            Try
                curDevices.Clear()
                curDevices.EnumerationNotSupported = False
                .AppendLine("RDPControl.GetRDPDevices: Cleared device collection.")

                Dim i As Integer
                .AppendLine("RDPControl.GetRDPDevices: Initialized device enumeration count.")

                If _RDPVersion >= Enums.RDPVersionType.AX5 Then
                    .AppendLine("RDPControl.GetRDPDevices: AX5 minimum version met.")

                    ' This first read is caught on its own so a failing late-bound property gets a
                    ' specific message instead of the generic wrapped exception.
                    Try
                        If AxMsRdpClientTerminal.GetOCX.DeviceCollection IsNot Nothing Then
                            .AppendLine("RDPControl.GetRDPDevices: Device enumeration detection: Success.")
                        Else
                            .AppendLine("RDPControl.GetRDPDevices: Device enumeration detection: Failure.")
                        End If
                    Catch ex As Exception

                        .AppendLine("RDPControl.GetRDPDevices: Device enumeration failure: late-bound property returned exception.")
                        MessageBox.Show(
                            "Unable to enumerate devices for redirection. Your system may not support device enumeration or you may not have permission. (Late-bound RDP property returned null reference exception.)",
                            "Device enumeration error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        curDevices.EnumerationNotSupported = True
                        Exit Sub
                    End Try
                    .AppendLine("RDPControl.GetRDPDevices: Device enumeration support detected.")

                    If AxMsRdpClientTerminal.GetOCX.DeviceCollection IsNot Nothing Then
                        Call _
                          AxMsRdpClientTerminal.GetOCX.DeviceCollection.RescanDevices(Environment.UserInteractive)
                        .AppendLine("RDPControl.GetRDPDevices: Scanned system for devices (refresh).")

                        ' Indices run from 0 to count minus one, e.g. three devices give indices
                        ' 0, 1 and 2.
                        Dim maxEnum As Integer =
                                    CType(AxMsRdpClientTerminal.GetOCX.DeviceCollection.DeviceCount - 1, Integer)
                        .AppendLine("RDPControl.GetRDPDevices: Set maximum enumeration value.")

                        For i = 0 To maxEnum
                            .AppendLine(String.Concat("RDPControl.GetRDPDevices: Beginning device enumeration loop [",
                                                      i.ToString(), "]."))
                            Dim curDevice = New ConnectionProperties.SelectRedirectDevices.DeviceInfo()
                            .AppendLine(
                                String.Concat("RDPControl.GetRDPDevices: Initialized next device collection item [",
                                              i.ToString(), "]."))

                            ' Each of the three fields looks the device up by index again,
                            ' converting the loop counter to UInt32 as DeviceByIndex requires.
                            curDevice.ID = AxMsRdpClientTerminal.GetOCX.DeviceCollection.DeviceByIndex(CType(i, UInt32)) _
                              .DeviceInstanceId
                            .AppendLine(String.Concat("RDPControl.GetRDPDevices: Set item ID [", i.ToString(), "]."))
                            curDevice.Name = AxMsRdpClientTerminal.GetOCX.DeviceCollection.DeviceByIndex(CType(i, UInt32)) _
                              .FriendlyName
                            .AppendLine(String.Concat("RDPControl.GetRDPDevices: Set item name [", i.ToString(), "]."))
                            curDevice.Description =
                                AxMsRdpClientTerminal.GetOCX.DeviceCollection.DeviceByIndex(CType(i, UInt32)) _
                                    .DeviceDescription
                            .AppendLine(String.Concat("RDPControl.GetRDPDevices: Set item description [", i.ToString(),
                                                      "]."))

                            curDevices.Add(curDevice)
                            .AppendLine(String.Concat("RDPControl.GetRDPDevices: Adding item to collection [",
                                                      i.ToString(), "]."))
                        Next

                        .AppendLine("RDPControl.GetRDPDevices: Returning device collection.")
                    Else
                        .AppendLine("RDPControl.GetRDPDevices: Device collection is NULL.")
                        MessageBox.Show("Unable to enumerate devices on your system.  You may not have permission.",
                                        "RD Tabs", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                Else
                    curDevices.EnumerationNotSupported = True
                    .AppendLine("RDPControl.GetRDPDevices: Registered RDP control does not support device enumeration.")
                    Exit Sub
                End If

            Catch ex As Exception
                ' The flag is set before rethrowing so a caller that catches the exception still
                ' sees enumeration as unsupported; the original error is kept as the inner
                ' exception.
                curDevices.EnumerationNotSupported = True
                Throw New Exception(
                    String.Concat("-- Execution Breadcrumb (See Inner Exception for original error) --" & vbCrLf,
                                  AppDebugLog.ToString), ex)
            End Try


            Exit Sub

        End With

    End Sub

#End Region

    ''' <summary>
    ''' AdvancedSettings4 is only read on AX4 or later. Any value other than Require or Attempt, or
    ''' an older control, maps to None.
    ''' </summary>
    Private Function GetRDPAuthLevel() As Enums.RDPAuthLevel
        If _RDPVersion >= Enums.RDPVersionType.AX4 Then
            If AxMsRdpClientTerminal.AdvancedSettings4.AuthenticationLevel = Enums.RDPAuthLevel.Require _
              Then
                Return Enums.RDPAuthLevel.Require
            ElseIf AxMsRdpClientTerminal.AdvancedSettings4.AuthenticationLevel =
                   Enums.RDPAuthLevel.Attempt _
              Then
                Return Enums.RDPAuthLevel.Attempt
            End If
        End If

        Return Enums.RDPAuthLevel.None
    End Function


    ''' <summary>
    ''' While connected the size follows the remote desktop; otherwise it follows the panel's
    ''' AutoScrollMinSize. Both add the status bar height, e.g. a 1024x768 desktop with a 22 pixel
    ''' bar gives 1024x790, and a hidden bar adds 0.
    ''' </summary>
    Public Function GetConnectionWindowSize() As System.Drawing.Size _
		Implements Protocol.IGenericTerminalProtocol.GetConnectionWindowSize

		Dim wndSize As System.Drawing.Size

		If CurrentConnectionState = Enums.RDPConnectionState.Connected Then
			wndSize = New System.Drawing.Size(_desktopSize.Width, _desktopSize.Height + GetStatusBarHeight)
		Else
			wndSize = New System.Drawing.Size(PanelTerminal.AutoScrollMinSize.Width,
											  PanelTerminal.AutoScrollMinSize.Height + GetStatusBarHeight)
		End If

		Return wndSize

	End Function

	''' <summary>
	''' Interprets the layout styles for a connection and raise a new title bar.
	''' </summary>
	Public Sub RaiseTitleBarChanged(
		Optional ByVal titleData As TitleXlate.TitleData = Nothing) _
		Implements Protocol.IGenericTerminalProtocol.RaiseTitleBarChanged
		' Handlers fill these args with one title template per state and a MaxLength, which Parse
		' applies to the chosen template.
		Dim args = New RDPControlEventArgs_RequestTitleBarStyles

		' Without caller data the title uses the last applied connection properties, so
		' SetConnectionAsNotNew updates those before calling here.
		If titleData Is Nothing Then _
			titleData = New TitleXlate.TitleData(_lastAXConnectionProperties.FavoriteName,
												 _lastAXConnectionProperties.ServerName,
												 _lastAXConnectionProperties.UserName,
												 _lastAXConnectionProperties.RDPPort,
												 _lastAXConnectionProperties.AuthenticationLevel)

		RaiseEvent RequestTitleBarStyles(Me, args)

		' A new connection takes priority over the connection state. Otherwise the Connecting or
		' Connected template is used, and every other state falls to Disconnected.
		If _isNewConnection Then
			RaiseEvent TitleBarChanged(Me,
									   New RDPControlEventArgs_TitleBarChanged(
											   Parse(args.NewConnection, titleData, args.MaxLength)))
		ElseIf _connectionState = Enums.RDPConnectionState.Connecting Then
			RaiseEvent TitleBarChanged(Me,
									   New RDPControlEventArgs_TitleBarChanged(
											   Parse(args.Connecting, titleData, args.MaxLength)))
		ElseIf _connectionState = Enums.RDPConnectionState.Connected Then
			RaiseEvent TitleBarChanged(Me,
									   New RDPControlEventArgs_TitleBarChanged(
											   Parse(args.Connected, titleData, args.MaxLength)))
		Else
			RaiseEvent TitleBarChanged(Me,
									   New RDPControlEventArgs_TitleBarChanged(
											   Parse(args.Disconnected, titleData, args.MaxLength)))
        End If
	End Sub

    Public Sub SetConnectionAsNotNew() _
		Implements Protocol.IGenericTerminalProtocol.SetConnectionAsNotNew
        ' With no properties editor nothing changes, and the connection keeps its new-connection
        ' title.
        If PropertiesControl Is Nothing Then Exit Sub

        ' Clearing the flag first makes the following RaiseTitleBarChanged pick a state template
        ' instead of the new-connection one.
        _isNewConnection = False

		_lastAXConnectionProperties.FavoriteName = PropertiesControl.DisplayName
        _lastAXConnectionProperties.ServerName = PropertiesControl.Computer

        RaiseTitleBarChanged()
    End Sub

    Public Sub RaiseConnectionMenuChanged() _
		Implements Protocol.IGenericTerminalProtocol.RaiseConnectionMenuChanged
        ' Sends a snapshot of the menu items' current state, so it has to run after those items
        ' are updated to be accurate.
        RaiseEvent ConnectionMenuChanged(Me,
                                         New RDPControlEventArgs_ConnectionMenuChanged(SaveToFavoritesToolStripMenuItem.Enabled,
                                                                                       ScreenCaptureEntireDesktopToolStripMenuItem.Enabled,
                                                                                       ReconnectToolStripMenuItem.Enabled,
                                                                                       DisconnectToolStripMenuItem.Enabled,
                                                                                       ReconnectToolStripMenuItem.Text))
    End Sub

#End Region

End Class
