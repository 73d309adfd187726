Imports System.Drawing
Imports NorveTec.RDTabs.ConnectionProperties

''' <summary>
''' Defines The Interface That Is Necessary For Classes Representing A Different Protocols
''' </summary>
''' <remarks></remarks>
Public Interface IGenericTerminalProtocol
    '   Menu methods
    Sub CallSaveToFavorites() '   Call When Connection Should Be Saved To Favorties
    Sub CallChangeDisplayName() '   The User Wants To Change The Tab Display Name
    Sub CallScreenCapture() '   The User Wants To Capture The Window
    Sub CallScreenRegionCapture() '   The User Wants To Capture A Region
    Sub CallConnect() '   Begin Connection
    Sub CallReconnect() '   When The User Wants To Reconnect
    Sub CallDisconnect() '   The User Wants To Disconnect
    Sub CallClose() '   The User Wants Us To Close

    '   Reset The Terminal
    Sub Reset(properties As RDPConnectionProperties,
Optional isNewTab As Boolean = True)

    '   Close the control
    Function CloseTerminalControl() As Boolean

    Sub SetConnectionAsNotNew()

    '   Focus to terminal or ....
    Sub FocusToTerminalOrConnectionProperties()

    '   Update most recently used list
    Sub UpdateMRU(MRUList As ArrayList)

    '   Update tab menus
    Sub UpdateToolStripAndMenus(Optional raise As Boolean = True)

    ''' <summary>
    ''' TitleData defaults to Nothing, so every implementation has to accept a call that carries no
    ''' title data.
    ''' </summary>
    Sub RaiseTitleBarChanged(Optional titleData As TitleXlate.TitleData = Nothing)

    Sub RaiseConnectionMenuChanged()

    ReadOnly Property ShouldBeCached As Boolean
    ReadOnly Property IsConnected As Boolean
    ReadOnly Property IsConnecting As Boolean
    ReadOnly Property IsDisconnecting As Boolean
    ReadOnly Property HasEverConnected As Boolean

    ''' <summary>
    ''' These report whether the matching menu items apply, kept apart from the connection state
    ''' properties above.
    ''' </summary>
    ReadOnly Property SaveToFavoritesState As Boolean
    ReadOnly Property ReconnectState As Boolean
    ReadOnly Property DisconnectState As Boolean

    '   Texts
    ReadOnly Property ReconnectStateText As String

    '   Collect Cache Reference
    Function SuspendProtocolAndGetCacheReference() As Object


    ''' <summary>
    ''' Do not update the most recently used list
    ''' </summary>
    Property DisableMRUUpdating As Boolean

    ''' <summary>
    ''' Write-only, so callers can set it but can never read it back through this interface.
    ''' </summary>
    WriteOnly Property InlineAutoComplete As Boolean

    ReadOnly Property DisconnectedIcon As Drawing.Icon

    ReadOnly Property ConnectedIcon As Drawing.Icon

    ReadOnly Property StaticConnectingIcon As Drawing.Icon

    ''' <summary>
    ''' Two connecting icons are offered so a caller can show either a still or an animated image
    ''' while connecting.
    ''' </summary>
    ReadOnly Property AnimatableConnectingIcon As Drawing.Icon

    '   Window Visibility
    Property TerminalVisibility As Boolean

    Function GetConnectionWindowSize() As Size

    Sub UpdateMRU()
    ReadOnly Property IsInputFocusOnThisSession As Object
    Function GetStatusBarHeight() As Integer
    Sub GetRDPDevices(ByRef curDevices As SelectRedirectDevices.DeviceInfoCollection)
    ReadOnly Property CurrentTabColorHue As Integer
    ReadOnly Property ConnectionGUID As String
    ReadOnly Property CurrentConnectionState As Enums.RDPConnectionState
    ReadOnly Property RDPVersion As Enums.RDPVersionType
    ReadOnly Property RDPVersionString As String
    Property AllowedToFocus As Boolean
    Property ForceScaledView As Boolean
    Property ForceStatusBarInvisible As Boolean
    Property StatusBarVisible As Boolean
    Property AllowedToScreenCaptureOrChangeDisplayName As Boolean
End Interface
