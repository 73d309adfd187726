' Holds the settings of one saved remote desktop connection entry and maps each one to an XML
' element through XmlSerializer attributes. Passwords live only as encrypted byte arrays, each
' paired with its own random salt; a plain-text password element read on load is encrypted by its
' setter, and because that getter returns Nothing it is never written back. The entry's place in a
' folder tree is one backslash-joined string of XmlConvert-encoded names, and shared helpers
' encode, decode and compare such paths. The copy constructor and Duplicate make clones with a new
' FavID, two masking methods overwrite most settings with either type defaults or fixed
' non-default values, and sorting goes by FavoriteName.
Imports System.Xml.Serialization
Imports NorveTec.RDTabs.ConnectionProperties.Enums
Imports System.Security.Cryptography


''' <summary>
''' Serialized as a root element; the parameterless constructor below is the one XmlSerializer
''' calls, after which each XML element present overwrites the field defaults that follow.
''' </summary>
<XmlRoot("RDPConnectionProperties")> _
Public Class RDPConnectionProperties
    Implements IComparable
    Implements IRDPConnectionProperties

#Region "Member Variables"

    ''' <summary>
    ''' Default remote desktop port; an element in the XML replaces it on load.
    ''' </summary>
    Private _RDPPort As Integer = 3389
    Private _connectToConsole As Boolean = False
    Private _serverName As String = ""
    Private _favoriteName As String = ""
    Private _favoriteFolderPath As String = ""
    Private _userName As String = ""
    ''' <summary>
    ''' Encrypted main password; it is only meaningful together with _salt, and when _salt is
    ''' Nothing GetDecryptedPassword falls back to ProtectedData with KeyModule.key.Key as entropy.
    ''' </summary>
    Private _password() As Byte = Nothing
    Private _domainName As String = ""
    Private _desktopWidth As Integer = 0
    Private _desktopHeight As Integer = 0
    Private _desktopDisplayMode As DisplayMode = DisplayMode.FitAppWindow
    Private _hideStatusBar As Boolean = False
    Private _bitDepth As RDPColorDepth = RDPColorDepth.ThirtyTwoBit
    Private _audioRedirectionMode As RDPAudioRedirection = RDPAudioRedirection.DisableSound
    Private _keyboardHookMode As RDPKeyboardHookMode = RDPKeyboardHookMode.OnlyLocal
    Private _resourceDrives As Boolean = False
    Private _resourcePrinters As Boolean = False
    Private _resourceSerialPorts As Boolean = False
    Private _resourceSmartCards As Boolean = False
    Private _resourceDevices As Boolean = False
    Private _resourceClipboard As Boolean = True
    Private _resourceDrivesList As String = "*"   'All Drives
    ''' <summary>
    ''' Starts as an empty collection rather than Nothing, so items the serializer adds on load have
    ''' somewhere to go.
    ''' </summary>
    Private _resourceDevicesList As System.Collections.Specialized.StringCollection = New System.Collections.Specialized.StringCollection()
    Private _disableCompression As Boolean = False
    Private _displayDesktopBackground As Boolean = False
    Private _displayContentsWhileDragging As Boolean = False
    Private _displayMenuWindowAnimations As Boolean = False
    Private _displayThemes As Boolean = False
    Private _displayCursorShadows As Boolean = True
    Private _displayCursorBlinking As Boolean = True
    Private _displayDesktopComposition As Boolean = False
    Private _displayFontSmoothing As Boolean = False
    Private _cacheBitmaps As Boolean = False
    Private _authenticationLevel As RDPAuthLevel = RDPAuthLevel.Attempt
    Private _startProgramAfterLogon As Boolean = False
    Private _startProgramPath As String = ""
    Private _startProgramWorkingFolder As String = ""
    Private _autoReconnect As Boolean = True
    Private _autoRedial As Boolean = False
    Private _TSGatewayEnabled As Boolean = False
    Private _TSGatewayAutoDetect As Boolean = True
    Private _TSGatewayServer As String = ""
    Private _TSGatewayBypassForLocal As Boolean = True
    Private _TSGatewayLogonAuthMethod As TSGatewayLogonMethod = TSGatewayLogonMethod.SelectLater
    Private _networkLevelAuthentication As Boolean = True
    Private _TSGatewayUsername As String = ""
    ''' <summary>
    ''' Encrypted gateway password, paired with _tsSalt the same way _password is paired with _salt.
    ''' </summary>
    Private _TSGatewayPassword() As Byte = Nothing
    Private _TSGatewayDomain As String = ""
    Private _scaleDesktopToFit As Boolean = False
    Private _scaleDesktopMaintainAspectRatio As Boolean = True
    Private _suspendBackgroundNetworkTraffic As Boolean = False

    Private _notes As String = ""

    ''' <summary>
    ''' Empty here, but both constructors replace it with a new GUID.
    ''' </summary>
    Private _favID As Guid = Guid.Empty

    Private _salt() As Byte = Nothing
    Private _tsSalt() As Byte = Nothing    'salt for the TS Gateway Password

    Private _tabColorHue As Integer = -1    'Tab color (HUE)

    'Scripting
    Private _scriptBeforeConnecting As String = ""
    Private _scriptAfterConnected As String = ""
    Private _scriptAfterDisconnected As String = ""
    Private _scriptEnabledBeforeConnecting As Boolean = False
    Private _scriptEnabledAfterConnected As Boolean = False
    Private _scriptEnabledAfterDisconnected As Boolean = False
    Private _scriptConnectAnywayOnError As Boolean = False

    ''' <summary>
    ''' Held as an Object boxing a Boolean; the PasswordMask accessors convert it back with CBool.
    ''' </summary>
    Private _passwordMask As Object = False
    ''' <summary>
    ''' True makes FavoriteName fall back to ServerName when no favorite name is set.
    ''' </summary>
    Private _autoFavoriteName As Boolean = True

    Private _TSGatewayPasswordMask As Object = False
#End Region

    ''' <summary>
    ''' Copies the settings of p one by one through the public setters, so each setter's trimming,
    ''' clamping and copying rules apply to the copied values. ServerName is assigned before
    ''' FavoriteName so that, with auto naming on, a blank favorite name resolves to the copied
    ''' server name instead of an empty one.
    ''' </summary>
    Public Sub New(ByVal p As RDPConnectionProperties)
        RDPPort = p.RDPPort
        ConnectToConsole = p.ConnectToConsole
        ServerName = p.ServerName
        FavoriteName = p.FavoriteName
        EncodedFavoriteFolderPath = p.EncodedFavoriteFolderPath
        UserName = p.UserName

        'Copy salt & password if present in origin, else decrypt and re-encrypt
        If p.Salt IsNot Nothing Then
            _password = p._password
            _salt = p._salt
            _TSGatewayPassword = p._TSGatewayPassword
            _tsSalt = p._tsSalt
        Else
            SetPassword(p.GetDecryptedPassword())
            SetTSGatewayPassword(p.GetDecryptedTSGatewayPassword())
        End If

        DomainName = p.DomainName
        DesktopWidth = p.DesktopWidth
        DesktopHeight = p.DesktopHeight
        DesktopDisplayMode = p.DesktopDisplayMode
        ScaleDesktopToFit = p.ScaleDesktopToFit
        SuspendBackgroundNetworkTraffic = p.SuspendBackgroundNetworkTraffic
        HideStatusBar = p.HideStatusBar
        BitDepth = p.BitDepth
        AudioRedirectionMode = p.AudioRedirectionMode
        KeyboardHookMode = p.KeyboardHookMode
        ResourceDrives = p.ResourceDrives
        ResourcePrinters = p.ResourcePrinters
        ResourceSerialPorts = p.ResourceSerialPorts
        ResourceSmartCards = p.ResourceSmartCards
        ResourceDevices = p.ResourceDevices
        ResourceClipboard = p.ResourceClipboard
        ResourceDrivesList = p.ResourceDrivesList
        ' The ResourceDevicesList setter makes its own collection, so later changes to p's device
        ' list do not reach the copy.
        ResourceDevicesList = p.ResourceDevicesList
        DisableCompression = p.DisableCompression
        DisplayDesktopBackground = p.DisplayDesktopBackground
        DisplayContentsWhileDragging = p.DisplayContentsWhileDragging
        DisplayMenuWindowAnimations = p.DisplayMenuWindowAnimations
        DisplayThemes = p.DisplayThemes
        DisplayCursorShadows = p.DisplayCursorShadows
        DisplayCursorBlinking = p.DisplayCursorBlinking
        DisplayDesktopComposition = p.DisplayDesktopComposition
        DisplayFontSmoothing = p.DisplayFontSmoothing
        CacheBitmaps = p.CacheBitmaps
        AuthenticationLevel = p.AuthenticationLevel
        StartProgramAfterLogon = p.StartProgramAfterLogon
        StartProgramPath = p.StartProgramPath
        StartProgramWorkingFolder = p.StartProgramWorkingFolder
        AutoReconnect = p.AutoReconnect
        AutoRedial = p.AutoRedial
        TSGatewayEnabled = p.TSGatewayEnabled
        TSGatewayAutoDetect = p.TSGatewayAutoDetect
        TSGatewayServer = p.TSGatewayServer
        TSGatewayBypassForLocal = p.TSGatewayBypassForLocal
        TSGatewayLogonAuthMethod = p.TSGatewayLogonAuthMethod
        NetworkLevelAuthentication = p.NetworkLevelAuthentication
        TSGatewayUsername = p.TSGatewayUsername
        TSGatewayDomain = p.TSGatewayDomain
        ScaleDesktopToFit = p.ScaleDesktopToFit
        ScaleDesktopMaintainAspectRatio = p.ScaleDesktopMaintainAspectRatio
        SuspendBackgroundNetworkTraffic = p.SuspendBackgroundNetworkTraffic
        Notes = p.Notes
        ScriptBeforeConnecting = p.ScriptBeforeConnecting
        ScriptAfterConnected = p.ScriptAfterConnected
        ScriptAfterDisconnected = p.ScriptAfterDisconnected
        ScriptEnabledBeforeConnecting = p.ScriptEnabledBeforeConnecting
        ScriptEnabledAfterConnected = p.ScriptEnabledAfterConnected
        ScriptEnabledAfterDisconnected = p.ScriptEnabledAfterDisconnected
        ScriptConnectAnywayOnError = p.ScriptConnectAnywayOnError

        ' The copy always gets a new identity; Duplicate puts the original FavID back when asked.
        FavID = Guid.NewGuid()

        ' The mask flags are not serialized, so copying them here is the only way they pass to a
        ' clone.
        PasswordMask = p.PasswordMask
        TSGatewayPasswordMask = p.TSGatewayPasswordMask
        TabColorHue = p.TabColorHue

    End Sub

    ''' <summary>
    ''' Overwrites most settings with values that differ from what assigning Nothing would give for
    ''' their type (0, False, Nothing, Guid.Empty). Per the existing notes, this lets masked entries
    ''' keep these attributes in a comparison and count as equal. The passwords and
    ''' EncodedFavoriteFolderPath are left as they are.
    ''' </summary>
    Public Sub SetValuesToNONNullForMasking()
        '   For obscuring duplicate detection remove attribs that are not masked from comparison (make them the same for all connectons)
        'Set all values to non-NULL so they won't be removed. 
        ' 
        ' Test for this via debugger shows out-of-order of the list (nonNULL elements first then NULL elements following)
        ' Debugger listbox => AI ND LM PW RP TG TP TS SC SD HP MM SE TX CR MD MA AA AR
        ' '=> SC SD AA AI AM AR AS AU CC CK DC DI DM DY FA HP KH LM MD MM NA PM PD PE PU PW RP SE SP SR SS RO RS RL RD RP RN RC RW RX RT SN TC TE TP TW TX CR SY TF TG TH TD TS
        '


        RDPPort = 1  'Remember this is in original and masked class - Int Value Not Null or 0
        ' True differs from False, the value Nothing gives a Boolean; every Boolean below is set
        ' to True for the same reason.
        ConnectToConsole = True
        ' Each string gets the same one-letter value, so all entries match on it while it still
        ' differs from Nothing.
        ServerName = "A"
        ' With auto naming on, a non-blank value is trimmed and stored as is, so FavoriteName
        ' reads back as "A".
        FavoriteName = "A"
        UserName = "A"
        'Password can be anything and is dealt with elsewhere
        DomainName = "A"
        DesktopWidth = 1  'Int Value Not Null or 0
        DesktopHeight = 1   'Int Value Not Null or 0
        DesktopDisplayMode = DisplayMode.FitAppWindow   'Enum Value Not Null or 0 as 0 (Custom)
        ScaleDesktopToFit = True
        SuspendBackgroundNetworkTraffic = True
        HideStatusBar = True
        BitDepth = RDPColorDepth.EightBit  'Enum  Not Null or 0
        AudioRedirectionMode = RDPAudioRedirection.PlayAtRemote 'enum Not Null or 0 as 0 (RedirectToClient)
        KeyboardHookMode = RDPKeyboardHookMode.AlwaysRemote 'enum Not Null or 0 as 0 (OnlyLocal)
        ResourceDrives = True
        ResourcePrinters = True
        ResourceSerialPorts = True
        ResourceSmartCards = True
        ResourceDevices = True
        ResourceClipboard = True
        ResourceDrivesList = "A"
        ' A new collection is created before adding "A", so the entry's earlier device list is
        ' dropped rather than changed in place.
        ResourceDevicesList = New System.Collections.Specialized.StringCollection()
        ResourceDevicesList.Add("A")
        DisableCompression = True
        DisplayDesktopBackground = True
        DisplayContentsWhileDragging = True
        DisplayMenuWindowAnimations = True
        DisplayThemes = True
        DisplayCursorShadows = True
        DisplayCursorBlinking = True
        DisplayDesktopComposition = True
        DisplayFontSmoothing = True
        CacheBitmaps = True
        AuthenticationLevel = RDPAuthLevel.Attempt   'enum  Not Null or 0 as 0 (None)
        StartProgramAfterLogon = True
        StartProgramPath = "A"
        StartProgramWorkingFolder = "A"
        AutoReconnect = True
        AutoRedial = True
        TSGatewayEnabled = True
        TSGatewayAutoDetect = True
        TSGatewayServer = "A"
        TSGatewayBypassForLocal = True
        ' -1 is forced into the enum with CType so the value cannot equal 0, whatever members the
        ' enum defines.
        TSGatewayLogonAuthMethod = CType(-1, TSGatewayLogonMethod)   'enum  Not Null or 0
        NetworkLevelAuthentication = True
        TSGatewayUsername = "A"
        PasswordMask = True
        TSGatewayDomain = "A"
        'TSGatewayPassword - dealt with elsewhere
        TSGatewayPasswordMask = True
        ScaleDesktopToFit = True
        ScaleDesktopMaintainAspectRatio = True
        SuspendBackgroundNetworkTraffic = True
        Notes = "A"
        ' A fixed GUID that is never Guid.Empty, so every masked entry carries the same FavID.
        FavID = New Guid(1, 1, 1, New Byte() {1, 1, 1, 1, 1, 1, 1, 1})
        ' 1 lies inside the 0..359 range that the TabColorHue setter keeps, so it is stored
        ' unchanged.
        TabColorHue = 1 'Int Masked
        ScriptBeforeConnecting = "A"  'Note : Script memo fields are not masked.
        ScriptAfterConnected = "A"
        ScriptAfterDisconnected = "A"
        ScriptEnabledBeforeConnecting = True
        ScriptEnabledAfterConnected = True
        ScriptEnabledAfterDisconnected = True
        ScriptConnectAnywayOnError = True

    End Sub

    ''' <summary>
    ''' Resets each listed setting by assigning Nothing, which in VB gives the type's default: 0 for
    ''' Integer and enum values, False for Boolean, Nothing for String and collections, and
    ''' Guid.Empty for FavID. The encrypted password arrays, their salts and the folder path are
    ''' left as they are.
    ''' </summary>
    Public Sub SetValuesToNullForMasking()
        'Test for this via debugger - shows original order of attribs and what the mask value is set to.


        RDPPort = Nothing  'Int32 ,'AI
        ConnectToConsole = Nothing   '   ,'AICC
        ServerName = Nothing  'String ,'AI,'AILM,'SN
        ' _favoriteName becomes Nothing; with auto naming on, FavoriteName then reads back as
        ' ServerName, which the line above has also set to Nothing.
        FavoriteName = Nothing  'String ,'AI,'AILM
        UserName = Nothing   'String ,'AINDLMUSUS
        DomainName = Nothing   'String ,'AINDLMDD
        DesktopWidth = Nothing   'Int32 ,'HPWDHPSC
        DesktopHeight = Nothing  'Int32 ,'HPHTHPSC
        DesktopDisplayMode = Nothing  'enumDisplayMode ,'HPDM,'SC
        ScaleDesktopToFit = Nothing    '  ,'SC
        SuspendBackgroundNetworkTraffic = Nothing  'HPSR,'SC
        HideStatusBar = Nothing  'HPHS,'SC
        BitDepth = Nothing  'enumRDPColorDepth,'MMBD
        AudioRedirectionMode = Nothing  'enumRDPAudioRedirection,'MMAR
        KeyboardHookMode = Nothing  'enumRDPKeyboardHookMode,'MMKH
        ResourceDrives = Nothing    '  ,'SLRP,'SLRD
        ResourcePrinters = Nothing    '  ,'SLRP,'DNRN
        ResourceSerialPorts = Nothing    '  ,'SLRP,'DNRX
        ResourceSmartCards = Nothing    '  ,'SLRP,'DNRC
        ResourceDevices = Nothing    '  ,'SLRP
        ResourceClipboard = Nothing    '  ,'SLRP,'DNRW
        ' Stores Nothing directly, because the property setter does no null check.
        ResourceDrivesList = Nothing  'String ,'SLRP,'SLRD,'DNRT
        ' The setter stores Nothing instead of an empty collection, so the entry has no device
        ' list at all.
        ResourceDevicesList = Nothing  'System.Collections.Specialized.StringCollection ,'SLRP,'DNRT
        DisableCompression = Nothing    '  ,'SNSNDC
        DisplayDesktopBackground = Nothing    '  ,'DIDC,'DNSD
        DisplayContentsWhileDragging = Nothing    '  ,'DIDC,'DNCW
        DisplayMenuWindowAnimations = Nothing    '  ,'DIDC,'DNMW
        DisplayThemes = Nothing    '  ,'DIDC,'DNTY
        DisplayCursorShadows = Nothing    '  ,'DIDC,'DNCS
        DisplayCursorBlinking = Nothing    '  ,'DIDC
        DisplayDesktopComposition = Nothing    '  ,'DIDC,'DNCO
        DisplayFontSmoothing = Nothing    '  ,'DIDC,'DNFS
        CacheBitmaps = Nothing    '  ,'DIDC,'DNCB
        AuthenticationLevel = Nothing  'enumRDPAuthLevel,'DNAL
        StartProgramAfterLogon = Nothing    '  ,'PASL,'PASP
        StartProgramPath = Nothing  'String ,'PASL,'PASP
        StartProgramWorkingFolder = Nothing  'String ,'PASL,'PASP
        AutoReconnect = Nothing    '  ,'SNRN,'SNRE
        AutoRedial = Nothing    '  ,'TSTG,'SNAR
        TSGatewayEnabled = Nothing    '  ,'TSTG,'SNTE
        TSGatewayAutoDetect = Nothing    '  ,'TSTG,'SNTA
        TSGatewayServer = Nothing  'String ,'TSTG,'SNTS
        TSGatewayBypassForLocal = Nothing    '  ,'TSTG,'SNTB
        TSGatewayLogonAuthMethod = Nothing  'enumTSGatewayLogonMethod,'TSTG
        NetworkLevelAuthentication = Nothing    '  ,'TSTG,'DNTC
        TSGatewayUsername = Nothing  'String ,'TSTG,'SLTX,'DNTU
        TSGatewayPasswordMask = Nothing  '  ,'TSTG,'SLTX,'DNTW
        ' Both mask flags end up False; their Object fields box the Boolean False.
        PasswordMask = Nothing  '  ,'TSTG,'SLTX,'DNTW
        TSGatewayDomain = Nothing  'String ,'TSTG,'SLTX,'DNTD
        TSGatewayPasswordMask = Nothing  '  ,'TSTG
        ScaleDesktopToFit = Nothing    '  ,'HPSC
        ScaleDesktopMaintainAspectRatio = Nothing    '  ,'HPSC
        SuspendBackgroundNetworkTraffic = Nothing    '  ,'HPSR
        Notes = Nothing  'String ,'SLNO
        ' Nothing converts to Guid.Empty for the structure.
        FavID = Nothing  'Guid
        ' 0 is inside the clamp range, so the stored hue is 0, not the -1 used for no color.
        TabColorHue = Nothing  'Int32
        ScriptBeforeConnecting = Nothing  'String
        ScriptAfterConnected = Nothing  'String
        ScriptAfterDisconnected = Nothing  'String
        ScriptEnabledBeforeConnecting = Nothing
        ScriptEnabledAfterConnected = Nothing
        ScriptEnabledAfterDisconnected = Nothing
        ScriptConnectAnywayOnError = Nothing

    End Sub

    ''' <summary>
    ''' XmlSerializer goes through here; a FavID element in the XML replaces this GUID, while an
    ''' entry saved without one keeps the new GUID.
    ''' </summary>
    Public Sub New()
        FavID = Guid.NewGuid()
    End Sub


#Region "Public Methods"

    ''' <summary>
    ''' Builds the clone through the copy constructor. With preserveFavID True, the clone keeps this
    ''' entry's FavID and, when this entry has a salt, shares its encrypted arrays. With False, it
    ''' gets a new FavID, and both passwords are decrypted and encrypted again with fresh salts, so
    ''' the clone's stored bytes differ from this entry's even though the plain passwords are the
    ''' same.
    ''' </summary>
    Public Function Duplicate(Optional ByVal preserveFavID As Boolean = False) As RDPConnectionProperties
        Dim newProps As New RDPConnectionProperties(Me)
        If preserveFavID Then
            newProps.FavID = FavID
        Else
            newProps.SetPassword(GetDecryptedPassword())
            newProps.SetTSGatewayPassword(GetDecryptedTSGatewayPassword())
        End If
        Return newProps
    End Function

    ''' <summary>
    ''' Sorts by FavoriteName, which includes the ServerName fallback, so an unnamed entry sorts
    ''' under its server name. String.CompareTo uses culture-sensitive comparison, and obj must be
    ''' an RDPConnectionProperties or the CType throws.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Return FavoriteName.CompareTo(CType(obj, RDPConnectionProperties).FavoriteName)
    End Function

