' Declares the settings of an RDP connection as properties that can be both read and written.
' These cover the display, authentication, redirected resources, scripts, the start program and
' the gateway. The two passwords are the exception: they can only be handed in through SetPassword
' and SetTSGatewayPassword, so nothing declared here returns a password.
' RemoteDesktopConnectionProperties below exposes members with the same names and types and
' forwards each one to an RDPConnectionProperties object.
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.ConnectionProperties.Enums

''' <summary>
''' Interface for the automation class, providing all connection properties of an RDP connection. 
''' The Disposed and Tag properties of the interface are hidden from Powershell.
''' </summary>
Public Interface IRemoteDesktopConnectionProperties
    Property AudioRedirectionMode As RDPAudioRedirection
    Property AuthenticationLevel As RDPAuthLevel
    Property AutoReconnect As Boolean
    Property AutoRedial As Boolean
    Property BitDepth As RDPColorDepth
    Property CacheBitmaps As Boolean
    Property ConnectToConsole As Boolean
    Property DesktopDisplayMode As DisplayMode
    Property DesktopHeight As Integer
    Property DesktopWidth As Integer
    ''' <summary>
    ''' The password is write-only. Callers pass it in through this method, and no property lets it
    ''' be read back.
    ''' </summary>
    Sub SetPassword(pw As String)
    Property DisableCompression As Boolean
    Property DisplayContentsWhileDragging As Boolean
    Property DisplayCursorBlinking As Boolean
    Property DisplayCursorShadows As Boolean
    Property DisplayDesktopComposition As Boolean
    Property DisplayDesktopBackground As Boolean
    Property DisplayFontSmoothing As Boolean
    Property DisplayMenuWindowAnimations As Boolean
    Property DisplayThemes As Boolean
    Property DomainName As String
    Property FavoriteName As String
    Property HideStatusBar As Boolean
    Property KeyboardHookMode As RDPKeyboardHookMode
    Property NetworkLevelAuthentication As Boolean
    Property Notes As String
    Property RDPPort As Integer
    Property ResourceClipboard As Boolean
    Property ResourceDevices As Boolean
    ''' <summary>
    ''' Devices are held as a StringCollection, whereas ResourceDrivesList further down is a single
    ''' String.
    ''' </summary>
    Property ResourceDevicesList As Collections.Specialized.StringCollection
    Property ResourceDrives As Boolean
    Property ResourceDrivesList As String
    Property ResourcePrinters As Boolean
    Property ResourceSerialPorts As Boolean
    Property ResourceSmartCards As Boolean
    Property ScaleDesktopMaintainAspectRatio As Boolean
    Property ScaleDesktopToFit As Boolean
    Property ScriptConnectAnywayOnError As Boolean
    Property ScriptEnabledAfterConnected As Boolean
    Property ScriptEnabledAfterDisconnected As Boolean
    Property ScriptEnabledBeforeConnecting As Boolean
    Property ServerName As String
    Property StartProgramAfterLogon As Boolean
    Property StartProgramPath As String
    Property StartProgramWorkingFolder As String
    Property SuspendBackgroundNetworkTraffic As Boolean
    Property TabColorHue As Integer
    Property TSGatewayAutoDetect As Boolean
    Property TSGatewayBypassForLocal As Boolean
    Property TSGatewayDomain As String
    Property TSGatewayEnabled As Boolean
    Property TSGatewayLogonAuthMethod As TSGatewayLogonMethod
    Property TSGatewayServer As String
    ''' <summary>
    ''' The gateway password is also write-only, like the connection password above. No property
    ''' returns it.
    ''' </summary>
    Sub SetTSGatewayPassword(pw As String)
    Property TSGatewayUsername As String
    Property UserName As String
End Interface
