' Declares the handler delegates nested in the partial RDPControl, three exception types it can
' raise, and the EventArgs classes passed between the control and its host. The notification
' classes take every value in their constructor and expose it read-only, so handlers only read
' them. The request classes expose settable properties that start at defaults, so a handler
' answers by writing into the same instance, and the raising code reads the values back after the
' handlers run. Connection state is kept as digit text and parsed back into an enum on each read.
Option Strict On
Option Explicit On

Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.Protocol
Imports NorveTec.RDTabs.PowerShell
Imports MSTSCLib

Partial Public Class RDPControl
    Inherits System.Windows.Forms.UserControl
    Implements IGenericTerminalProtocol

#Region "Events"

    ''' <summary>
    ''' Handler signatures for the control's events. The screen capture, focus and gateway-warning
    ''' handlers take plain EventArgs because nothing is passed with them; the others take the
    ''' matching argument class declared below.
    ''' </summary>
    Public Delegate Sub TabColorHueChangedEventHandler(ByVal sender As Object, ByVal e As RDPControlEventArgs_TabColorHueChanged)

    Public Delegate Sub RequestScriptNameEventHandler(ByVal sender As Object, ByVal e As RDPControlEventArgs_RequestScriptName)

    Public Delegate Sub RequestSelectScriptEventHandler(ByVal sender As Object, ByVal e As RDPControlEventArgs_RequestSelectScript)

    Public Delegate Sub RequestTitleBarStylesEventHandler(ByVal sender As Object, ByVal e As RDPControlEventArgs_RequestTitleBarStyles)

    Public Delegate Sub SaveToFavoritesClickedEventHandler(ByVal sender As Object, ByVal e As RDPControlEventArgs_SaveToFavorites)

    Public Delegate Sub ScreenCaptureClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    Public Delegate Sub ScreenRegionCaptureClickedEventHandler(ByVal sender As Object, ByVal e As RDPControlEventArgs_RegionSelection)

    Public Delegate Sub SetFocusToMeNowEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    Public Delegate Sub TSGatewayDisableWarningEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    Public Delegate Sub TitleBarChangedEventHandler(ByVal sender As Object, ByVal e As RDPControlEventArgs_TitleBarChanged)

#End Region

End Class

#Region "Exceptions"

''' <summary>
''' Both constructor arguments are optional, so New() gives a fixed message and no inner exception.
''' </summary>
Public Class RDPNotRegisteredException
    Inherits Exception

    Public Sub New(Optional m As String = "RDP ActiveX Control is Not Available", Optional ex As Exception = Nothing)
        MyBase.New(m, ex)
    End Sub
End Class


