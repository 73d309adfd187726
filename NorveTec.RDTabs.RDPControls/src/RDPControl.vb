' Declares RDPControl as a Windows Forms user control that implements IGenericTerminalProtocol and
' keeps its terminal object in a late-bound Object field. It sets pixel limits for desktop sizes
' and holds per-connection state in private fields, including connection state, redial counters,
' timing, status-bar resolution and three engine threads. Events let a host react to changes in
' the control, and designer-declared WithEvents fields hold the panels, buttons, timers, menus and
' status bar. A managed ShowWindow hides or shows a control by handle, and the parameterless
' constructor forwards to a two-argument overload.
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.ConnectionProperties.Enums
Imports NorveTec.RDTabs.Display
Imports NorveTec.RDTabs.Protocol
Imports NorveTec.RDTabs.PowerShell
Imports NorveTec.RDTabs.PowerShell.Engine
Imports System.ComponentModel
Imports System.Drawing.Text

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RDPControl
	Inherits System.Windows.Forms.UserControl
	Implements IGenericTerminalProtocol

	'Screen size (max) allowed for auto scaling
	Public Const MaxScreenX8 As Integer = 8192
	''' <summary>
	''' Together with MaxScreenX8 this gives a square limit of 8192 by 8192. The X5/Y5 pair below is
	''' 4096 by 2048, a 2:1 shape, and the X4/Y4 pair is 1600 by 1200, a 4:3 shape.
	''' </summary>
	Public Const MaxScreenY8 As Integer = 8192
	Public Const MaxScreenX5 As Integer = 4096
	Public Const MaxScreenY5 As Integer = 2048
	Public Const MaxScreenX4 As Integer = 1600
	Public Const MaxScreenY4 As Integer = 1200
	'Min screen size allowed - too small will crash ocx control (or maybe the win32 API...)
	Public Const MinScreenX As Integer = 200
	Public Const MinScreenY As Integer = 200
	Private MinScrollConnectToX As Integer
	Private MinScrollConnectToY As Integer
	''' <summary>
	''' Guid.NewGuid runs as part of constructing each instance, so every control starts with its
	''' own id.
	''' </summary>
	Private _connectionGUID As Guid = Guid.NewGuid()
	Private _desktopSize As Size
	Private _desktopAspectRatio As Double
	Private _statusbarResolutionWidth As Integer
	Private _statusbarResolutionHeight As Integer
	Private _statusbarResolutionBitDepth As Integer
	Private _statusbarResolutionReadyToCalculate As Boolean
	Private _areDevicesRedirected As Boolean
	Private _isNewConnection As Boolean
	Private _isPreConnecting As Boolean
	''' <summary>
	''' The redial counters and the limit all start at zero, as Integer fields do in VB.
	''' </summary>
	Private _redialCurrentCount As Integer
	Private _redialCurrentRetry As Integer
	Private _maxRedialTimes As Integer
	Private _isCancelling As Boolean
	Private _isReconnecting As Boolean
	Private _isReconnectingUsingMSBuiltin As Boolean
	Private _errorBlinkCount As Integer
	Private _hasEverConnected As Boolean
	Private _hasEverDisconnected As Boolean
	Private _password As String
	''' <summary>
	''' Until it is assigned this holds DateTime.MinValue, so a duration measured from it is only
	''' meaningful after a value has been stored.
	''' </summary>
	Private _timeConnected As DateTime
	Private _timeSpanConnected As TimeSpan
	Private _connectionState As RDPConnectionState
	Private _RDPVersion As RDPVersionType
	Private _RDPVersionString As String
	Private _nameBoxesTied As Boolean
	Private _isDialogOpen As Boolean
	Private _allowedToScreenCaptureOrChangeDisplayName As Boolean
	Private _regionSelectionControl As RegionSelection
	Private _originalStatusBarHeight As Integer
	Private _threadLaunchRemoteComputerInfoServer As String
	Private _threadLaunchRemoteComputerInfoPort As Integer
	Private _startDisconnectTime As DateTime
	Private _disconnectTimedOut As Boolean
	Private _disableMRUUpdating As Boolean
	Private _changeDisplayNameControl As ChangeDisplayName
	Private _terminalVisibility As Boolean
	''' <summary>
	''' The list is created with the instance, so it starts empty rather than as Nothing.
	''' </summary>
	Private _history As New List(Of ConnectionHistoryItem)
	Private _useRDTabsAutoReconnect As Boolean
	''' <summary>
	''' Among the Boolean fields here, this is the only one that starts as True; the rest begin as
	''' False.
	''' </summary>
	Private _statusBarVisibility As Boolean = True
	Private _tsGatewayIsSupported As Boolean
	Private _forceStatusBarInvisible As Boolean
	Private _forceScaledView As Boolean
	Private _allowedToFocus As Boolean
	Private _firstLineOfNotes As String
	Private _hasAttemptedConnect As Boolean
	''' <summary>
	''' All three engine-thread fields stay Nothing until they are assigned.
	''' </summary>
	Private _engineThreadBeforeConnecting As EngineThread
	Private _engineThreadAfterConnected As EngineThread
	Private _engineThreadAfterDisconnected As EngineThread

	'Declaration of the embedded ActiveX control (MSTSC wrapper)
	Private AxMsRdpClientTerminal As Object

	'Declaration of the Properties control
	Protected PropertiesControl As ConnectionPropertiesControl
	''' <summary>
	''' The last-properties field starts as a new, empty object. The current-properties field is
	''' Nothing until something is stored in it.
	''' </summary>
	Private _lastAXConnectionProperties As New RDPConnectionProperties
	Private _currentAXConnectionProperties As RDPConnectionProperties
	Private _pcSelectedTab As Integer
	''' <summary>
	''' Starting as String.Empty rather than Nothing lets string comparisons on this field work
	''' before any control name is stored.
	''' </summary>
	Private _pcFocusedControl As String = String.Empty

	''' <summary>
	''' Because the field is Shared, one value serves every RDPControl instance. HasValue stays
	''' False until a size is stored.
	''' </summary>
	Private Shared IconSize As Size? = Nothing

	'Custom public events
	' '''''''''''''''''''''' MAIN PANE *MUST* SUBSCRIBE TO THESE '''''''''''''''''''''''
	Public Event CloseTabClicked As CloseTabClickedEventHandler
	Public Event SetFocusToMeNow As SetFocusToMeNowEventHandler
	Public Event SaveToFavoritesClicked As SaveToFavoritesClickedEventHandler
	Public Event ScreenCaptureClicked As ScreenCaptureClickedEventHandler
	Public Event ScreenRegionCaptureClicked As ScreenRegionCaptureClickedEventHandler
	Public Event ConnectionStateChanged As ConnectionStateChangedEventHandler
	Public Event TitleBarChanged As TitleBarChangedEventHandler
	Public Event AddToMRUServers As AddToMRUServersEventHandler
	Public Event RequestCurrentMRUList As RequestCurrentMRUListEventHandler
	Public Event ConnectionMenuChanged As ConnectionMenuChangedEventHandler
	Public Event BadConnection As BadConnectionEventHandler
	Public Event CannotInitializeRDP As CannotInitializeRDPEventHandler
	Public Event RequestTitleBarStyles As RequestTitleBarStylesEventHandler
	Public Event RequestMiscApplicationSettings As RequestMiscApplicationSettingsEventHandler
	Public Event RequestAppWindowSize As RequestAppWindowSizeEventHandler
	Public Event RequestScriptName As RequestScriptNameEventHandler
	Public Event RequestSelectScript As RequestSelectScriptEventHandler
	Public Event DoIHaveInputFocus As DoIHaveInputFocusEventHandler
	Public Event TSGatewayDisableWarning As TSGatewayDisableWarningEventHandler
	Public Event TabColorHueChanged As TabColorHueChangedEventHandler

	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' WithEvents lets Handles clauses bind to these controls. If one of these fields is assigned a
	''' new object, those handlers move to the new object.
	''' </summary>
	Friend WithEvents PanelTerminal As System.Windows.Forms.Panel
	Friend WithEvents ButtonConnectToConnect As System.Windows.Forms.Button
	Friend WithEvents TimerConnectToAfterInitialize As System.Windows.Forms.Timer
	Friend WithEvents TimerStatusStripUpdate As System.Windows.Forms.Timer
	Friend WithEvents ButtonImport As System.Windows.Forms.Button
	Friend WithEvents PanelCoverAxControl As System.Windows.Forms.Panel
	Friend WithEvents ButtonCloseTab As System.Windows.Forms.Button
	Friend WithEvents TimerRedial As System.Windows.Forms.Timer
	Friend WithEvents TimerErrorBlink As System.Windows.Forms.Timer
	Friend WithEvents ToolTipMain As System.Windows.Forms.ToolTip
	Friend WithEvents ContextMenuStripScreenCapture As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents CONTEXTScreenCaptureEntireRemoteDesktopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents CONTEXTScreenCaptureRegionOfRemoteDesktopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ContextMenuStripMainMenu As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents SaveToFavoritesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ScreenCaptureEntireDesktopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ScreenCaptureRegionOfDesktopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ReconnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents DisconnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents CloseTabToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents TimerDisconnect As System.Windows.Forms.Timer
	Friend WithEvents ScaleDesktopToFitPaneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ChangeDisplayNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MultilabelConnecting As NorveTec.Controls.Multilabel
	Friend WithEvents ConnectionHistoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MultilabelConnectingCircle As NorveTec.Controls.Multilabel
	Friend WithEvents MultilabelConnectTo As NorveTec.Controls.Multilabel
	Friend WithEvents MaintainAspectRatioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ConnectionStatusBarRDP As ConnectionStatusBar
	Friend WithEvents TimerDisplayTickleWorkaround As System.Windows.Forms.Timer
	Friend WithEvents TimerDeferredScaleWorkOnResize As Timer

	'Windows API functions: show window
	Private Const SW_MAXIMIZE As Integer = &H3
	Private Const SW_MINIMIZE As Integer = &H6
	Private Const SW_RESTORE As Integer = &H9
	''' <summary>
	''' The enum repeats two of the constant values as named members. ShowWindow takes a plain
	''' Integer, so enum members must be converted before they are passed.
	''' </summary>
	Private Enum ShowWindowCommands
		SW_MINIMIZE = &H6
		SW_RESTORE = &H9
	End Enum
	''' <summary>
	''' The return value tells whether the window was visible before the call, not whether the
	''' call worked. user32 is absent under Mono, so this is done in managed code: minimizing
	''' the child window hides it, restoring shows it again.
	''' </summary>
	Private Shared Function ShowWindow(ByVal hwnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
		' Control.FromHandle returns Nothing when the handle does not belong to a Windows Forms
		' control in this process. In that case the function returns False and changes nothing.
		Dim window As Control = Control.FromHandle(hwnd)
		If window Is Nothing Then Return False
		' Assigning to the function name sets the return value before visibility changes, so the
		' caller gets the earlier state. For example, restoring a hidden control returns False.
		ShowWindow = window.Visible
		' Only SW_MINIMIZE (6) hides the control. SW_RESTORE (9), SW_MAXIMIZE (3) and any other
		' value set Visible to True, so a maximize request only shows the control and does not
		' resize it.
		window.Visible = (nCmdShow <> SW_MINIMIZE)
	End Function

	''' <summary>
	''' This parameterless constructor does no setup of its own. It passes False and
	''' RDPVersionType.NotAvailable to the two-argument constructor.
	''' </summary>
	Public Sub New()
		Me.New(False, RDPVersionType.NotAvailable)
	End Sub

End Class
