' Carries a request to launch a favorite connection: its connection properties, where the session
' should open and whether the keyboard triggered it. The constructor fixes every value, and
' read-only properties expose them to handlers.
Imports NorveTec.RDTabs.ConnectionProperties


''' <summary>
''' Open where favorite 
''' </summary>
Public Class EventArgsLaunchFavorite
    Inherits EventArgs

    Private _favoriteProperties As RDPConnectionProperties = Nothing
    Private _openWhere As EventArgsLaunchFavorite.RDPOpenWhere = RDPOpenWhere.Default
    Private _invokedByKeyboard As Boolean = False

    ''' <summary>
    ''' Omitted arguments leave the properties Nothing, the placement Default and the keyboard flag
    ''' False.
    ''' </summary>
    Public Sub New(Optional ByRef newProp As RDPConnectionProperties = Nothing, Optional ByVal newOpenWhere As EventArgsLaunchFavorite.RDPOpenWhere = EventArgsLaunchFavorite.RDPOpenWhere.Default, Optional ByVal newInvokedByKeyboard As Boolean = False)
        _favoriteProperties = newProp
        _openWhere = newOpenWhere
        _invokedByKeyboard = newInvokedByKeyboard
    End Sub

    Public ReadOnly Property FavoriteProperties As RDPConnectionProperties
        Get
            ' Returns Nothing when no properties were passed.
            Return _favoriteProperties
        End Get
    End Property

    Public ReadOnly Property OpenWhere As EventArgsLaunchFavorite.RDPOpenWhere
        Get
            Return _openWhere
        End Get
    End Property

    Public ReadOnly Property InvokedByKeyboard As Boolean
        Get
            Return _invokedByKeyboard
        End Get
    End Property

    Public Enum RDPOpenWhere
        ''' <summary>
        ''' Default is the first member, so it has value 0.
        ''' </summary>
        [Default]
        [ActiveTab]
        [NewTabInActivePane]
        [NewPaneToTheRight]
        [NewPaneToTheLeft]
        [NewPaneAbove]
        [NewPaneBelow]
        [Detached]
    End Enum

End Class