Public Class RDPDisconnectionTimeoutException
    Inherits Exception

    ''' <summary>
    ''' Takes only a message, so no inner exception is ever attached.
    ''' </summary>
    Public Sub New(Optional m As String = "The system timed out while waiting for the RDP ActiveX control to properly disconnect and clean up resources.")
        MyBase.New(m)
    End Sub
End Class


''' <summary>
''' Pairs the underlying exception with the RDPControl it came from, so the code that catches it can
''' reach that control without keeping its own reference.
''' </summary>
Public Class RDPRecoverableErrorException
    Inherits Exception

    Public Sub New(ByVal ex As Exception, ByVal ctrl As RDPControl)
        ' Chains to the three-argument constructor with a stock message, so the specific details
        ' live only in InnerException.
        Me.New("A recoverable exception has occurred in the RDP Control.  See inner exception for details.", ex, ctrl)
    End Sub

    Public Sub New(ByVal m As String, ByVal ex As Exception, ctrl As RDPControl)
        MyBase.New(m, ex)
        _rdpControl = ctrl
    End Sub

    Private _rdpControl As RDPControl = Nothing
    Public ReadOnly Property RDPControl() As RDPControl
        Get
            Return _rdpControl
        End Get
    End Property
End Class

#End Region

#Region "EventArgs"

#Region "Stateless EventArgs"

#Region "Global"

''' <summary>
''' Notifies the SaveToFavorites dialog when you press "Save to Favorites..."
''' </summary>
''' <remarks></remarks>
Public Class RDPControlEventArgs_SaveToFavorites
    Inherits EventArgs

#Region "Constructors"

    ''' <summary>
    ''' The password travels separately from the connection properties. Both are stored exactly as
    ''' passed, including Nothing, because these assignments replace the field initializers.
    ''' </summary>
    Public Sub New(ByVal properties As RDPConnectionProperties, ByVal pass As String)
        _properties = properties
        _password = pass
    End Sub

#End Region

#Region "Properties"

    Private _properties As RDPConnectionProperties = Nothing
    Public ReadOnly Property ConnectionProperties() As RDPConnectionProperties
        Get
            Return _properties
        End Get
    End Property

    Private _password As String = ""
    Public ReadOnly Property Password() As String
        Get
            Return _password
        End Get
    End Property

#End Region

End Class

#End Region

#Region "Client"

''' <summary>
''' EventArgs class which sends around a new title bar
''' </summary>
''' <remarks></remarks>
Public Class RDPControlEventArgs_TitleBarChanged
    Inherits EventArgs

#Region "Constructors"

    ''' <summary>
    ''' The text is stored unchanged; no trimming or length limit is applied here.
    ''' </summary>
    Public Sub New(ByVal newTitle As String)
        _newTitle = newTitle
    End Sub

#End Region

#Region "Properties"

    Private _newTitle As String = Nothing
    Public ReadOnly Property TitleBarText() As String
        Get
            Return _newTitle
        End Get
    End Property

#End Region

End Class

''' <summary>
''' Notifies AppWinForm to add ServerName to MRU Servers List
''' </summary>
''' <remarks></remarks>
Public Class RDPControlEventArgs_AddToMRUServers
    Inherits EventArgs

#Region "Constructors"

    Public Sub New(ByVal newServer As String)
        _server = newServer
    End Sub

#End Region

#Region "Properties"

    Private _server As String = Nothing
    Public ReadOnly Property ServerName() As String
        Get
            Return _server
        End Get
    End Property

#End Region

End Class

''' <summary>
''' Notifies the parent widget that it should change the status of the Connection Menu to a new state
''' </summary>
''' <remarks></remarks>
Public Class RDPControlEventArgs_ConnectionMenuChanged
    Inherits EventArgs

#Region "Constructors"

    ''' <summary>
    ''' Sets a new menu state for those menu options that can be changed.
    ''' </summary>
    ''' <param name="newSaveToFavorites"></param>
    ''' <param name="newScreenCapture"></param>
    ''' <param name="newReconnect"></param>
    ''' <param name="newDisconnect"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal newSaveToFavorites As Boolean, ByVal newScreenCapture As Boolean, ByVal newReconnect As Boolean, ByVal newDisconnect As Boolean, ByVal newReconnectText As String)
        ' Every flag and the text are replaced together, so a handler receives the complete menu
        ' state in one event rather than a change to a single item.
        _saveToFavorites = newSaveToFavorites
        _screenCapture = newScreenCapture
        _reconnect = newReconnect
        _disconnect = newDisconnect
        _reconnectText = newReconnectText
    End Sub

#End Region

#Region "Properties"

    Private _saveToFavorites As Boolean = False
    Public ReadOnly Property SaveToFavorites() As Boolean
        Get
            Return _saveToFavorites
        End Get
    End Property

    Private _screenCapture As Boolean = False
    Public ReadOnly Property ScreenCapture() As Boolean
        Get
            Return _screenCapture
        End Get
    End Property

    Private _reconnect As Boolean = False
    Public ReadOnly Property Reconnect() As Boolean
        Get
            Return _reconnect
        End Get
    End Property

    Private _disconnect As Boolean = False
    Public ReadOnly Property Disconnect() As Boolean
        Get
            Return _disconnect
        End Get
    End Property

    ''' <summary>
    ''' The constructor always overwrites this default, so passing Nothing as newReconnectText
    ''' yields Nothing, not this text. The ampersand marks the access key in Windows Forms menu
    ''' text.
    ''' </summary>
    Private _reconnectText As String = "&Reconnect"
    Public ReadOnly Property ReconnectText() As String
        Get
            Return _reconnectText
        End Get
    End Property

