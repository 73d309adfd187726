Imports System.Collections.Concurrent

''' <summary>
''' Variables shared between scripts. The constructor is Friend, so scripts use the instance the
''' host hands them and cannot create their own.
''' </summary>
Public Class GlobalVariables
    Friend Sub New()
        MyBase.New
        _gv = New ConcurrentDictionary(Of String, Object)
    End Sub
    Private _gv As ConcurrentDictionary(Of String, Object)

    ''' <summary>
    ''' Add a key/value pair to the collection
    ''' </summary>
    ''' <param name="key">String key name.</param>
    ''' <param name="value">Object value.</param>
    Public Sub Add(ByVal key As String, ByVal value As Object)
        ' TryAdd fails when the key already exists, so adding a key twice throws
        ' ArgumentException.
        If _gv.TryAdd(key, value) = False Then
            Throw New ArgumentException("Item not added.")
        End If
    End Sub

    ''' <summary>
    ''' Update a key value in the collection.
    ''' </summary>
    ''' <param name="key">String key name.</param>
    ''' <param name="value">Object value.</param>
    Public Sub Update(ByVal key As String, ByVal value As Object)
        Dim currentValue As Object = Nothing
        ' TryUpdate writes only if the stored value still equals the one just read. A missing key,
        ' or a value changed by another thread in between, makes this throw.
        If _gv.TryGetValue(key, currentValue) = False OrElse _gv.TryUpdate(key, value, currentValue) = False Then
            Throw New ArgumentException("Item not updated.")
        End If
    End Sub

    ''' <summary>
    ''' Add a key/value pair to the collection if the key doesn't exist. If it does update the key with the value.
    ''' </summary>
    ''' <param name="key">String Key.</param>
    ''' <param name="value">Object value.</param>
    Public Sub AddOrUpdate(ByVal key As String, ByVal value As Object)
        ' The key check and the write happen in one step, so other threads adding or removing
        ' the key cannot make this throw.
        _gv.AddOrUpdate(key, value, Function(k As String, oldValue As Object) value)
    End Sub

    ''' <summary>
    ''' Remove a key/value pair from the collection.
    ''' </summary>
    ''' <param name="key">Remove a key/value pair from the collection.</param>
    Public Sub Remove(ByVal key As String)
        Dim value As Object = Nothing
        ' Removing a missing key throws, not a silent no-op.
        If _gv.TryRemove(key, value) = False Then
            Throw New ArgumentException("Item not removed.")
        End If
    End Sub

    ''' <summary>
    ''' Get the value of a key.
    ''' </summary>
    ''' <param name="key">String key name.</param>
    ''' <returns>Object value.</returns>
    Public ReadOnly Property [Get](ByVal key As String) As Object
        Get
            Dim value As Object = Nothing
            If _gv.TryGetValue(key, value) = False Then
                ' A missing key throws IndexOutOfRangeException, not KeyNotFoundException, so
                ' callers must catch that type.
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
            ' The property is declared without a type, so it returns the Integer count as an
            ' Object.
            Return _gv.Count
        End Get
    End Property

    ''' <summary>
    ''' Get the dictionary object.
    ''' </summary>
    ''' <returns>Dictionary</returns>
    Public ReadOnly Property Dictionary As IDictionary(Of String, Object)
        Get
            ' Returns the live dictionary. Writes made through it skip the exceptions thrown by
            ' Add, Update and Remove.
            Return _gv
        End Get
    End Property
End Class
