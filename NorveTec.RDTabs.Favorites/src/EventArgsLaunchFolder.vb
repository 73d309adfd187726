''' <summary>
''' Open where the favorites of a folder
''' </summary>
Public Class EventArgsLaunchFolder
    Inherits EventArgs

    ''' <summary>
    ''' These fields are set only by the constructor, and the read-only properties expose them
    ''' unchanged, so the values cannot change after construction.
    ''' </summary>
    Private _encodedFolderPath As String = ""
    Private _openWhere As EventArgsLaunchFolder.RDPOpenWhere = RDPOpenWhere.Default
    Private _invokedByKeyboard As Boolean = False

    ''' <summary>
    ''' Only the folder path is required. If the other arguments are omitted, OpenWhere is Default
    ''' and InvokedByKeyboard is False. The path is stored as given, with no check for Nothing.
    ''' </summary>
    Public Sub New(ByVal newEncodedFolderPath As String, Optional ByVal newOpenWhere As EventArgsLaunchFolder.RDPOpenWhere = EventArgsLaunchFolder.RDPOpenWhere.Default, Optional ByVal newInvokedByKeyboard As Boolean = False)
        _encodedFolderPath = newEncodedFolderPath
        _openWhere = newOpenWhere
        _invokedByKeyboard = newInvokedByKeyboard
    End Sub

    Public ReadOnly Property EncodedFolderPath As String
        Get
            Return _encodedFolderPath
        End Get
    End Property

    Public ReadOnly Property OpenWhere As EventArgsLaunchFolder.RDPOpenWhere
        Get
            Return _openWhere
        End Get
    End Property

    Public ReadOnly Property InvokedByKeyboard As Boolean
        Get
            Return _invokedByKeyboard
        End Get
    End Property

    ''' <summary>
    ''' Members take implicit values from 0 in declared order, so Default is 0, the value an unset
    ''' variable of this type holds.
    ''' </summary>
    Public Enum RDPOpenWhere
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