#End Region

End Class

''' <summary>
''' Notifies AppWinForm to handle a new bad connection, to remove any capability of reconnecting to this bad computer, and to add to the top of the MRU list.
''' </summary>
''' <remarks></remarks>
Public Class RDPControlEventArgs_BadConnection
    Inherits EventArgs

#Region "Constructors"

    ''' <summary>
    ''' Sets up a new state for a Bad Connection
    ''' </summary>
    ''' <param name="badServer"></param>
    ''' <param name="code"></param>
    ''' <param name="reason"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal badServer As String, ByVal code As Integer, ByVal reason As String)
        ' Server, code and reason are stored unchanged; nothing checks that the code is nonzero or
        ' the reason non-empty.
        _serverName = badServer
        _errorCode = code
        _errorReason = reason
    End Sub
#End Region

#Region "Properties"

    Private _serverName As String = ""
    Public ReadOnly Property ServerName() As String
        Get
            Return _serverName
        End Get
    End Property

    Private _errorCode As Integer = 0
    Public ReadOnly Property ErrorCode() As Integer
        Get
            Return _errorCode
        End Get
    End Property

    Private _errorReason As String = ""
    Public ReadOnly Property ErrorReason() As String
        Get
            Return _errorReason
        End Get
    End Property

#End Region

End Class

'''<Summary>
'''Shows if a connection has been disconnected (fully or partially)
'''</Summary>
'''<Remarks></Remarks>
Public Class RDPControlEventArgs_ConnectionStateChanged
    Inherits EventArgs

#Region "Constructors"

    ''' <summary>
    ''' Stores the enum's integer value as text, so Reconnecting becomes "4". The RDPConnectionState
    ''' property parses this text back.
    ''' </summary>
    Public Sub New(ByVal newState As RDPConnectionStates)
        _rdpConnectionState = CStr(newState)
    End Sub

    ''' <summary>
    ''' Translates the other connection-state enum into this class's numbering: Connecting maps to
    ''' 3, Connected to 1, and every other value falls to 0 (Disconnected). As a result,
    ''' DisconnectedError (2) and Reconnecting (4) can only arrive through the other constructor.
    ''' </summary>
    Public Sub New(ByVal newState As Enums.RDPConnectionState)
        Select Case newState
            Case Enums.RDPConnectionState.Connecting
                _rdpConnectionState = CStr(3)

            Case Enums.RDPConnectionState.Connected
                _rdpConnectionState = CStr(1)

            Case Else
                _rdpConnectionState = CStr(0)

        End Select
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Holds the state as decimal digit text. Each of the two constructors assigns it before any
    ''' read.
    ''' </summary>
    Private _rdpConnectionState As String = ""
    Public ReadOnly Property RDPConnectionState() As RDPConnectionStates
        Get
            ' Parses the stored text with CInt and casts it to the enum, so "1" returns Connected.
            ' The cast does not check that the number is a defined member.
            Return CType(CInt(_rdpConnectionState), RDPConnectionStates)
        End Get
    End Property

#End Region

#Region "Enums"

    ''' <summary>
    ''' These explicit numbers are the ones the second constructor writes as literals, so any
    ''' renumbering must be matched there.
    ''' </summary>
    Public Enum RDPConnectionStates As Integer
        Disconnected = 0

        Connected = 1

        DisconnectedError = 2

        Connecting = 3

        Reconnecting = 4

    End Enum
#End Region

End Class

''' <summary>
''' A toxic event, but if the control is not available, an exception is not suitable (since we may have false positives).  So, we can change our internal state to correspond to a notification of when the RDP ActiveX control cannot be used in any state or action semectic.
''' </summary>
''' <remarks></remarks>
Public Class RDPControlEventArgs_CannotInitializeRDP
    Inherits EventArgs

#Region "Constructors"

    ''' <summary>
    ''' The exception is stored as passed; Nothing is accepted and returned as is.
    ''' </summary>
    Public Sub New(ByVal err As Exception)
        _exc = err
    End Sub

