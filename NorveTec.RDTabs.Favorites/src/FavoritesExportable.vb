' Holds a set of favorite connections for XML export and import. They are kept in one list of
' RDPConnectionProperties whose entries are expected to be RDPConnectionPropertiesExportable. The
' constructors and the Clear overloads replace the list contents from a list, an array or a
' Favorites object. The other properties hand out the live list, a sorted copy or converted
' copies. XmlSerializer writes only the version attribute and SavedSettingsFavoritesList, whose
' getter blanks passwords unless SavePasswords was set first; a companion exception carries a
' file's export version.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports NorveTec.RDTabs.ConnectionProperties
Imports System.ComponentModel
Imports System.Drawing
Imports System.Xml.Serialization

<XmlRoot("FavoritesExportable")>
Public Class FavoritesExportable
    Private _favoritesList As List(Of RDPConnectionProperties) = New List(Of RDPConnectionProperties)
    Private _savePasswords As Boolean = False

#Region "XMl Exporting"
    ''' <summary>
    ''' Always serializes the fixed value XML00002. On deserialization the setter stores the file's
    ''' value in _deserializedExportVersion instead, so a caller can compare the two after reading.
    ''' </summary>
    <XmlAttribute("RDTabsExportVersion")>
    Public Property RDTabsExportVersion As String
        Get
            Return "XML00002"
        End Get
        Set
            _deserializedExportVersion = Value
        End Set
    End Property


    Private _deserializedExportVersion As String = ""
    <XmlIgnore>
    Public ReadOnly Property DeserializedExportVersion As String
        Get
            Return _deserializedExportVersion
        End Get
    End Property

