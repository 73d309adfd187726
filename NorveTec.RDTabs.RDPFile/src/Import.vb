' Loads a Remote Desktop settings file that the user picks into the connection properties passed
' to the constructor, then closes the form with OK or Cancel. The form stays hidden, and its Load
' handler does all the work: it shows the open dialog, checks that the file exists, calls
' ImportSettings and sets DialogResult, turning any failure into a message box and Cancel.
' ImportSettings reads the file one line at a time. It matches text-valued keys by prefix and
' numeric keys by their first field, and it sets gateway options only after every line is read.
' The updated properties are exposed through ConnectionProperties.
Imports NorveTec.RDTabs.ConnectionProperties

Public Class Import
	''' <summary>
	''' Built in the constructor from the caller's properties. ImportSettings overwrites only the
	''' fields whose keys it finds, so every other field keeps its constructor value.
	''' </summary>
	Dim _conn As RDPConnectionProperties

	Public Sub New(ByVal p As RDPConnectionProperties)
		' This call is required by the Windows Form Designer.
		InitializeComponent()
		_conn = New RDPConnectionProperties(p)
		' Kept hidden because the form exists only to run its Load handler, which shows the file
		' dialog and then closes the form.
		Me.Visible = False
	End Sub

	Public Sub ImportFile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			' If the user cancels, no DialogResult is set here and the form simply closes.
			If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
				Try
					If My.Computer.FileSystem.FileExists(OpenFileDialog1.FileName) Then
						ImportSettings(OpenFileDialog1.FileName)
						Me.DialogResult = Windows.Forms.DialogResult.OK
					Else
						MessageBox.Show("Could not find the file specified.", "Cannot find file", MessageBoxButtons.OK, MessageBoxIcon.Error)
						Me.DialogResult = Windows.Forms.DialogResult.Cancel
					End If
				Catch ex As Exception
					MessageBox.Show("An error occurred while importing the file. Details: " & ex.Message, "Error importing file", MessageBoxButtons.OK, MessageBoxIcon.Error)
					Me.DialogResult = Windows.Forms.DialogResult.Cancel
				End Try
			End If
		Catch ex As InvalidOperationException
			MessageBox.Show("The file name specified does not appear to be valid.", "Invalid file name", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Me.DialogResult = Windows.Forms.DialogResult.Cancel
		End Try
		' Closes on every path so the caller gets DialogResult back at once.
		Me.Close()
	End Sub

	Public Sub ImportSettings(ByVal filename As String)
		' These two gateway values are only collected inside the loop and are combined after it,
		' so the order of keys in the file does not matter.
		Dim useForGateway As Boolean = True
		Dim gatewayMode As UInteger = 0

		Using parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(filename)
			' Each line is split on colons, so "username:s:bob" becomes {"username", "s", "bob"}.
			' With quote handling off, quote characters stay in the values.
			parser.SetDelimiters({":"})
			parser.HasFieldsEnclosedInQuotes = False
			While Not parser.EndOfData
				Dim currentRow() As String = parser.ReadFields()
				' Rejoins the fields because values may contain colons. "full address:s:host:3389"
				' splits into four fields and is rebuilt as ":full address:s:host:3389", and Mid
				' then drops the leading colon.
				Dim currentRowFull As String = ""
				For Each str As String In currentRow
					currentRowFull += ":" & str
				Next
				currentRowFull = Mid(currentRowFull, 2)
				' The prefix is compared without regard to case. The value is lowercased before
				' the prefix is cut off, so drive, path, address and gateway values are all stored
				' in lowercase.
				If Strings.Left(currentRowFull, "drivestoredirect:s:".Length).ToLower = "drivestoredirect:s:" Then
					currentRowFull = currentRowFull.ToLower.Substring("drivestoredirect:s:".Length)
					' Rebuilds the drive list from the semicolon-separated entries. "*" replaces
					' the list and stops; "dynamicdrives" adds "%"; any other entry adds its first
					' character. For example, "c:\;d:\;dynamicdrives" gives "cd%". An empty entry,
					' such as one after a trailing ";", sets ResourceDrives to False.
					_conn.ResourceDrivesList = ""
					For Each driveEntry As String In currentRowFull.Split(";"c)
						If driveEntry = "*" Then
							_conn.ResourceDrivesList = "*"
							Exit For
						ElseIf driveEntry = "dynamicdrives" Then
							_conn.ResourceDrivesList += "%"
						Else
							If driveEntry.Length > 0 Then
								_conn.ResourceDrivesList += driveEntry(0).ToString
							Else
								_conn.ResourceDrives = False
							End If
						End If
					Next
				ElseIf Strings.Left(currentRowFull, "devicestoredirect:s:".Length).ToLower = "devicestoredirect:s:" Then
					currentRowFull = currentRowFull.ToLower.Substring("devicestoredirect:s:".Length)
					' Devices are enabled only if the value starts with "*". Continue While skips
					' the False assignment below, so an empty value or any other value disables
					' them.
					If currentRowFull.Length >= 1 Then
						If currentRowFull(0).ToString = "*" Then
							_conn.ResourceDevices = True
							Continue While
						End If
					End If
					_conn.ResourceDevices = False
				ElseIf Strings.Left(currentRowFull, "alternate shell:s:".Length).ToLower = "alternate shell:s:" Then
					currentRowFull = currentRowFull.ToLower.Substring("alternate shell:s:".Length)
					' An empty value leaves the current start-program settings unchanged.
					If currentRowFull.Length > 0 Then
						_conn.StartProgramAfterLogon = True
						_conn.StartProgramPath = currentRowFull
					End If
				ElseIf Strings.Left(currentRowFull, "shell working directory:s:".Length).ToLower = "shell working directory:s:" Then
					currentRowFull = currentRowFull.ToLower.Substring("shell working directory:s:".Length)
					If currentRowFull.Length > 0 Then
						_conn.StartProgramWorkingFolder = currentRowFull
					End If
				ElseIf Strings.Left(currentRowFull, "full address:s:".Length).ToLower = "full address:s:" Then
					currentRowFull = currentRowFull.ToLower.Substring("full address:s:".Length)
					If currentRowFull.Length > 0 Then
						' The whole value, including any ":port" suffix, is used as both the
						' server name and the favorite name.
						_conn.ServerName = currentRowFull
						_conn.FavoriteName = currentRowFull
					End If
				ElseIf Strings.Left(currentRowFull, "gatewayhostname:s:".Length).ToLower = "gatewayhostname:s:" Then
					currentRowFull = currentRowFull.ToLower.Substring("gatewayhostname:s:".Length)
					If currentRowFull.Length > 0 Then
						_conn.TSGatewayServer = currentRowFull
					End If
				Else
					' Numeric keys need at least three fields. Field 0 is the key and field 2 is
					' the value. The type field is not checked, and anything after a further colon
					' is ignored.
					If currentRow.Length >= 3 Then
						' A value that fails Integer.Parse is swallowed by the empty Catch, so
						' only that line is skipped and the rest of the file still loads.
						Try
							Select Case currentRow(0).ToLower
								Case "screen mode id"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									' Only 1 gives Custom; every other number gives FitAppWindow.
									If tempValue = 1 Then
										_conn.DesktopDisplayMode = Enums.DisplayMode.Custom
									Else
										_conn.DesktopDisplayMode = Enums.DisplayMode.FitAppWindow
									End If
								Case "desktopwidth"
									_conn.DesktopWidth = Integer.Parse(currentRow(2))
								Case "desktopheight"
									_conn.DesktopHeight = Integer.Parse(currentRow(2))
								Case "session bpp"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										' A number not listed in any of these Select blocks leaves
										' that property unchanged, unless the block has a Case
										' Else.
										Case 8 : _conn.BitDepth = Enums.RDPColorDepth.EightBit
										Case 15 : _conn.BitDepth = Enums.RDPColorDepth.FifteenBit
										Case 16 : _conn.BitDepth = Enums.RDPColorDepth.SixteenBit
										Case 24 : _conn.BitDepth = Enums.RDPColorDepth.TwentyFourBit
										Case 32 : _conn.BitDepth = Enums.RDPColorDepth.ThirtyTwoBit
									End Select
								Case "keyboardhook"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										' Both 0 and 2 map to OnlyLocal.
										Case 0 : _conn.KeyboardHookMode = Enums.RDPKeyboardHookMode.OnlyLocal
										Case 1 : _conn.KeyboardHookMode = Enums.RDPKeyboardHookMode.AlwaysRemote
										Case 2 : _conn.KeyboardHookMode = Enums.RDPKeyboardHookMode.OnlyLocal
									End Select
								Case "audiomode"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										Case 0 : _conn.AudioRedirectionMode = Enums.RDPAudioRedirection.RedirectToClient
										Case 1 : _conn.AudioRedirectionMode = Enums.RDPAudioRedirection.PlayAtRemote
										Case 2 : _conn.AudioRedirectionMode = Enums.RDPAudioRedirection.DisableSound
									End Select
								Case "redirectdrives"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										Case 0 : _conn.ResourceDrives = False
										Case 1 : _conn.ResourceDrives = True
									End Select
								Case "redirectprinters"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										Case 0 : _conn.ResourcePrinters = False
										Case 1 : _conn.ResourcePrinters = True
									End Select
								Case "redirectcomports"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										Case 0 : _conn.ResourceSerialPorts = False
										Case 1 : _conn.ResourceSerialPorts = True
									End Select
								Case "redirectsmartcards"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										Case 0 : _conn.ResourceSmartCards = False
										Case 1 : _conn.ResourceSmartCards = True
									End Select
								Case "redirectclipboard"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										Case 0 : _conn.ResourceClipboard = False
										Case 1 : _conn.ResourceClipboard = True
									End Select
								Case "username"
									_conn.UserName = currentRow(2)
								Case "domain"
									_conn.DomainName = currentRow(2)
								' The "disable" keys are inverted when stored: 1 turns the
								' matching display feature off.
								Case "disable wallpaper"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										Case 0 : _conn.DisplayDesktopBackground = True
										Case 1 : _conn.DisplayDesktopBackground = False
									End Select
								Case "disable full window drag"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										Case 0 : _conn.DisplayContentsWhileDragging = True
										Case 1 : _conn.DisplayContentsWhileDragging = False
									End Select
								Case "disable menu anims"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										Case 0 : _conn.DisplayMenuWindowAnimations = True
										Case 1 : _conn.DisplayMenuWindowAnimations = False
									End Select
								Case "disable themes"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										Case 0 : _conn.DisplayThemes = True
										Case 1 : _conn.DisplayThemes = False
									End Select
								Case "disable cursor setting"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										Case 0
											' One key drives both the cursor blinking flag and the
											' cursor shadow flag.
											_conn.DisplayCursorBlinking = True
											_conn.DisplayCursorShadows = True
										Case 1
											_conn.DisplayCursorBlinking = False
											_conn.DisplayCursorShadows = False
									End Select
								Case "allow desktop composition"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										Case 0 : _conn.DisplayDesktopComposition = False
										Case 1 : _conn.DisplayDesktopComposition = True
									End Select
								Case "allow font smoothing"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										Case 0 : _conn.DisplayFontSmoothing = False
										Case 1 : _conn.DisplayFontSmoothing = True
									End Select
								Case "bitmapcachepersistenable"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										Case 0 : _conn.CacheBitmaps = False
										Case 1 : _conn.CacheBitmaps = True
									End Select
								Case "authentication level"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										Case 0 : _conn.AuthenticationLevel = Enums.RDPAuthLevel.None
										Case 1 : _conn.AuthenticationLevel = Enums.RDPAuthLevel.Require
										Case 2 : _conn.AuthenticationLevel = Enums.RDPAuthLevel.Attempt
									End Select
								Case "autoreconnection enabled"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										Case 0 : _conn.AutoReconnect = False
										Case 1 : _conn.AutoReconnect = True
									End Select
								Case "compression"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										' Also inverted: a compression value of 0 sets
										' DisableCompression to True.
										Case 0 : _conn.DisableCompression = True
										Case 1 : _conn.DisableCompression = False
									End Select
								Case "gatewayusagemethod"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										' Any value other than 0 or 1, including a negative one,
										' becomes 2. The bypass-for-local choice after the loop
										' reads that 2.
										Case 0 : gatewayMode = 0
										Case 1 : gatewayMode = 1
										Case Else : gatewayMode = 2
									End Select
								Case "gatewayprofileusagemethod"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										Case 0 : useForGateway = False
										Case 1 : useForGateway = True
									End Select
								Case "gatewaycredentialssource"
									Dim tempValue As Integer = Integer.Parse(currentRow(2))
									Select Case tempValue
										' The Case Else means any unlisted number selects
										' SelectLater rather than keeping the earlier method.
										Case 0 : _conn.TSGatewayLogonAuthMethod = Enums.TSGatewayLogonMethod.NTLM
										Case 1 : _conn.TSGatewayLogonAuthMethod = Enums.TSGatewayLogonMethod.SmartCard
										Case Else : _conn.TSGatewayLogonAuthMethod = Enums.TSGatewayLogonMethod.SelectLater
									End Select
							End Select
						Catch
						End Try
					End If
				End If
			End While
		End Using

		' Combines the two gateway keys. With the profile used and mode 1 or 2, the gateway is
		' enabled and auto-detect is off. With neither key in the file, the defaults (profile
		' used, mode 0) give gateway disabled and auto-detect on. When the profile is not used,
		' both flags are on and local addresses bypass the gateway only for mode 2.
		If useForGateway AndAlso gatewayMode > 0 Then
			_conn.TSGatewayEnabled = True
			_conn.TSGatewayAutoDetect = False
		ElseIf useForGateway AndAlso gatewayMode <= 0 Then
			_conn.TSGatewayEnabled = False
			_conn.TSGatewayAutoDetect = True
		Else
			_conn.TSGatewayEnabled = True
			_conn.TSGatewayAutoDetect = True
			If gatewayMode = 2 Then
				_conn.TSGatewayBypassForLocal = True
			Else
				_conn.TSGatewayBypassForLocal = False
			End If
		End If
	End Sub

	''' <summary>
	''' Returns the same object ImportSettings updated. It is meaningful after Load has run and
	''' DialogResult is OK.
	''' </summary>
	Public ReadOnly Property ConnectionProperties() As RDPConnectionProperties
		Get
			Return _conn
		End Get
	End Property

End Class
