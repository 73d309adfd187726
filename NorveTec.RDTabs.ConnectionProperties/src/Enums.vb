Imports System

''' <summary>
''' This class holds the enums and other general constants
''' </summary>
Public Class Enums

    ''' <summary>
    ''' RDP connection state
    ''' </summary>
    Public Enum RDPConnectionState
        Disconnected
        Connecting
        Connected
        ' Connected, with the remote logon/authentication still in progress.
        Authenticating
    End Enum

    ''' <summary>
    ''' RDP Display mode
    ''' </summary>
    Public Enum DisplayMode
        Custom
        ''' <summary>
        ''' Custom is 0 by default, so these explicit values keep Custom first.
        ''' </summary>
        RDPAutomatic = 1
        FitAppWindow = 2
    End Enum

    ''' <summary>
    ''' Mode for the use of Windows key combos
    ''' </summary>
    Public Enum RDPKeyboardHookMode
        OnlyLocal
        AlwaysRemote
    End Enum

    ''' <summary>
    ''' Possible audio redirects
    ''' </summary>
    Public Enum RDPAudioRedirection
        RedirectToClient
        PlayAtRemote
        DisableSound
    End Enum

#Region "Obsolete"

    ''' <summary>
    ''' Possible color depths
    ''' </summary>
    Public Enum RDPColorDepth
        EightBit = 8
        FifteenBit = 15
        SixteenBit = 16
        TwentyFourBit = 24
        ThirtyTwoBit = 32
    End Enum

    Public Enum TSGatewayLogonMethod
        SelectLater
        NTLM
        SmartCard
    End Enum

    Public Enum RDPAuthLevel
        None = 0
        ''' <summary>
        ''' The stored numbers do not follow declaration order, so keep each value as written.
        ''' </summary>
        Attempt = 2
        Require = 1
    End Enum

#End Region

    ''' <summary>
    ''' Versions of RDP
    ''' </summary>
    Public Enum RDPVersionType
        NotAvailable = 0

        ''' <summary>
        ''' MIN_VALUE and MAX_VALUE share values with AX2 and AX9. AX3 to AX9 count up from 2, so a
        ''' new version needs MAX_VALUE raised.
        ''' </summary>
        MIN_VALUE = 2

        AX2 = 2
        AX3
        AX4
        AX5
        AX6
        AX7
        AX8
        AX9

        MAX_VALUE = 9
    End Enum

    Public Const DISCONNECT_TIMEOUT As Integer = 120

End Class
