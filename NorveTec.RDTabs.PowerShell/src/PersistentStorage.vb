Imports System.Collections.Concurrent

''' <summary>
''' Key/value string store over a dictionary supplied by the host. This class never saves it.
''' </summary>
Public Class PersistentStorage
    Friend Sub New(ByVal ps As ConcurrentDictionary(Of String, String))
        MyBase.new
        ' Keeps the caller's dictionary, so every change here is seen by whoever passed it in.
        _ps = ps
    End Sub
    ''' <summary>
    ''' Stays Nothing if the constructor is given Nothing, and every member then throws.
    ''' </summary>
    Private _ps As ConcurrentDictionary(Of String, String) = Nothing

    ''' <summary>
    ''' Add a key/value pair to the collection.
    ''' </summary>
    ''' <param name="key">String key name.</param>
    ''' <param name="value">String value.</param>
    Public Sub Add(ByVal key As String, ByVal value As String)
        ' Adding an existing key throws ArgumentException.
        If _ps.TryAdd(key, value) = False Then
            Throw New ArgumentException("Item not added.")
        End If
    End Sub

    ''' <summary>
    ''' Update a key value in the collection.
    ''' </summary>
    ''' <param name="key">String key name.</param>
    ''' <param name="value">String value.</param>
    Public Sub Update(ByVal key As String, ByVal value As String)
        Dim currentValue As String = Nothing
        ' A missing key, or a value changed by another thread between the read and TryUpdate,
        ' makes this throw.
        If _ps.TryGetValue(key, currentValue) = False OrElse _ps.TryUpdate(key, value, currentValue) = False Then
            Throw New ArgumentException("Item not updated.")
        End If
    End Sub

    ''' <summary>
    ''' Add a key/value pair to the collection if the key doesn't exist. If it does update the key with the value.
    ''' </summary>
    ''' <param name="key">String Key.</param>
    ''' <param name="value">String value.</param>
    Public Sub AddOrUpdate(ByVal key As String, ByVal value As String)
        ' The key check and the write happen in one step, so other threads adding or removing
        ' the key cannot make this throw.
        _ps.AddOrUpdate(key, value, Function(k As String, oldValue As String) value)
    End Sub

    ''' <summary>
    ''' Remove a key/value pair from the collection.
    ''' </summary>
    ''' <param name="key">String key name.</param>
    Public Sub Remove(ByVal key As String)
        Dim value As String = ""
        If _ps.TryRemove(key, value) = False Then
            ' Removing a missing key throws.
            Throw New ArgumentException("Item not removed.")
        End If
    End Sub

    ''' <summary>
    ''' Get the value of a key.
    ''' </summary>
    ''' <param name="key">String key name.</param>
    ''' <returns>String value.</returns>
    Public ReadOnly Property [Get](ByVal key As String) As String
        Get
            Dim value As String = ""
            If _ps.TryGetValue(key, value) = False Then
                ' A missing key throws IndexOutOfRangeException, so the "" starting value is never
                ' returned.
                Throw New IndexOutOfRangeException("Item not found.")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Get the number of key in the collection.
    ''' </summary>
    ''' <returns>Integer</returns>
    Public ReadOnly Property Count
        Get
            ' Declared without a type, so the count comes back as an Object.
            Return _ps.Count
        End Get
    End Property

    ''' <summary>
    '''  Get the dictionary object.
    ''' </summary>
    ''' <returns>Dictionary</returns>
    Public ReadOnly Property Dictionary As IDictionary(Of String, String)
        Get
            ' Returns the shared dictionary itself, so writes made through it skip this class's
            ' exceptions.
            Return _ps
        End Get
    End Property
End Class