#End Region

    ''' <summary>
    ''' The setter trims, so " srv1 " is stored as "srv1"; Nothing is kept as Nothing rather than
    ''' turned into "".
    ''' </summary>
    <XmlElementAttribute("serverName")> _
    Public Property ServerName() As String Implements IRDPConnectionProperties.ServerName
        Get
            Return _serverName
        End Get
        Set(ByVal Value As String)
            If (Value IsNot Nothing) Then
                _serverName = Value.Trim
            Else
                _serverName = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not serialized, so after a load it holds its default of True unless code sets it; it must be
    ''' set before FavoriteName is assigned to change how blanks are handled.
    ''' </summary>
    <XmlIgnore()>
    Public Property UseAutoFavoriteNamingForEmptyFavoriteNames() As Boolean
        Get
            Return _autoFavoriteName
        End Get
        Set(ByVal Value As Boolean)
            _autoFavoriteName = Value
        End Set
    End Property

    ''' <summary>
    ''' With auto naming on, the getter returns ServerName whenever the stored name is Nothing or
    ''' only whitespace; for example, a stored "  " with ServerName "srv1" reads back as "srv1". The
    ''' setter keeps Nothing as Nothing, stores a copy of the current ServerName for a blank value
    ''' when auto naming is on, and otherwise stores the trimmed value. A ServerName taken over in
    ''' this way does not follow later changes to ServerName.
    ''' </summary>
    <XmlElementAttribute("favoriteName")> _
    Public Property FavoriteName() As String Implements IRDPConnectionProperties.FavoriteName
        Get
            If (_autoFavoriteName) Then
                If (_favoriteName Is Nothing) OrElse (_favoriteName.Trim = "") Then
                    Return Me.ServerName
                End If
                Return _favoriteName
            End If
            Return _favoriteName
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then
                _favoriteName = Nothing
            ElseIf (_autoFavoriteName AndAlso (Value.Trim = "")) Then
                _favoriteName = Me.ServerName
            Else
                _favoriteName = Value.Trim
            End If

        End Set
    End Property

    ''' <summary>
    ''' Encoded path (full path and favorite name as seen on the treenode)
    ''' </summary>
    <XmlElementAttribute("encodedFavoriteFolderPath")> _
    Public Property EncodedFavoriteFolderPath() As String
        Get
            Return _favoriteFolderPath
        End Get
        Set(ByVal Value As String)
            _favoriteFolderPath = Value
        End Set
    End Property

    ''' <summary>
    ''' Fully encoded favorite path (including the encoded favorite name)
    ''' </summary>
    Public ReadOnly Property EncodedFullPath() As String
        Get
            Dim folderPath As String = EncodedFavoriteFolderPath
            Dim favoriteName As String = System.Xml.XmlConvert.EncodeName(Me.FavoriteName)
            If (folderPath IsNot Nothing) Then
                If String.Equals(Left(folderPath, 5), "ROOT\", StringComparison.OrdinalIgnoreCase) Then
                    folderPath = Mid(folderPath, 5) & "\" & favoriteName
                Else
                    folderPath = "\" & favoriteName
                End If
            End If
            Return folderPath
        End Get
    End Property

    ''' <summary>
    ''' Compares the full path without regard to case, so "\servers\web" matches "\Servers\WEB". The
    ''' shared String.Equals also treats two Nothing values as equal.
    ''' </summary>
    Public Function IsEqualByEncodedFullPath(ByVal encodedPath As String) As Boolean
        Return String.Equals(Me.EncodedFullPath, encodedPath, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Encodes and joins the folder names, for example {"ROOT","My Servers"} becomes
    ''' "ROOT\My_x0020_Servers".
    ''' </summary>
    Public Sub SetFavoriteFolderPathArray(ByVal pathArray() As String)
        _favoriteFolderPath = EncodePathArray(pathArray)
    End Sub

    ''' <summary>
    ''' Splits and decodes the stored path; an empty or Nothing path returns Nothing, not an empty
    ''' array.
    ''' </summary>
    Public Function GetFavoriteFolderPathArray() As String()
        Return DecodePathArray(_favoriteFolderPath)
    End Function

    ''' <summary>
    ''' Each name is passed through XmlConvert.EncodeName before joining, so a space becomes
    ''' "_x0020_", and a backslash inside a name is escaped rather than left to act as a separator.
    ''' A Nothing or empty array gives "".
    ''' </summary>
    Public Shared Function EncodePathArray(ByVal pathArray() As String) As String
        Dim path As String = ""

        If (pathArray IsNot Nothing) Then
            For i As Integer = 0 To pathArray.Length - 1
                If (i > 0) Then path &= "\"

                path &= System.Xml.XmlConvert.EncodeName(pathArray(i))
            Next
        End If

        Return path
    End Function

    ''' <summary>
    ''' In VB, comparing Nothing to "" is True, so both an empty path and a Nothing path return
    ''' Nothing. Otherwise it splits on every backslash and decodes each part, so
    ''' "ROOT\My_x0020_Servers" gives {"ROOT","My Servers"}.
    ''' </summary>
    Public Shared Function DecodePathArray(ByVal path As String) As String()
        If (path = "") Then Return Nothing
        Dim pathArray() As String = path.Split("\"c)

        For i As Integer = 0 To pathArray.Length - 1
            pathArray(i) = System.Xml.XmlConvert.DecodeName(pathArray(i))
        Next

        Return pathArray
    End Function

    ''' <summary>
    ''' Two empty paths decode to Nothing and therefore compare equal.
    ''' </summary>
    Public Shared Function ArePathsEqual(ByVal path1 As String, ByVal path2 As String) As Boolean
        Return ArePathArraysEqual(DecodePathArray(path1), DecodePathArray(path2))
    End Function

    ''' <summary>
    ''' Two Nothing arrays are equal, and one Nothing array is never equal to an array. The entries
    ''' of both input arrays are uppercased in place, so callers see their own arrays changed. The
    ''' arrays are then encoded again and compared as strings, so {"ROOT","web"} and {"root","WEB"}
    ''' both become "ROOT\WEB" and are equal.
    ''' </summary>
    Public Shared Function ArePathArraysEqual(ByVal pathArray1() As String, ByVal pathArray2() As String) As Boolean
        If (pathArray1 Is Nothing) AndAlso (pathArray2 Is Nothing) Then
            Return True
        ElseIf (pathArray1 Is Nothing) OrElse (pathArray2 Is Nothing) Then
            Return False
        End If

        For i As Integer = 0 To pathArray1.Length - 1
            pathArray1(i) = pathArray1(i).ToUpper
        Next
        For i As Integer = 0 To pathArray2.Length - 1
            pathArray2(i) = pathArray2(i).ToUpper
        Next

        'Compare encoded path strings (doing path or individual item comparisons runs into issues with the ROOT\ vs \ path items)
        If EncodePathArray(pathArray1) = EncodePathArray(pathArray2) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A one-element array; EncodePathArray turns it into "ROOT" with no trailing backslash, which
    ''' EncodedFullPath maps to "\" plus the favorite name.
    ''' </summary>
    Public Shared Function GetDefaultRootPath() As String()
        Dim a(0) As String

        a(0) = "ROOT"

        Return a
    End Function

    <XmlElementAttribute("RDPPort")> _
    Public Property RDPPort() As Integer Implements IRDPConnectionProperties.RDPPort
        Get
            Return _RDPPort
        End Get
        Set(ByVal Value As Integer)
            _RDPPort = Value
        End Set
    End Property

    <XmlElementAttribute("connectToConsole")> _
    Public Property ConnectToConsole() As Boolean Implements IRDPConnectionProperties.ConnectToConsole
        Get
            Return _connectToConsole
        End Get
        Set(ByVal Value As Boolean)
            _connectToConsole = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, without the trimming that ServerName applies.
    ''' </summary>
    <XmlElementAttribute("userName")> _
    Public Property UserName() As String Implements IRDPConnectionProperties.UserName
        Get
            Return _userName
        End Get
        Set(ByVal Value As String)
            _userName = Value
        End Set
    End Property

    ''' <summary>
    ''' Set by serializer. If you are reading this value, then something is wrong in calling software!!!
    ''' </summary>
    ''' <returns>Always returns empty string. Should only be used to set value by serializer.</returns>
    <XmlElementAttribute("password", IsNullable:=False)> _
    Public Overridable Property Password() As String
        Get
            Return Nothing
        End Get
        Set(ByVal Value As String)
            If (Value <> "") Then SetPassword(Value)
        End Set
    End Property

    ''' <summary>
    ''' Raw encrypted bytes as saved. When the XML has no salt element, the value is read through
    ''' the ProtectedData branch of GetDecryptedPassword.
    ''' </summary>
    <XmlElementAttribute("encryptedPassword")> _
    Public Overridable Property EncryptedPassword() As Byte()
        Get
            Return _password
        End Get
        Set(ByVal Value As Byte())
            _password = Value
        End Set
    End Property

    <XmlElementAttribute("salt")> _
    Public Overridable Property Salt() As Byte()
        Get
            Return _salt
        End Get
        Set(ByVal Value As Byte())
            _salt = Value
        End Set
    End Property


    ''' <summary>
    ''' Each call creates a new random salt, so setting the same password twice gives different
    ''' stored bytes. Both "" and Nothing clear the password and the salt together, leaving no
    ''' password at all.
    ''' </summary>
    Public Overridable Sub SetPassword(ByVal pw As String) Implements IRDPConnectionProperties.SetPassword
        If pw <> "" Then
            Dim salt() As Byte = ProtectedPasswordKey.GenerateRandomSalt()
            Dim pass() As Byte = ProtectedPasswordKey.EncryptPassword(pw, salt)

            _salt = salt
            _password = pass
        Else  'password = "" 
            _salt = Nothing
            _password = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Note: This is probably something that would be better in another class
    ''' </summary>
    Public Overridable Function GetDecryptedPassword() As String
        ' Three outcomes: with a salt, it decrypts through ProtectedPasswordKey; without a salt
        ' but with KeyModule.key.Key set, it unprotects with ProtectedData for the current user,
        ' using that key as entropy; otherwise it returns "". Any exception also gives "", so a
        ' failed decryption cannot be told apart from no password.
        Try
            If _password IsNot Nothing Then
                'decrypt password so we can use it with RDP
                If _salt IsNot Nothing Then
                    Return ProtectedPasswordKey.DecryptPassword(_password, _salt)
                ElseIf KeyModule.key.Key IsNot Nothing Then
                    Return ProtectedPasswordKey.ConvertByteArrayToString(ProtectedData.Unprotect(_password, KeyModule.key.Key, DataProtectionScope.CurrentUser))
                End If
            End If

            Return ""
        Catch ex As Exception
            Return ""
        End Try

    End Function

    <XmlElementAttribute("domainName")> _
    Public Property DomainName() As String Implements IRDPConnectionProperties.DomainName
        Get
            Return _domainName
        End Get
        Set(ByVal Value As String)
            _domainName = Value
        End Set
    End Property

    <XmlElementAttribute("desktopWidth")> _
    Public Property DesktopWidth() As Integer Implements IRDPConnectionProperties.DesktopWidth
        Get
            Return _desktopWidth
        End Get
        Set(ByVal Value As Integer)
            _desktopWidth = Value
        End Set
    End Property

    <XmlElementAttribute("desktopHeight")> _
    Public Property DesktopHeight() As Integer Implements IRDPConnectionProperties.DesktopHeight
        Get
            Return _desktopHeight
        End Get
        Set(ByVal Value As Integer)
            _desktopHeight = Value
        End Set
    End Property

    <XmlElementAttribute("hideStatusBar")> _
    Public Property HideStatusBar() As Boolean Implements IRDPConnectionProperties.HideStatusBar
        Get
            Return _hideStatusBar
        End Get
        Set(ByVal Value As Boolean)
            _hideStatusBar = Value
        End Set
    End Property

    ''' <summary>
    ''' Serialized under the element name bitDepth while the property is named BitDepth; existing
    ''' saved files depend on these element names, so renaming one drops that setting on load.
    ''' </summary>
    <XmlElementAttribute("bitDepth")> _
    Public Property BitDepth() As RDPColorDepth Implements IRDPConnectionProperties.BitDepth
        Get
            Return _bitDepth
        End Get
        Set(ByVal Value As RDPColorDepth)
            _bitDepth = Value
        End Set
    End Property

    <XmlElementAttribute("audioRedirectionMode")> _
    Public Property AudioRedirectionMode() As RDPAudioRedirection Implements IRDPConnectionProperties.AudioRedirectionMode
        Get
            Return _audioRedirectionMode
        End Get
        Set(ByVal Value As RDPAudioRedirection)
            _audioRedirectionMode = Value
        End Set
    End Property

    <XmlElementAttribute("keyboardHookMode")> _
    Public Property KeyboardHookMode() As RDPKeyboardHookMode Implements IRDPConnectionProperties.KeyboardHookMode
        Get
            Return _keyboardHookMode
        End Get
        Set(ByVal Value As RDPKeyboardHookMode)
            _keyboardHookMode = Value
        End Set
    End Property

    <XmlElementAttribute("resourceDrives")> _
    Public Property ResourceDrives() As Boolean Implements IRDPConnectionProperties.ResourceDrives
        Get
            Return _resourceDrives
        End Get
        Set(ByVal Value As Boolean)
            _resourceDrives = Value
        End Set
    End Property

    <XmlElementAttribute("resourcePrinters")> _
    Public Property ResourcePrinters() As Boolean Implements IRDPConnectionProperties.ResourcePrinters
        Get
            Return _resourcePrinters
        End Get
        Set(ByVal Value As Boolean)
            _resourcePrinters = Value
        End Set
    End Property

    <XmlElementAttribute("resourceSerialPorts")> _
    Public Property ResourceSerialPorts() As Boolean Implements IRDPConnectionProperties.ResourceSerialPorts
        Get
            Return _resourceSerialPorts
        End Get
        Set(ByVal Value As Boolean)
            _resourceSerialPorts = Value
        End Set
    End Property

    <XmlElementAttribute("resourceSmartCards")> _
    Public Property ResourceSmartCards() As Boolean Implements IRDPConnectionProperties.ResourceSmartCards
        Get
            Return _resourceSmartCards
        End Get
        Set(ByVal Value As Boolean)
            _resourceSmartCards = Value
        End Set
    End Property

    <XmlElementAttribute("displayDesktopBackground")> _
    Public Property DisplayDesktopBackground() As Boolean Implements IRDPConnectionProperties.DisplayDesktopBackground
        Get
            Return _displayDesktopBackground
        End Get
        Set(ByVal Value As Boolean)
            _displayDesktopBackground = Value
        End Set
    End Property

    <XmlElementAttribute("displayContentsWhileDragging")> _
    Public Property DisplayContentsWhileDragging() As Boolean Implements IRDPConnectionProperties.DisplayContentsWhileDragging
        Get
            Return _displayContentsWhileDragging
        End Get

        Set(ByVal Value As Boolean)
            _displayContentsWhileDragging = Value
        End Set
    End Property

    <XmlElementAttribute("displayMenuWindowAnimations")> _
    Public Property DisplayMenuWindowAnimations() As Boolean Implements IRDPConnectionProperties.DisplayMenuWindowAnimations
        Get
            Return _displayMenuWindowAnimations
        End Get
        Set(ByVal Value As Boolean)
            _displayMenuWindowAnimations = Value
        End Set
    End Property

    <XmlElementAttribute("displayThemes")> _
    Public Property DisplayThemes() As Boolean Implements IRDPConnectionProperties.DisplayThemes
        Get
            Return _displayThemes
        End Get
        Set(ByVal Value As Boolean)
            _displayThemes = Value
        End Set
    End Property

    <XmlElementAttribute("displayCursorShadows")> _
    Public Property DisplayCursorShadows() As Boolean Implements IRDPConnectionProperties.DisplayCursorShadows
        Get
            Return _displayCursorShadows
        End Get
        Set(ByVal Value As Boolean)
            _displayCursorShadows = Value
        End Set
    End Property

    <XmlElementAttribute("displayCursorBlinking")> _
    Public Property DisplayCursorBlinking() As Boolean Implements IRDPConnectionProperties.DisplayCursorBlinking
        Get
            Return _displayCursorBlinking
        End Get
        Set(ByVal Value As Boolean)
            _displayCursorBlinking = Value
        End Set
    End Property

    <XmlElementAttribute("cacheBitmaps")> _
    Public Property CacheBitmaps() As Boolean Implements IRDPConnectionProperties.CacheBitmaps
        Get
            Return _cacheBitmaps
        End Get
        Set(ByVal Value As Boolean)
            _cacheBitmaps = Value
        End Set
    End Property

    <XmlElementAttribute("authenticationLevel")> _
    Public Property AuthenticationLevel() As RDPAuthLevel Implements IRDPConnectionProperties.AuthenticationLevel
        Get
            Return _authenticationLevel
        End Get
        Set(ByVal Value As RDPAuthLevel)
            _authenticationLevel = Value
        End Set
    End Property

    ''' <summary>
    ''' From here on the attributes use the XmlElement short form, which names elements the same way
    ''' as XmlElementAttribute.
    ''' </summary>
    <XmlElement("desktopDisplayMode")> _
    Public Property DesktopDisplayMode() As DisplayMode Implements IRDPConnectionProperties.DesktopDisplayMode
        Get
            Return _desktopDisplayMode
        End Get
        Set(ByVal value As DisplayMode)
            _desktopDisplayMode = value
        End Set
    End Property

    <XmlElement("resourceDevices")> _
    Public Property ResourceDevices() As Boolean Implements IRDPConnectionProperties.ResourceDevices
        Get
            Return _resourceDevices
        End Get
        Set(ByVal Value As Boolean)
            _resourceDevices = Value
        End Set
    End Property

    <XmlElement("resourceClipboard")> _
    Public Property ResourceClipboard() As Boolean Implements IRDPConnectionProperties.ResourceClipboard
        Get
            Return _resourceClipboard
        End Get
        Set(ByVal Value As Boolean)
            _resourceClipboard = Value
        End Set
    End Property

    <XmlElement("displayDesktopComposition")> _
    Public Property DisplayDesktopComposition() As Boolean Implements IRDPConnectionProperties.DisplayDesktopComposition
        Get
            Return _displayDesktopComposition
        End Get
        Set(ByVal Value As Boolean)
            _displayDesktopComposition = Value
        End Set
    End Property

    <XmlElement("displayFontSmoothing")> _
    Public Property DisplayFontSmoothing() As Boolean Implements IRDPConnectionProperties.DisplayFontSmoothing
        Get
            Return _displayFontSmoothing
        End Get
        Set(ByVal Value As Boolean)
            _displayFontSmoothing = Value
        End Set
    End Property

    <XmlElement("startProgramAfterLogon")> _
    Public Property StartProgramAfterLogon() As Boolean Implements IRDPConnectionProperties.StartProgramAfterLogon
        Get
            Return _startProgramAfterLogon
        End Get
        Set(ByVal Value As Boolean)
            _startProgramAfterLogon = Value
        End Set
    End Property

    <XmlElement("startProgramPath")> _
    Public Property StartProgramPath() As String Implements IRDPConnectionProperties.StartProgramPath
        Get
            Return _startProgramPath
        End Get
        Set(ByVal Value As String)
            _startProgramPath = Value
        End Set
    End Property

    <XmlElement("startProgramWorkingFolder")> _
    Public Property StartProgramWorkingFolder() As String Implements IRDPConnectionProperties.StartProgramWorkingFolder
        Get
            Return _startProgramWorkingFolder
        End Get
        Set(ByVal Value As String)
            _startProgramWorkingFolder = Value
        End Set
    End Property

    <XmlElement("autoReconnect")> _
    Public Property AutoReconnect() As Boolean Implements IRDPConnectionProperties.AutoReconnect
        Get
            Return _autoReconnect
        End Get
        Set(ByVal Value As Boolean)
            _autoReconnect = Value
        End Set
    End Property

    <XmlElement("autoRedial")> _
    Public Property AutoRedial() As Boolean Implements IRDPConnectionProperties.AutoRedial
        Get
            Return _autoRedial
        End Get
        Set(ByVal Value As Boolean)
            _autoRedial = Value
        End Set
    End Property

    <XmlElement("TSGatewayEnabled")> _
    Public Property TSGatewayEnabled() As Boolean Implements IRDPConnectionProperties.TSGatewayEnabled
        Get
            Return _TSGatewayEnabled
        End Get
        Set(ByVal Value As Boolean)
            _TSGatewayEnabled = Value
        End Set
    End Property

    <XmlElement("TSGatewayAutoDetect")> _
    Public Property TSGatewayAutoDetect() As Boolean Implements IRDPConnectionProperties.TSGatewayAutoDetect
        Get
            Return _TSGatewayAutoDetect
        End Get
        Set(ByVal Value As Boolean)
            _TSGatewayAutoDetect = Value
        End Set
    End Property

    ''' <summary>
    ''' Trimmed like ServerName, and Nothing is kept as Nothing.
    ''' </summary>
    <XmlElement("TSGatewayServer")> _
    Public Property TSGatewayServer() As String Implements IRDPConnectionProperties.TSGatewayServer
        Get
            Return _TSGatewayServer
        End Get
        Set(ByVal Value As String)
            If (Value IsNot Nothing) Then
                _TSGatewayServer = Value.Trim
            Else
                _TSGatewayServer = Nothing
            End If
        End Set
    End Property

    <XmlElement("TSGatewayBypassForLocal")> _
    Public Property TSGatewayBypassForLocal() As Boolean Implements IRDPConnectionProperties.TSGatewayBypassForLocal
        Get
            Return _TSGatewayBypassForLocal
        End Get
        Set(ByVal Value As Boolean)
            _TSGatewayBypassForLocal = Value
        End Set
    End Property

    <XmlElement("TSGatewayLogonAuthMethod")> _
    Public Property TSGatewayLogonAuthMethod() As TSGatewayLogonMethod Implements IRDPConnectionProperties.TSGatewayLogonAuthMethod
        Get
            Return _TSGatewayLogonAuthMethod
        End Get
        Set(ByVal value As TSGatewayLogonMethod)
            _TSGatewayLogonAuthMethod = value
        End Set
    End Property

    ''' <summary>
    ''' The getter uppercases on every read, so a stored "ab" reads as "AB"; the stored value itself
    ''' keeps its original case.
    ''' </summary>
    <XmlElement("resourceDrivesList")> _
    Public Property ResourceDrivesList() As String Implements IRDPConnectionProperties.ResourceDrivesList
        Get     'return uppercase version of the drivelist
            Return _resourceDrivesList.ToUpper
        End Get
        Set(ByVal value As String)
            _resourceDrivesList = value
        End Set
    End Property

    <XmlElement("resourceDevicesList")> _
    Public Property ResourceDevicesList() As System.Collections.Specialized.StringCollection Implements IRDPConnectionProperties.ResourceDevicesList
        Get
            ' Returns the entry's own collection, so items added to it, for example by the
            ' XML serializer on load, stay with the entry.
            Return _resourceDevicesList
        End Get
        Set(ByVal value As System.Collections.Specialized.StringCollection)
            ' The incoming collection is copied item by item, so the caller's collection and this
            ' entry never share one instance.
            If value IsNot Nothing Then
                _resourceDevicesList = CopyResourceDevicesList(value)
            Else
                _resourceDevicesList = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies into a new StringCollection in the same order, keeping duplicates.
    ''' </summary>
    Private Shared Function CopyResourceDevicesList(ByVal src As System.Collections.Specialized.StringCollection) As System.Collections.Specialized.StringCollection
        Dim ret As New System.Collections.Specialized.StringCollection()
        For Each p As String In src
            ret.Add(p)
        Next
        Return ret
    End Function

    <XmlElement("disableCompression")> _
    Public Property DisableCompression() As Boolean Implements IRDPConnectionProperties.DisableCompression
        Get
            Return _disableCompression
        End Get
        Set(ByVal Value As Boolean)
            _disableCompression = Value
        End Set
    End Property

    <XmlElement("networkLevelAuthentication")> _
    Public Property NetworkLevelAuthentication() As Boolean Implements IRDPConnectionProperties.NetworkLevelAuthentication
        Get
            Return _networkLevelAuthentication
        End Get
        Set(ByVal Value As Boolean)
            _networkLevelAuthentication = Value
        End Set
    End Property

    <XmlElement("TSGatewayUsername")> _
    Public Property TSGatewayUsername() As String Implements IRDPConnectionProperties.TSGatewayUsername
        Get
            Return _TSGatewayUsername
        End Get
        Set(ByVal Value As String)
            _TSGatewayUsername = Value
        End Set
    End Property

    ''' <summary>
    ''' Set by serializer. If you are reading this value, then something is wrong in calling software!!!
    ''' </summary>
    ''' <returns>Always returns empty string. Should only be used to set value by serializer.</returns>
    <XmlElementAttribute("TSGatewayPassword", IsNullable:=False)> _
    Public Overridable Property TSGatewayPassword() As String
        Get
            Return Nothing
        End Get
        Set(ByVal Value As String)
            If (Value <> "") Then SetTSGatewayPassword(Value)
        End Set
    End Property

    <XmlElementAttribute("TSGatewayEncryptedPassword")> _
    Public Overridable Property TSGatewayEncryptedPassword() As Byte()
        Get
            Return _TSGatewayPassword
        End Get
        Set(ByVal Value As Byte())
            _TSGatewayPassword = Value
        End Set
    End Property

    ''' <summary>
    ''' Salt for the gateway password; when it is Nothing, GetDecryptedTSGatewayPassword uses the
    ''' ProtectedData branch.
    ''' </summary>
    <XmlElementAttribute("TSGatewaySalt")> _
    Public Overridable Property TSGatewaySalt() As Byte()
        Get
            Return _tsSalt
        End Get
        Set(ByVal Value As Byte())
            _tsSalt = Value
        End Set
    End Property

    <XmlElement("TSGatewayDomain")> _
    Public Property TSGatewayDomain() As String Implements IRDPConnectionProperties.TSGatewayDomain
        Get
            Return _TSGatewayDomain
        End Get
        Set(ByVal Value As String)
            _TSGatewayDomain = Value
        End Set
    End Property

    ''' <summary>
    ''' Same rules as SetPassword, applied to the gateway password and its own salt.
    ''' </summary>
    Public Overridable Sub SetTSGatewayPassword(ByVal pw As String) Implements IRDPConnectionProperties.SetTSGatewayPassword
        If pw <> "" Then
            Dim salt() As Byte = ProtectedPasswordKey.GenerateRandomSalt()
            Dim pass() As Byte = ProtectedPasswordKey.EncryptPassword(pw, salt)
            _tsSalt = salt
            _TSGatewayPassword = pass
        Else  'password = "" 
            _tsSalt = Nothing
            _TSGatewayPassword = Nothing
        End If
    End Sub

    Public Overridable Function GetDecryptedTSGatewayPassword() As String
        ' Unlike GetDecryptedPassword, this does not check the encrypted bytes first; when they
        ' are Nothing, the decrypt call raises an exception, and the Catch turns that into "".
        Try
            If _tsSalt IsNot Nothing Then
                Return ProtectedPasswordKey.DecryptPassword(_TSGatewayPassword, _tsSalt)
            ElseIf KeyModule.key.Key IsNot Nothing Then
                Return ProtectedPasswordKey.ConvertByteArrayToString(ProtectedData.Unprotect(_TSGatewayPassword, KeyModule.key.Key, DataProtectionScope.CurrentUser))
            End If
            Return ""
        Catch
            Return ""
        End Try
    End Function