#End Region

#Region "Properties"

    Private _exc As Exception
    Public ReadOnly Property ImmediateException() As Exception
        Get
            Return _exc
        End Get
    End Property

#End Region

End Class

#End Region

#Region "Server"

''' <summary>
''' Ask for the current app window's size & height of the outer tab panel
''' </summary>
''' <remarks></remarks>
Public Class RDPControlEventArgs_RequestAppWindowSize
    Inherits EventArgs

#Region "Constructors"

    ''' <summary>
    ''' Both sizes start at 0 by 0, and the raising code reads those back if no handler fills them
    ''' in.
    ''' </summary>
    Public Sub New()
        _appWindowSize = New Size(0, 0)
        _outerTabPanelSize = New Size(0, 0)
    End Sub

    ''' <summary>
    ''' Chains to New() first, so OuterTabPanelSize stays 0 by 0 while the app window size takes the
    ''' given value. A handler may still overwrite both.
    ''' </summary>
    Public Sub New(ByVal newAppWindowSize As Size)
        Me.New()
        _appWindowSize = newAppWindowSize
    End Sub

#End Region

#Region "Properties"

    Private _appWindowSize As Size
    Public Property AppWindowSize() As System.Drawing.Size
        Get
            Return _appWindowSize
        End Get
        Set(ByVal value As System.Drawing.Size)
            _appWindowSize = value
        End Set
    End Property

    Private _outerTabPanelSize As Size
    Public Property OuterTabPanelSize() As System.Drawing.Size
        Get
            Return _outerTabPanelSize
        End Get
        Set(ByVal value As System.Drawing.Size)
            _outerTabPanelSize = value
        End Set
    End Property

#End Region

End Class

''' <summary>
''' A request whose handler supplies title bar templates for each connection state, plus a maximum
''' length. Any value a handler leaves unset keeps the constructor default.
''' </summary>
Public Class RDPControlEventArgs_RequestTitleBarStyles
    Inherits EventArgs

#Region "Constructors"

    ''' <summary>
    ''' All three connection states default to the same "%D" template, New Connection defaults to
    ''' fixed text, and MaxLength starts at 0.
    ''' </summary>
    Public Sub New()
        _newConnection = "New Connection"
        _connecting = "%D"
        _connected = "%D"
        _disconnected = "%D"
        _maxLength = 0
    End Sub

#End Region

#Region "Properties"

    Private _newConnection As String
    Public Property NewConnection() As String
        Get
            Return _newConnection
        End Get
        Set(ByVal value As String)
            _newConnection = value
        End Set
    End Property

    Private _connecting As String
    Public Property Connecting() As String
        Get
            Return _connecting
        End Get
        Set(ByVal value As String)
            _connecting = value
        End Set
    End Property

    Private _connected As String
    Public Property Connected() As String
        Get
            Return _connected
        End Get
        Set(ByVal value As String)
            _connected = value
        End Set
    End Property

    Private _disconnected As String
    Public Property Disconnected() As String
        Get
            Return _disconnected
        End Get
        Set(ByVal value As String)
            _disconnected = value
        End Set
    End Property

    Private _maxLength As Integer
    Public Property MaxLength() As Integer
        Get
            Return _maxLength
        End Get
        Set(ByVal value As Integer)
            _maxLength = value
        End Set
    End Property

#End Region

End Class

''' <summary>
''' A request whose handler fills in redial, reconnection, focus, close and public-mode settings.
''' The raising code sees the defaults below for anything left unset.
''' </summary>
Public Class RDPControlEventArgs_RequestMiscApplicationSettings
    Inherits EventArgs

