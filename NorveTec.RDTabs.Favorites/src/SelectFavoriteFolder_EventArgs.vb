''' <summary>
''' Is invoked when event is selecting a favorite folder
''' </summary>
Public Class SelectFavoriteFolder_EventArgs
    Inherits EventArgs

    ''' <summary>
    ''' ROOT selects the root folder of the Favorites; the setter stores any value, including
    ''' Nothing, unchecked.
    ''' </summary>
    Private _encodedFavoriteFolderPath As String = "ROOT"
    ''' <summary>
    ''' Starts False; a handler sets it True to ask that the selection be cancelled.
    ''' </summary>
    Private _cancel As Boolean = False

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Choose which favorites to display. Default: ROOT (the root folder of the Favorites)
    ''' </summary>
    Public Property EncodedFavoriteFolderPath As String
        Get
            Return _encodedFavoriteFolderPath
        End Get
        Set(value As String)
            _encodedFavoriteFolderPath = value
        End Set
    End Property

    Public Property Cancel() As Boolean
        Get
            Return _cancel
        End Get
        Set(value As Boolean)
            _cancel = value
        End Set
    End Property

End Class