#End Region

    Public Sub New()
        Clear()
    End Sub

    Public Sub New(favList As List(Of RDPConnectionProperties))
        Clear(favList)
    End Sub

    Public Sub New(favArray As RDPConnectionPropertiesExportable())
        Clear(favArray)
    End Sub

    Public Sub New(favs As Favorites)
        Clear(favs)
    End Sub


    Public Sub Clear()
        _favoritesList.Clear()
    End Sub


    ''' <summary>
    ''' Each element is cast to RDPConnectionPropertiesExportable, so a plain
    ''' RDPConnectionProperties entry throws InvalidCastException partway through, after the list
    ''' was already emptied. A Nothing list throws as well.
    ''' </summary>
    Public Sub Clear(favList As List(Of RDPConnectionProperties))
        _favoritesList.Clear()
        For Each conn As RDPConnectionPropertiesExportable In favList
            _favoritesList.Add(conn)
        Next
    End Sub


    ''' <summary>
    ''' A Nothing array leaves the list empty rather than throwing.
    ''' </summary>
    Public Sub Clear(favArray As RDPConnectionPropertiesExportable())
        _favoritesList.Clear()
        If Not (favArray Is Nothing) Then
            _favoritesList.AddRange(favArray)
        End If
    End Sub


    ''' <summary>
    ''' As with the array overload, Nothing leaves the list empty, and each entry of
    ''' favs.FavoritesList must cast to RDPConnectionPropertiesExportable.
    ''' </summary>
    Public Sub Clear(favs As Favorites)
        _favoritesList.Clear()
        If Not (favs Is Nothing) Then
            For Each conn As RDPConnectionPropertiesExportable In favs.FavoritesList
                _favoritesList.Add(conn)
            Next
        End If
    End Sub

    Public Function Count() As Integer
        Return _favoritesList.Count
    End Function
    Public Sub Add(newFav As RDPConnectionPropertiesExportable)
        _favoritesList.Add(newFav)
    End Sub

    Public Sub Remove(ByRef newFav As RDPConnectionPropertiesExportable)
        _favoritesList.Remove(newFav)
    End Sub

    Public Sub RemoveAt(index As Integer)
        _favoritesList.RemoveAt(index)
    End Sub

    Public Function Item(index As Integer) As RDPConnectionPropertiesExportable
        Return _favoritesList.Item(index)
    End Function

    ''' <summary>
    ''' Searching from index 0 covers the whole list, and entries are matched by the list's default
    ''' equality.
    ''' </summary>
    Public Function IndexOf(ByRef newFav As RDPConnectionPropertiesExportable) As Integer
        Return _favoritesList.IndexOf(newFav, 0)
    End Function

    Public Function IndexOf(ByRef newFav As RDPConnectionPropertiesExportable, startIndex As Integer) As Integer
        Return _favoritesList.IndexOf(newFav, startIndex)
    End Function

    Public Function IndexOf(ByRef newFav As RDPConnectionPropertiesExportable, startIndex As Integer, count As Integer) As Integer
        Return _favoritesList.IndexOf(newFav, startIndex, count)
    End Function


    <XmlIgnore>
    Public Property SavePasswords As Boolean
        Get
            Return _savePasswords
        End Get
        Set(value As Boolean)
            _savePasswords = value
        End Set
    End Property


    ''' <summary>
    ''' Returns a new list holding the same entry objects, ordered by the entries' own default
    ''' comparison. Reordering or editing that list leaves _favoritesList unchanged.
    ''' </summary>
    <XmlIgnore>
    Public Property SortedFavoritesList() As List(Of RDPConnectionProperties)
        Get
            Dim sortedList As List(Of RDPConnectionProperties) = New List(Of RDPConnectionProperties)

            For Each conn As RDPConnectionPropertiesExportable In _favoritesList
                sortedList.Add(conn)
            Next
            sortedList.Sort()

            Return sortedList
        End Get


        Set
            Clear(value)
        End Set
    End Property


    ''' <summary>
    ''' The getter returns the internal list itself, so additions or removals made through it change
    ''' this object directly.
    ''' </summary>
    <XmlIgnore>
    Public Property FavoritesList() As List(Of RDPConnectionProperties)
        Get
            Return _favoritesList
        End Get
        Set(newFavoritesList As List(Of RDPConnectionProperties))
            Clear(newFavoritesList)
        End Set
    End Property

    <XmlIgnore>
    Public ReadOnly Property NormalFavoritesList As List(Of RDPConnectionProperties)
        Get
            Dim newList = New List(Of RDPConnectionProperties)
            For Each favExp As RDPConnectionPropertiesExportable In _favoritesList
                newList.Add(favExp.ToRDPConnectionProperties)
            Next
            Return newList
        End Get
    End Property

    ''' <summary>
    ''' This is the only serialized list. When SavePasswords is False, the getter empties the
    ''' password on the stored entries themselves before returning them. The in-memory favorites
    ''' therefore lose their passwords too, not just the exported XML.
    ''' </summary>
    <XmlArray("FavoritesListExportable")>
    <XmlArrayItem("FavoriteExportable", GetType(RDPConnectionPropertiesExportable))>
    Public Property SavedSettingsFavoritesList() As List(Of RDPConnectionProperties)
        Get

            If Not _savePasswords Then
                For Each conn As RDPConnectionPropertiesExportable In _favoritesList
                    conn.SetPassword("")
                Next
            End If
            Return _favoritesList
        End Get

        Set
            ' On a freshly created instance SavePasswords is still False, so incoming passwords
            ' are blanked here as well.
            Clear(value)

            If Not _savePasswords Then

                For Each conn As RDPConnectionPropertiesExportable In _favoritesList
                    conn.SetPassword("")
                Next
            End If
        End Set
    End Property
End Class

''' <summary>
''' Carries the export version string read from a file. The base Exception is constructed without a
''' message.
''' </summary>
Public Class ExportVersionMismatchException
    Inherits Exception
    Private _fileVersion As String

    Public Sub New(newFileVersion As String)
        _fileVersion = newFileVersion
    End Sub
    Public ReadOnly Property FileVersion
        Get
            Return _fileVersion
        End Get
    End Property
End Class