#Region "Constructors"

    ''' <summary>
    ''' Defaults are a redial delay of 5 with 10 attempts, a reconnection delay of 5 with 20
    ''' attempts, reconnection mode 0, and all three flags off. The delays and counts are Decimal,
    ''' not Integer.
    ''' </summary>
    Public Sub New()
        _redialDelay = 5
        _redialTimes = 10
        _reconnectionDelay = 5
        _reconnectionTimes = 20

        _autoReconnectMode = AutoReconnectionModes.RDTabsHandler
        _automaticallyCloseOnDisconnection = False
        _mayIStealFocusAfterConnecting = False
        _publicModeDisabled = False
    End Sub

#End Region

#Region "Properties"

    Private _redialDelay As Decimal
    Public Property RedialDelay() As Decimal
        Get
            Return _redialDelay
        End Get
        Set(ByVal value As Decimal)
            _redialDelay = value
        End Set
    End Property

    Private _redialTimes As Decimal
    Public Property RedialTimes() As Decimal
        Get
            Return _redialTimes
        End Get
        Set(ByVal value As Decimal)
            _redialTimes = value
        End Set
    End Property

    Private _reconnectionDelay As Decimal
    Public Property ReconnectionDelay() As Decimal
        Get
            Return _reconnectionDelay
        End Get
        Set(ByVal value As Decimal)
            _reconnectionDelay = value
        End Set
    End Property

    Private _reconnectionTimes As Decimal
    Public Property ReconnectionTimes() As Decimal
        Get
            Return _reconnectionTimes
        End Get
        Set(ByVal value As Decimal)
            _reconnectionTimes = value
        End Set
    End Property

    Private _autoReconnectMode As AutoReconnectionModes
    Public Property AutoReconnectMode() As AutoReconnectionModes
        Get
            Return _autoReconnectMode
        End Get
        Set(ByVal value As AutoReconnectionModes)
            _autoReconnectMode = value
        End Set
    End Property

    Private _automaticallyCloseOnDisconnection As Boolean
    Public Property AutomaticallyCloseOnDisconnection() As Boolean
        Get
            Return _automaticallyCloseOnDisconnection
        End Get
        Set(ByVal value As Boolean)
            _automaticallyCloseOnDisconnection = value
        End Set
    End Property

    Private _mayIStealFocusAfterConnecting As Boolean
    Public Property MayIStealFocusAfterConnecting() As Boolean
        Get
            Return _mayIStealFocusAfterConnecting
        End Get
        Set(ByVal value As Boolean)
            _mayIStealFocusAfterConnecting = value
        End Set
    End Property

    Private _publicModeDisabled As Boolean
    Public Property PublicModeDisabled() As Boolean
        Get
            Return _publicModeDisabled
        End Get
        Set(ByVal value As Boolean)
            _publicModeDisabled = value
        End Set
    End Property

#End Region

#Region "Enums"

    ''' <summary>
    ''' Mode 0 is the one the constructor picks by default.
    ''' </summary>
    Public Enum AutoReconnectionModes As Integer
        RDTabsHandler = 0

        MicrosoftHandler = 1

    End Enum

#End Region

End Class

''' <summary>
''' Used to Query whether or not we have input focus
''' </summary>
''' <remarks></remarks>
Public Class RDPControlEventArgs_DoIHaveInputFocus
    Inherits EventArgs