#Region "PasswordMasks"

    ''' <summary>
    ''' Not serialized and not part of IRDPConnectionProperties; the copy constructor and the
    ''' masking methods set it.
    ''' </summary>
    <XmlIgnore()> _
    Public Property PasswordMask() As Boolean
        Get
            Return CBool(_passwordMask)
        End Get
        Set(ByVal Value As Boolean)
            _passwordMask = Value
        End Set
    End Property

    ''' <summary>
    ''' Not serialized; works the same way as PasswordMask, for the gateway password.
    ''' </summary>
    <XmlIgnore()> _
    Public Property TSGatewayPasswordMask() As Boolean
        Get
            Return CBool(_TSGatewayPasswordMask)
        End Get
        Set(ByVal Value As Boolean)
            _TSGatewayPasswordMask = Value
        End Set
    End Property

#End Region


    <XmlElement("ScaleDesktopToFit")> _
    Public Property ScaleDesktopToFit() As Boolean Implements IRDPConnectionProperties.ScaleDesktopToFit
        Get
            Return _scaleDesktopToFit
        End Get
        Set(ByVal Value As Boolean)
            _scaleDesktopToFit = Value
        End Set
    End Property

    <XmlElement("ScaleDesktopMaintainAspectRatio")> _
    Public Property ScaleDesktopMaintainAspectRatio() As Boolean Implements IRDPConnectionProperties.ScaleDesktopMaintainAspectRatio
        Get
            Return _scaleDesktopMaintainAspectRatio
        End Get
        Set(ByVal Value As Boolean)
            _scaleDesktopMaintainAspectRatio = Value
        End Set
    End Property

    <XmlElement("SuspendBackgroundNetworkTraffic")> _
    Public Property SuspendBackgroundNetworkTraffic() As Boolean Implements IRDPConnectionProperties.SuspendBackgroundNetworkTraffic
        Get
            Return _suspendBackgroundNetworkTraffic
        End Get
        Set(ByVal Value As Boolean)
            _suspendBackgroundNetworkTraffic = Value
        End Set
    End Property

    <XmlElement("Notes")> _
    Public Property Notes() As String Implements IRDPConnectionProperties.Notes
        Get
            Return _notes
        End Get
        Set(ByVal Value As String)
            _notes = Value
        End Set
    End Property

    ''' <summary>
    ''' Allows for favorite items to be uniquely identified. 
    ''' </summary>
    <XmlElement("FavID")> _
    Public Property FavID() As Guid
        Get
            Return _favID
        End Get
        Set(ByVal Value As Guid)
            _favID = Value
        End Set
    End Property

    ''' <summary>
    ''' Clamped to -1..359 on set, for example 400 becomes 359 and -5 becomes -1; the field default
    ''' is -1, and SetValuesToNullForMasking leaves 0.
    ''' </summary>
    <XmlElement("TabColorHue")> _
    Public Property TabColorHue() As Integer Implements IRDPConnectionProperties.TabColorHue
        Get
            Return _tabColorHue
        End Get
        Set(ByVal Value As Integer)
            'tab colors range from 0 to 359 degrees of hue (with -1 == No Color)
            If Value < -1 Then Value = -1
            If Value > 359 Then Value = 359
            _tabColorHue = Value
        End Set
    End Property

    ''' <summary>
    ''' The three script text properties are not declared as implementing IRDPConnectionProperties,
    ''' so they are reachable only through this class; the script flags below are.
    ''' </summary>
    <XmlElement("ScriptBeforeConnecting")> _
    Public Property ScriptBeforeConnecting() As String
        Get
            Return _scriptBeforeConnecting
        End Get
        Set(ByVal value As String)
            _scriptBeforeConnecting = value
        End Set
    End Property

    <XmlElement("ScriptAfterConnected")> _
    Public Property ScriptAfterConnected() As String
        Get
            Return _scriptAfterConnected
        End Get
        Set(ByVal value As String)
            _scriptAfterConnected = value
        End Set
    End Property

    <XmlElement("ScriptAfterDisconnected")> _
    Public Property ScriptAfterDisconnected() As String
        Get
            Return _scriptAfterDisconnected
        End Get
        Set(ByVal value As String)
            _scriptAfterDisconnected = value
        End Set
    End Property

    <XmlElement("ScriptEnabledBeforeConnecting")> _
    Public Property ScriptEnabledBeforeConnecting() As Boolean Implements IRDPConnectionProperties.ScriptEnabledBeforeConnecting
        Get
            Return _scriptEnabledBeforeConnecting
        End Get
        Set(ByVal value As Boolean)
            _scriptEnabledBeforeConnecting = value
        End Set
    End Property

    <XmlElement("ScriptEnabledAfterConnected")> _
    Public Property ScriptEnabledAfterConnected() As Boolean Implements IRDPConnectionProperties.ScriptEnabledAfterConnected
        Get
            Return _scriptEnabledAfterConnected
        End Get
        Set(ByVal value As Boolean)
            _scriptEnabledAfterConnected = value
        End Set
    End Property

    <XmlElement("ScriptEnabledAfterDisconnected")> _
    Public Property ScriptEnabledAfterDisconnected() As Boolean Implements IRDPConnectionProperties.ScriptEnabledAfterDisconnected
        Get
            Return _scriptEnabledAfterDisconnected
        End Get
        Set(ByVal value As Boolean)
            _scriptEnabledAfterDisconnected = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized like the other script flags; the copy constructor and both masking methods set it
    ''' with the rest.
    ''' </summary>
    <XmlElement("ScriptConnectAnywayOnError")> _
    Public Property ScriptConnectAnywayOnError() As Boolean Implements IRDPConnectionProperties.ScriptConnectAnywayOnError
        Get
            Return _scriptConnectAnywayOnError
        End Get
        Set(ByVal value As Boolean)
            _scriptConnectAnywayOnError = value
        End Set
    End Property

End Class
