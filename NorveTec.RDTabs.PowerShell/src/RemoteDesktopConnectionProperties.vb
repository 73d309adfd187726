' Wraps an RDPConnectionProperties object so that the PowerShell module can read and change an RDP
' connection's settings through IRDPConnectionProperties. The constructor chooses which underlying
' object to hold: it adopts a favorite's RDPConnectionProperties directly, reuses the object
' behind another wrapper, or builds a new one from the default connection and copies each readable
' setting from the source into it. After construction all state lives in the one private _prop
' field. Every property getter, property setter and password method forwards straight to that
' field, so the class keeps no values of its own. Because _prop may be shared with a favorite or
' with another wrapper, a change made through any of them is visible in the others.
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.ConnectionProperties.Enums

Namespace Global.NorveTec.RDTabs.ConnectionProperties

''' <summary>
''' Class implements the remote desktop connection properties interface for usage in the powershell module. It
''' is based on the remote desktop connection properties of the connection tab implemented in 
''' NorveTec.RDTabs.ConnectionProperties.
''' </summary>
Public Class RemoteDesktopConnectionProperties
    Implements IRDPConnectionProperties

    ''' <summary>
    ''' Every member reads from and writes to this object. It starts as Nothing and is assigned in
    ''' each branch of the constructor. The Else branch depends on it being assigned before the
    ''' first property copy, because each copy goes through a setter that dereferences this field.
    ''' </summary>
    Private _prop As RDPConnectionProperties = Nothing

    ''' <summary>
    ''' Friend, so wrappers can only be created from inside this assembly. The argument is
    ''' dereferenced at once by GetType, so passing Nothing raises a NullReferenceException before
    ''' any branch runs.
    ''' </summary>
    Friend Sub New(iProp As ConnectionProperties.IRDPConnectionProperties)
        ' First branch: an RDPConnectionProperties is held as it is, so this wrapper edits that
        ' same object, for example a favorite's settings. Second branch: another wrapper's
        ' SourceProperties is taken, so both wrappers point at one underlying object instead of
        ' one wrapping the other. The test compares exact runtime types with Is rather than
        ' TypeOf. An instance of a class derived from either type therefore takes neither branch
        ' and falls through to the copying path.
        If iProp.GetType Is GetType(RDPConnectionProperties) Then
            ' Handle the case where the connection is based on a favorite.
            Me._prop = iProp
        ElseIf iProp.GetType Is GetType(RemoteDesktopConnectionProperties) Then
            ' Handle the case where the connection is based on a json template where the properties are automatically setted on PropertiesChanged().
            Me._prop = CType(iProp, RemoteDesktopConnectionProperties).SourceProperties
        Else
            ' Handle the case where the connections is based on NorveTec.RDTabs.PowerShell.ConnectionTemplate.
            Me._prop = New RDPConnectionProperties(Global.NorveTec.RDTabs.AppSettings.Favorites.DefaultConnection)

            ' This is reached only for other implementations of the interface. By now _prop
            ' already holds a fresh object built from AppSettings.Favorites.DefaultConnection.
            ' Each assignment goes through this class's own setter and so lands in that fresh
            ' object. Any setting that is not assigned here keeps whatever value that construction
            ' gave it. Passwords are not copied, because the interface offers only SetPassword and
            ' SetTSGatewayPassword and no way to read them.
            Me.AudioRedirectionMode = iProp.AudioRedirectionMode
            Me.AuthenticationLevel = iProp.AuthenticationLevel
            Me.AutoReconnect = iProp.AutoReconnect
            Me.AutoRedial = iProp.AutoRedial
            Me.BitDepth = iProp.BitDepth
            Me.CacheBitmaps = iProp.CacheBitmaps
            Me.ConnectToConsole = iProp.ConnectToConsole
            Me.DesktopDisplayMode = iProp.DesktopDisplayMode
            ' Height and width are passed on exactly as read. This class applies no range check,
            ' so a zero or negative size reaches RDPConnectionProperties unchanged.
            Me.DesktopHeight = iProp.DesktopHeight
            Me.DesktopWidth = iProp.DesktopWidth
            Me.DisableCompression = iProp.DisableCompression
            Me.DisplayContentsWhileDragging = iProp.DisplayContentsWhileDragging
            Me.DisplayCursorBlinking = iProp.DisplayCursorBlinking
            Me.DisplayCursorShadows = iProp.DisplayCursorShadows
            Me.DisplayDesktopBackground = iProp.DisplayDesktopBackground
            Me.DisplayDesktopComposition = iProp.DisplayDesktopComposition
            Me.DisplayFontSmoothing = iProp.DisplayFontSmoothing
            Me.DisplayMenuWindowAnimations = iProp.DisplayMenuWindowAnimations
            Me.DisplayThemes = iProp.DisplayThemes
            Me.DomainName = iProp.DomainName
            ' The favorite name is copied along with the connection settings, so the new object
            ' carries the source's name even though it was seeded from the default connection.
            Me.FavoriteName = iProp.FavoriteName
            Me.HideStatusBar = iProp.HideStatusBar
            Me.KeyboardHookMode = iProp.KeyboardHookMode
            Me.NetworkLevelAuthentication = iProp.NetworkLevelAuthentication
            Me.Notes = iProp.Notes
            ' The port is copied as an Integer without a range check. Any limit on its value is up
            ' to RDPConnectionProperties.
            Me.RDPPort = iProp.RDPPort
            Me.ResourceClipboard = iProp.ResourceClipboard
            Me.ResourceDevices = iProp.ResourceDevices
            ' Only the reference to the source's StringCollection is passed to the setter; the
            ' strings are not copied one by one here.
            Me.ResourceDevicesList = iProp.ResourceDevicesList
            Me.ResourceDrives = iProp.ResourceDrives
            ' Unlike the device list, drives are held as one String and are copied as that single
            ' value.
            Me.ResourceDrivesList = iProp.ResourceDrivesList
            Me.ResourcePrinters = iProp.ResourcePrinters
            Me.ResourceSerialPorts = iProp.ResourceSerialPorts
            Me.ResourceSmartCards = iProp.ResourceSmartCards
            Me.ScaleDesktopMaintainAspectRatio = iProp.ScaleDesktopMaintainAspectRatio
            Me.ScaleDesktopToFit = iProp.ScaleDesktopToFit
            Me.ScriptConnectAnywayOnError = iProp.ScriptConnectAnywayOnError
            Me.ScriptEnabledAfterConnected = iProp.ScriptEnabledAfterConnected
            Me.ScriptEnabledAfterDisconnected = iProp.ScriptEnabledAfterDisconnected
            Me.ScriptEnabledBeforeConnecting = iProp.ScriptEnabledBeforeConnecting
            Me.ServerName = iProp.ServerName
            Me.StartProgramAfterLogon = iProp.StartProgramAfterLogon
            Me.StartProgramPath = iProp.StartProgramPath
            Me.StartProgramWorkingFolder = iProp.StartProgramWorkingFolder
            Me.SuspendBackgroundNetworkTraffic = iProp.SuspendBackgroundNetworkTraffic
            Me.TabColorHue = iProp.TabColorHue
            Me.TSGatewayAutoDetect = iProp.TSGatewayAutoDetect
            Me.TSGatewayBypassForLocal = iProp.TSGatewayBypassForLocal
            Me.TSGatewayDomain = iProp.TSGatewayDomain
            Me.TSGatewayEnabled = iProp.TSGatewayEnabled
            Me.TSGatewayLogonAuthMethod = iProp.TSGatewayLogonAuthMethod
            Me.TSGatewayServer = iProp.TSGatewayServer
            Me.TSGatewayUsername = iProp.TSGatewayUsername
            ' UserName is the last value copied. From here on this wrapper keeps no reference to
            ' iProp, whereas the first two branches keep using the source's object.
            Me.UserName = iProp.UserName
        End If
    End Sub

    ''' <summary>
    ''' Lets another wrapper's constructor reach the object behind this one. Wrapping a wrapper
    ''' therefore gives a second view of the same RDPConnectionProperties instead of a copy. Being
    ''' Friend, it is not one of the class's public members.
    ''' </summary>
    Friend ReadOnly Property SourceProperties As RDPConnectionProperties
        Get
            Return Me._prop
        End Get
    End Property

    ''' <summary>
    ''' Every property from here on follows one pattern: the getter returns the value stored in
    ''' _prop, and the setter writes the new value into _prop. Nothing in between checks, converts
    ''' or caches the value. Any validation, defaulting or change handling therefore comes only from
    ''' RDPConnectionProperties.
    ''' </summary>
    Public Property AudioRedirectionMode As RDPAudioRedirection Implements IRDPConnectionProperties.AudioRedirectionMode
        Get
            Return Me._prop.AudioRedirectionMode
        End Get
        Set(value As RDPAudioRedirection)
            Me._prop.AudioRedirectionMode = value
        End Set
    End Property

    Public Property AuthenticationLevel As RDPAuthLevel Implements IRDPConnectionProperties.AuthenticationLevel
        Get
            Return Me._prop.AuthenticationLevel
        End Get
        Set(value As RDPAuthLevel)
            Me._prop.AuthenticationLevel = value
        End Set
    End Property

    Public Property AutoReconnect As Boolean Implements IRDPConnectionProperties.AutoReconnect
        Get
            Return Me._prop.AutoReconnect
        End Get
        Set(value As Boolean)
            Me._prop.AutoReconnect = value
        End Set
    End Property

    Public Property AutoRedial As Boolean Implements IRDPConnectionProperties.AutoRedial
        Get
            Return Me._prop.AutoRedial
        End Get
        Set(value As Boolean)
            Me._prop.AutoRedial = value
        End Set
    End Property

    ''' <summary>
    ''' The RDPColorDepth value is forwarded as is. This class does not check that it is one of the
    ''' enum's defined members.
    ''' </summary>
    Public Property BitDepth As RDPColorDepth Implements IRDPConnectionProperties.BitDepth
        Get
            Return Me._prop.BitDepth
        End Get
        Set(value As RDPColorDepth)
            Me._prop.BitDepth = value
        End Set
    End Property

    Public Property CacheBitmaps As Boolean Implements IRDPConnectionProperties.CacheBitmaps
        Get
            Return Me._prop.CacheBitmaps
        End Get
        Set(value As Boolean)
            Me._prop.CacheBitmaps = value
        End Set
    End Property

    Public Property ConnectToConsole As Boolean Implements IRDPConnectionProperties.ConnectToConsole
        Get
            Return Me._prop.ConnectToConsole
        End Get
        Set(value As Boolean)
            Me._prop.ConnectToConsole = value
        End Set
    End Property

    ''' <summary>
    ''' A DisplayMode value is forwarded without any check against the desktop size properties
    ''' below. How the mode and the size interact is decided by RDPConnectionProperties.
    ''' </summary>
    Public Property DesktopDisplayMode As DisplayMode Implements IRDPConnectionProperties.DesktopDisplayMode
        Get
            Return Me._prop.DesktopDisplayMode
        End Get
        Set(value As DisplayMode)
            Me._prop.DesktopDisplayMode = value
        End Set
    End Property

    ''' <summary>
    ''' Height and width are separate Integer properties with no link between them here. Setting one
    ''' leaves the other unchanged in _prop.
    ''' </summary>
    Public Property DesktopHeight As Integer Implements IRDPConnectionProperties.DesktopHeight
        Get
            Return Me._prop.DesktopHeight
        End Get
        Set(value As Integer)
            Me._prop.DesktopHeight = value
        End Set
    End Property

    Public Property DesktopWidth As Integer Implements IRDPConnectionProperties.DesktopWidth
        Get
            Return Me._prop.DesktopWidth
        End Get
        Set(value As Integer)
            Me._prop.DesktopWidth = value
        End Set
    End Property

    Public Property DisableCompression As Boolean Implements IRDPConnectionProperties.DisableCompression
        Get
            Return Me._prop.DisableCompression
        End Get
        Set(value As Boolean)
            Me._prop.DisableCompression = value
        End Set
    End Property

    Public Property DisplayContentsWhileDragging As Boolean Implements IRDPConnectionProperties.DisplayContentsWhileDragging
        Get
            Return Me._prop.DisplayContentsWhileDragging
        End Get
        Set(value As Boolean)
            Me._prop.DisplayContentsWhileDragging = value
        End Set
    End Property

    Public Property DisplayCursorBlinking As Boolean Implements IRDPConnectionProperties.DisplayCursorBlinking
        Get
            Return Me._prop.DisplayCursorBlinking
        End Get
        Set(value As Boolean)
            Me._prop.DisplayCursorBlinking = value
        End Set
    End Property

    Public Property DisplayCursorShadows As Boolean Implements IRDPConnectionProperties.DisplayCursorShadows
        Get
            Return Me._prop.DisplayCursorShadows
        End Get
        Set(value As Boolean)
            Me._prop.DisplayCursorShadows = value
        End Set
    End Property

    Public Property DisplayDesktopBackground As Boolean Implements IRDPConnectionProperties.DisplayDesktopBackground
        Get
            Return Me._prop.DisplayDesktopBackground
        End Get
        Set(value As Boolean)
            Me._prop.DisplayDesktopBackground = value
        End Set
    End Property

    Public Property DisplayDesktopComposition As Boolean Implements IRDPConnectionProperties.DisplayDesktopComposition
        Get
            Return Me._prop.DisplayDesktopComposition
        End Get
        Set(value As Boolean)
            Me._prop.DisplayDesktopComposition = value
        End Set
    End Property

    Public Property DisplayFontSmoothing As Boolean Implements IRDPConnectionProperties.DisplayFontSmoothing
        Get
            Return Me._prop.DisplayFontSmoothing
        End Get
        Set(value As Boolean)
            Me._prop.DisplayFontSmoothing = value
        End Set
    End Property

    Public Property DisplayMenuWindowAnimations As Boolean Implements IRDPConnectionProperties.DisplayMenuWindowAnimations
        Get
            Return Me._prop.DisplayMenuWindowAnimations
        End Get
        Set(value As Boolean)
            Me._prop.DisplayMenuWindowAnimations = value
        End Set
    End Property

    Public Property DisplayThemes As Boolean Implements IRDPConnectionProperties.DisplayThemes
        Get
            Return Me._prop.DisplayThemes
        End Get
        Set(value As Boolean)
            Me._prop.DisplayThemes = value
        End Set
    End Property

    Public Property DomainName As String Implements IRDPConnectionProperties.DomainName
        Get
            Return Me._prop.DomainName
        End Get
        Set(value As String)
            Me._prop.DomainName = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this changes the held object. In the favorite branch of the constructor, that object
    ''' is the favorite's own RDPConnectionProperties.
    ''' </summary>
    Public Property FavoriteName As String Implements IRDPConnectionProperties.FavoriteName
        Get
            Return Me._prop.FavoriteName
        End Get
        Set(value As String)
            Me._prop.FavoriteName = value
        End Set
    End Property

    Public Property HideStatusBar As Boolean Implements IRDPConnectionProperties.HideStatusBar
        Get
            Return Me._prop.HideStatusBar
        End Get
        Set(value As Boolean)
            Me._prop.HideStatusBar = value
        End Set
    End Property

    Public Property KeyboardHookMode As RDPKeyboardHookMode Implements IRDPConnectionProperties.KeyboardHookMode
        Get
            Return Me._prop.KeyboardHookMode
        End Get
        Set(value As RDPKeyboardHookMode)
            Me._prop.KeyboardHookMode = value
        End Set
    End Property

    Public Property NetworkLevelAuthentication As Boolean Implements IRDPConnectionProperties.NetworkLevelAuthentication
        Get
            Return Me._prop.NetworkLevelAuthentication
        End Get
        Set(value As Boolean)
            Me._prop.NetworkLevelAuthentication = value
        End Set
    End Property

    Public Property Notes As String Implements IRDPConnectionProperties.Notes
        Get
            Return Me._prop.Notes
        End Get
        Set(value As String)
            Me._prop.Notes = value
        End Set
    End Property

    ''' <summary>
    ''' Any Int32 value is accepted at this level, including 0 or a value above 65535. Range
    ''' handling, if any, belongs to RDPConnectionProperties.
    ''' </summary>
    Public Property RDPPort As Integer Implements IRDPConnectionProperties.RDPPort
        Get
            Return Me._prop.RDPPort
        End Get
        Set(value As Integer)
            Me._prop.RDPPort = value
        End Set
    End Property

    Public Property ResourceClipboard As Boolean Implements IRDPConnectionProperties.ResourceClipboard
        Get
            Return Me._prop.ResourceClipboard
        End Get
        Set(value As Boolean)
            Me._prop.ResourceClipboard = value
        End Set
    End Property

    Public Property ResourceDevices As Boolean Implements IRDPConnectionProperties.ResourceDevices
        Get
            Return Me._prop.ResourceDevices
        End Get
        Set(value As Boolean)
            Me._prop.ResourceDevices = value
        End Set
    End Property

    ''' <summary>
    ''' The collection is forwarded in both directions without being converted, so its contents are
    ''' whatever RDPConnectionProperties stores.
    ''' </summary>
    Public Property ResourceDevicesList As Collections.Specialized.StringCollection Implements IRDPConnectionProperties.ResourceDevicesList
        Get
            Return Me._prop.ResourceDevicesList
        End Get
        Set(value As Collections.Specialized.StringCollection)
            Me._prop.ResourceDevicesList = value
        End Set
    End Property

    Public Property ResourceDrives As Boolean Implements IRDPConnectionProperties.ResourceDrives
        Get
            Return Me._prop.ResourceDrives
        End Get
        Set(value As Boolean)
            Me._prop.ResourceDrives = value
        End Set
    End Property

    ''' <summary>
    ''' The drive selection is a single String rather than a collection. It is forwarded without any
    ''' parsing or splitting here.
    ''' </summary>
    Public Property ResourceDrivesList As String Implements IRDPConnectionProperties.ResourceDrivesList
        Get
            Return Me._prop.ResourceDrivesList
        End Get
        Set(value As String)
            Me._prop.ResourceDrivesList = value
        End Set
    End Property

    Public Property ResourcePrinters As Boolean Implements IRDPConnectionProperties.ResourcePrinters
        Get
            Return Me._prop.ResourcePrinters
        End Get
        Set(value As Boolean)
            Me._prop.ResourcePrinters = value
        End Set
    End Property

    Public Property ResourceSerialPorts As Boolean Implements IRDPConnectionProperties.ResourceSerialPorts
        Get
            Return Me._prop.ResourceSerialPorts
        End Get
        Set(value As Boolean)
            Me._prop.ResourceSerialPorts = value
        End Set
    End Property

    Public Property ResourceSmartCards As Boolean Implements IRDPConnectionProperties.ResourceSmartCards
        Get
            Return Me._prop.ResourceSmartCards
        End Get
        Set(value As Boolean)
            Me._prop.ResourceSmartCards = value
        End Set
    End Property

    Public Property ScaleDesktopMaintainAspectRatio As Boolean Implements IRDPConnectionProperties.ScaleDesktopMaintainAspectRatio
        Get
            Return Me._prop.ScaleDesktopMaintainAspectRatio
        End Get
        Set(value As Boolean)
            Me._prop.ScaleDesktopMaintainAspectRatio = value
        End Set
    End Property

    Public Property ScaleDesktopToFit As Boolean Implements IRDPConnectionProperties.ScaleDesktopToFit
        Get
            Return Me._prop.ScaleDesktopToFit
        End Get
        Set(value As Boolean)
            Me._prop.ScaleDesktopToFit = value
        End Set
    End Property

    Public Property ScriptConnectAnywayOnError As Boolean Implements IRDPConnectionProperties.ScriptConnectAnywayOnError
        Get
            Return Me._prop.ScriptConnectAnywayOnError
        End Get
        Set(value As Boolean)
            Me._prop.ScriptConnectAnywayOnError = value
        End Set
    End Property

    Public Property ScriptEnabledAfterConnected As Boolean Implements IRDPConnectionProperties.ScriptEnabledAfterConnected
        Get
            Return Me._prop.ScriptEnabledAfterConnected
        End Get
        Set(value As Boolean)
            Me._prop.ScriptEnabledAfterConnected = value
        End Set
    End Property

    Public Property ScriptEnabledAfterDisconnected As Boolean Implements IRDPConnectionProperties.ScriptEnabledAfterDisconnected
        Get
            Return Me._prop.ScriptEnabledAfterDisconnected
        End Get
        Set(value As Boolean)
            Me._prop.ScriptEnabledAfterDisconnected = value
        End Set
    End Property

    Public Property ScriptEnabledBeforeConnecting As Boolean Implements IRDPConnectionProperties.ScriptEnabledBeforeConnecting
        Get
            Return Me._prop.ScriptEnabledBeforeConnecting
        End Get
        Set(value As Boolean)
            Me._prop.ScriptEnabledBeforeConnecting = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing here requires a server name, so Nothing or an empty string is stored as given.
    ''' </summary>
    Public Property ServerName As String Implements IRDPConnectionProperties.ServerName
        Get
            Return Me._prop.ServerName
        End Get
        Set(value As String)
            Me._prop.ServerName = value
        End Set
    End Property

    Public Property StartProgramAfterLogon As Boolean Implements IRDPConnectionProperties.StartProgramAfterLogon
        Get
            Return Me._prop.StartProgramAfterLogon
        End Get
        Set(value As Boolean)
            Me._prop.StartProgramAfterLogon = value
        End Set
    End Property

    Public Property StartProgramPath As String Implements IRDPConnectionProperties.StartProgramPath
        Get
            Return Me._prop.StartProgramPath
        End Get
        Set(value As String)
            Me._prop.StartProgramPath = value
        End Set
    End Property

    Public Property StartProgramWorkingFolder As String Implements IRDPConnectionProperties.StartProgramWorkingFolder
        Get
            Return Me._prop.StartProgramWorkingFolder
        End Get
        Set(value As String)
            Me._prop.StartProgramWorkingFolder = value
        End Set
    End Property

    Public Property SuspendBackgroundNetworkTraffic As Boolean Implements IRDPConnectionProperties.SuspendBackgroundNetworkTraffic
        Get
            Return Me._prop.SuspendBackgroundNetworkTraffic
        End Get
        Set(value As Boolean)
            Me._prop.SuspendBackgroundNetworkTraffic = value
        End Set
    End Property

    ''' <summary>
    ''' The hue is an Integer forwarded without clamping. This class does not restrict it to any
    ''' range.
    ''' </summary>
    Public Property TabColorHue As Integer Implements IRDPConnectionProperties.TabColorHue
        Get
            Return Me._prop.TabColorHue
        End Get
        Set(value As Integer)
            Me._prop.TabColorHue = value
        End Set
    End Property

    Public Property TSGatewayAutoDetect As Boolean Implements IRDPConnectionProperties.TSGatewayAutoDetect
        Get
            Return Me._prop.TSGatewayAutoDetect
        End Get
        Set(value As Boolean)
            Me._prop.TSGatewayAutoDetect = value
        End Set
    End Property

    Public Property TSGatewayBypassForLocal As Boolean Implements IRDPConnectionProperties.TSGatewayBypassForLocal
        Get
            Return Me._prop.TSGatewayBypassForLocal
        End Get
        Set(value As Boolean)
            Me._prop.TSGatewayBypassForLocal = value
        End Set
    End Property

    Public Property TSGatewayDomain As String Implements IRDPConnectionProperties.TSGatewayDomain
        Get
            Return Me._prop.TSGatewayDomain
        End Get
        Set(value As String)
            Me._prop.TSGatewayDomain = value
        End Set
    End Property

    Public Property TSGatewayEnabled As Boolean Implements IRDPConnectionProperties.TSGatewayEnabled
        Get
            Return Me._prop.TSGatewayEnabled
        End Get
        Set(value As Boolean)
            Me._prop.TSGatewayEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' The gateway logon method is forwarded as a TSGatewayLogonMethod value. Like the other enum
    ''' properties, it is not checked against the defined members.
    ''' </summary>
    Public Property TSGatewayLogonAuthMethod As TSGatewayLogonMethod Implements IRDPConnectionProperties.TSGatewayLogonAuthMethod
        Get
            Return Me._prop.TSGatewayLogonAuthMethod
        End Get
        Set(value As TSGatewayLogonMethod)
            Me._prop.TSGatewayLogonAuthMethod = value
        End Set
    End Property

    Public Property TSGatewayServer As String Implements IRDPConnectionProperties.TSGatewayServer
        Get
            Return Me._prop.TSGatewayServer
        End Get
        Set(value As String)
            Me._prop.TSGatewayServer = value
        End Set
    End Property

    Public Property TSGatewayUsername As String Implements IRDPConnectionProperties.TSGatewayUsername
        Get
            Return Me._prop.TSGatewayUsername
        End Get
        Set(value As String)
            Me._prop.TSGatewayUsername = value
        End Set
    End Property

    Public Property UserName As String Implements IRDPConnectionProperties.UserName
        Get
            Return Me._prop.UserName
        End Get
        Set(value As String)
            Me._prop.UserName = value
        End Set
    End Property

    ''' <summary>
    ''' Hands the password straight to _prop.SetPassword. No getter exists, so a password set here
    ''' cannot be read back through this class. The copying constructor branch never calls this
    ''' method, so such a wrapper has only the password its fresh object was built with until this
    ''' is called.
    ''' </summary>
    Public Sub SetPassword(pw As String) Implements IRDPConnectionProperties.SetPassword
        Me._prop.SetPassword(pw)
    End Sub

    ''' <summary>
    ''' Forwards the gateway password to _prop in the same write-only way as SetPassword. It too is
    ''' never called during construction.
    ''' </summary>
    Public Sub SetTSGatewayPassword(pw As String) Implements IRDPConnectionProperties.SetTSGatewayPassword
        Me._prop.SetTSGatewayPassword(pw)
    End Sub
End Class
End Namespace
