' Keeps a most-recently-used list of strings, newest first, capped at a maximum size where zero or
' less means no cap. Add moves an entry to the front, dropping a case-insensitive duplicate, then
' trims from the end; ChangeSize trims the same way. Every lock is taken on the MRUCollection type
' object, so all instances share one lock. XML serialization writes the list as ComputerName items
' under MRUList and the cap as MaxMRUEntries.
Imports System.Xml.Serialization

<XmlRootAttribute("MRUServersCollection")>
Public Class MRUCollection
    Dim _servers As New ArrayList
    Dim _MRUSize As Integer = 0


    Sub New()
        _MRUSize = 20
    End Sub

    Sub New(MRUSize As Integer, Optional ByRef MRUArray() As String = Nothing)
        _MRUSize = MRUSize
        ' Entries are copied in as given; they are not trimmed to MRUSize until the next Add or
        ' ChangeSize.
        Clear(MRUArray)
    End Sub

    Sub New(MRUSize As Integer, ByRef MRUCol As MRUCollection)
        _MRUSize = MRUSize
        Clear(MRUCol)
    End Sub

    Public Sub Clear(Optional ByRef MRUArray() As String = Nothing)
        SyncLock GetType(MRUCollection)
            _servers.Clear()
            If MRUArray IsNot Nothing Then
                _servers.AddRange(MRUArray)
            End If
        End SyncLock
    End Sub

    Public Sub Clear(ByRef MRUCol As MRUCollection)
        SyncLock GetType(MRUCollection)
            _servers.Clear()
            If MRUCol IsNot Nothing Then
                If MRUCol.MRUList IsNot Nothing Then
                    _servers.AddRange(MRUCol.MRUList)
                End If
            End If
        End SyncLock
    End Sub



    Public Sub ChangeSize(newSize As Integer)
        SyncLock GetType(MRUCollection)
            _MRUSize = newSize

            ' For example, newSize 3 with 5 entries removes the last two; newSize 0 keeps all
            ' five.
            While _servers.Count > _MRUSize AndAlso _MRUSize > 0
                _servers.RemoveAt(_servers.Count - 1)
            End While
        End SyncLock
    End Sub

    Public Function Add(ByVal newMRU As String) As Integer
        SyncLock GetType(MRUCollection)
            For Each mru As String In _servers
                ' ToUpper makes "srv1" and "SRV1" match, so the old spelling goes and the new one
                ' is inserted. Leaving the loop right after Remove also stops enumerating a list
                ' that was just changed.
                If mru.ToUpper = newMRU.ToUpper Then
                    _servers.Remove(mru)
                    Exit For
                End If
            Next

            'at the top of the list
            _servers.Insert(0, newMRU)

            ' With a cap of 20 and 20 entries, the inserted name makes 21 and the oldest, at the
            ' end, is dropped.
            While _servers.Count > _MRUSize AndAlso _MRUSize > 0
                _servers.RemoveAt(_servers.Count - 1)
            End While

            Return 0
        End SyncLock
    End Function

    Public Sub Remove(ByRef newMRU As String)
        SyncLock GetType(MRUCollection)
            Try
                ' Unlike Add, this match is case-sensitive; a name not in the list leaves it
                ' unchanged.
                _servers.Remove(newMRU)
            Catch
            End Try
        End SyncLock
    End Sub

    Public Sub RemoveAt(ByVal index As Integer)
        SyncLock GetType(MRUCollection)
            Try
                ' An out-of-range index raises an error that is swallowed, so nothing is removed.
                _servers.RemoveAt(index)
            Catch
            End Try
        End SyncLock
    End Sub

    Public Function Item(ByVal index As Integer) As String
        Return _servers.Item(index)
    End Function

    Public Function IndexOf(ByRef newMRU As String, Optional startIndex As Integer = 0) As Integer
        Return _servers.IndexOf(newMRU, startIndex)
    End Function

    Public Function IndexOf(ByRef newMRU As String, startIndex As Integer, count As Integer) As Integer
        Return _servers.IndexOf(newMRU, startIndex, count)
    End Function

    <XmlArray("MRUList"), XmlArrayItem(Type:=GetType(String), ElementName:="ComputerName")>
    Public Property MRUList As ArrayList
        Get
            Dim backup As ArrayList
            SyncLock GetType(MRUCollection)
                ' Returns the live internal list, not a copy, so changes by the caller alter this
                ' collection.
                backup = _servers
            End SyncLock
            Return backup
        End Get

        Set(value As ArrayList)
            SyncLock GetType(MRUCollection)
                _servers.Clear()

                ' Each item is cast to String; entries are not trimmed or deduplicated here.
                For Each server As String In value
                    _servers.Add(server)
                Next
            End SyncLock
        End Set
    End Property

    <XmlElement("MaxMRUEntries")>
    Public Property MaxSize As Integer
        Set(value As Integer)
            SyncLock GetType(MRUCollection)
                ' Unlike ChangeSize, this only records the cap and does not trim existing entries.
                _MRUSize = value
            End SyncLock
        End Set
        Get
            Dim size As Integer
            SyncLock GetType(MRUCollection)
                size = _MRUSize
            End SyncLock
            Return size
        End Get
    End Property

End Class