#Region "Constructors"

    Public Sub New()
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Reports False unless a handler sets it, so an unanswered query reads as no focus.
    ''' </summary>
    Private _doIHaveInputFocus As Boolean = False
    Public Property DoIHaveInputFocus() As Boolean
        Get
            Return _doIHaveInputFocus
        End Get
        Set(ByVal value As Boolean)
            _doIHaveInputFocus = value
        End Set
    End Property

#End Region

End Class

''' <summary>
''' Used to notify the outer tab panel of a screen region capture
''' </summary>
''' <remarks></remarks>
Public Class RDPControlEventArgs_RegionSelection
    Inherits EventArgs

#Region "Constructors"

    ''' <summary>
    ''' Carries the RegionSelection control itself rather than a rectangle, so the receiver works
    ''' with the live overlay. The setter allows a handler to replace it.
    ''' </summary>
    Public Sub New(ByVal newRegionSelectionControl As RegionSelection)
        _reg = newRegionSelectionControl
    End Sub

#End Region

#Region "Properties"

    Private _reg As RegionSelection
    Public Property RegionSelectionControl() As RegionSelection
        Get
            Return _reg
        End Get
        Set(ByVal value As RegionSelection)
            _reg = value
        End Set
    End Property

#End Region

End Class

''' <summary>
''' Used to request the current MRU list
''' </summary>
''' <remarks></remarks>
Public Class RDPControlEventArgs_RequestCurrentMRUList
    Inherits EventArgs

#Region "Constructors"

    Public Sub New()
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Starts as an empty list so a handler can add entries directly. The setter can also replace
    ''' the list entirely, including with Nothing.
    ''' </summary>
    Private _MRUList As New ArrayList
    Public Property MRUList() As ArrayList
        Get
            Return _MRUList
        End Get
        Set(ByVal value As ArrayList)
            _MRUList = value
        End Set
    End Property

#End Region

End Class

''' <summary>
''' Used to request that we change the tab's border and TabStrip color based on HUE only (no more grayscale)
''' </summary>
''' <remarks></remarks>
Public Class RDPControlEventArgs_TabColorHueChanged
    Inherits EventArgs

#Region "Constructors"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Routes through the Hue setter so the value is clamped.
    ''' </summary>
    Public Sub New(ByVal newHue As Integer)
        Me.New()
        Me.Hue = newHue
    End Sub

#End Region

#Region "Properties"

    Private _hue As Integer
    Public Property Hue() As Integer
        Get
            Return _hue
        End Get
        Set(ByVal value As Integer)
            ' Clamps to the range -1 through 359. For example, 400 becomes 359, -7 becomes -1, and
            ' 120 is kept. -1 is the only value below zero that passes.
            If value < -1 Then
                _hue = -1
            ElseIf value > 359 Then
                _hue = 359
            Else
                _hue = value
            End If
        End Set
    End Property

#End Region

End Class

''' <summary>
''' A request whose script file name is fixed at construction; a handler answers with a script name.
''' </summary>
Public Class RDPControlEventArgs_RequestScriptName
    Inherits EventArgs

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Chains to the empty constructor and then stores the file name. The parameterless form leaves
    ''' it Nothing, and ScriptFileName has no setter to change it later.
    ''' </summary>
    Public Sub New(ByVal fileName As String)
        Me.New
        Me._scriptFileName = fileName
    End Sub

    Private _scriptFileName As String
    Public ReadOnly Property ScriptFileName() As String
        Get
            Return _scriptFileName
        End Get
    End Property

    Private _scriptName As String
    Public Property ScriptName() As String
        Get
            Return _scriptName
        End Get
        Set(ByVal value As String)
            _scriptName = value
        End Set
    End Property

End Class

#End Region

#Region "MasterServer"

''' <summary>
''' Unlike the request above, both the file name and the script name are settable, so the handler
''' supplies the whole selection. Each stays Nothing until a handler sets it.
''' </summary>
Public Class RDPControlEventArgs_RequestSelectScript
    Inherits EventArgs

    Public Sub New()
    End Sub

    Private _scriptFileName As String
    Public Property ScriptFileName() As String
        Get
            Return _scriptFileName
        End Get
        Set(ByVal value As String)
            _scriptFileName = value
        End Set
    End Property

    Private _scriptName As String
    Public Property ScriptName() As String
        Get
            Return _scriptName
        End Get
        Set(ByVal value As String)
            _scriptName = value
        End Set
    End Property

End Class

#End Region

#End Region

#End Region
