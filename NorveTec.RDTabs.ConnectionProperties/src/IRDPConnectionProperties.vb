' Declares the editable settings for one remote desktop connection. These cover the target server
' and port, credentials, screen size and color depth, visual effects, local resource redirection,
' gateway routing, the startup program, notes, tab color and script switches. Implementers expose
' each setting as a read/write property, except the two passwords, which can only be set through
' SetPassword and SetTSGatewayPassword. The StringCollection import serves ResourceDevicesList.
Imports System.Collections.Specialized

Public Interface IRDPConnectionProperties

  Property ServerName() As String
  Property FavoriteName() As String
  Property RDPPort() As Integer
  Property ConnectToConsole() As Boolean
  Property UserName() As String
  Property DomainName() As String
  Property DesktopWidth() As Integer
  Property DesktopHeight() As Integer
  Property HideStatusBar() As Boolean
  ''' <summary>
  ''' The connection password is write-only: callers can store it, but the interface offers no way
  ''' to read it back.
  ''' </summary>
  Sub SetPassword(ByVal pw As String)
  Property BitDepth() As Enums.RDPColorDepth
  Property AudioRedirectionMode() As Enums.RDPAudioRedirection
  Property KeyboardHookMode() As Enums.RDPKeyboardHookMode
  Property ResourceDrives() As Boolean
  Property ResourcePrinters() As Boolean
  Property ResourceSerialPorts() As Boolean
  Property ResourceSmartCards() As Boolean
  Property DisplayDesktopBackground() As Boolean
  Property DisplayContentsWhileDragging() As Boolean
  Property DisplayMenuWindowAnimations() As Boolean
  Property DisplayThemes() As Boolean
  Property DisplayCursorShadows() As Boolean
  Property DisplayCursorBlinking() As Boolean
  Property CacheBitmaps() As Boolean
  Property AuthenticationLevel() As Enums.RDPAuthLevel
  Property DesktopDisplayMode() As Enums.DisplayMode
  Property ResourceDevices() As Boolean
  Property ResourceClipboard() As Boolean
  Property DisplayDesktopComposition() As Boolean
  Property DisplayFontSmoothing() As Boolean
  Property StartProgramAfterLogon() As Boolean
  Property StartProgramPath() As String
  Property StartProgramWorkingFolder() As String
  Property AutoReconnect() As Boolean
  Property AutoRedial() As Boolean
  Property TSGatewayEnabled() As Boolean
  Property TSGatewayAutoDetect() As Boolean
  Property TSGatewayServer() As String
  Property TSGatewayBypassForLocal() As Boolean
  Property TSGatewayLogonAuthMethod() As Enums.TSGatewayLogonMethod
  ''' <summary>
  ''' Drives are held as one String while the devices list below is a StringCollection, so code
  ''' copying one into the other must convert between the two forms.
  ''' </summary>
  Property ResourceDrivesList() As String
  Property ResourceDevicesList() As StringCollection
  Property DisableCompression() As Boolean
  Property NetworkLevelAuthentication() As Boolean
  Property TSGatewayUsername() As String
  Property TSGatewayDomain() As String
  Property ScaleDesktopToFit() As Boolean
  Property ScaleDesktopMaintainAspectRatio() As Boolean
  Property SuspendBackgroundNetworkTraffic() As Boolean
  ''' <summary>
  ''' The gateway password is likewise write-only, while the gateway user and domain above stay
  ''' readable.
  ''' </summary>
  Sub SetTSGatewayPassword(ByVal pw As String)
  Property Notes() As String
  Property TabColorHue() As Integer
  Property ScriptEnabledBeforeConnecting() As Boolean
  Property ScriptEnabledAfterConnected() As Boolean
  Property ScriptEnabledAfterDisconnected() As Boolean
  Property ScriptConnectAnywayOnError() As Boolean

End Interface
