''' <summary>
''' List that can raise events when items are added or removed.
''' </summary>
''' <typeparam name="T">The type of item.</typeparam>
Public Class LightweightControlList(Of T) : Inherits List(Of T)

  Public Event ItemAdded(sender As Object, e As Item_EventArgs(Of T))
  Public Event ItemRemoved(sender As Object, e As Item_EventArgs(Of T))

  ''' <summary>
  ''' Adds an item to the list and fires the ItemAdded event.
  ''' </summary>
  ''' <param name="item">The item to insert.</param>
  Public Sub Add(item As T)
    ' These members hide List(Of T) methods rather than override them, since those are not
    ' virtual; calls through a List(Of T) or IList reference, the indexer setter and members such
    ' as RemoveAll raise no events.
    MyBase.Add(item)
    RaiseEvent ItemAdded(Me, New Item_EventArgs(Of T)(item))
  End Sub

  ''' <summary>
  ''' Adds a collection to the list and fires ItemAdded for each item in the range.
  ''' </summary>
  ''' <param name="collection">Collection to insert into the list.</param>
  Public Overloads Sub AddRange(collection As IEnumerable(Of T))
    ' Events follow the whole insertion, one per item in enumeration order.
    MyBase.AddRange(collection)
    For Each item As T In collection
      RaiseEvent ItemAdded(Me, New Item_EventArgs(Of T)(item))
    Next
  End Sub

  ''' <summary>
  ''' Inserts an item at a location and fires the ItemAdded event.
  ''' </summary>
  ''' <param name="index">Index at which to insert.</param>
  ''' <param name="item">The item to insert.</param>
  Public Overloads Sub Insert(index As Integer, item As T)
    MyBase.Insert(index, item)
    RaiseEvent ItemAdded(Me, New Item_EventArgs(Of T)(item))
  End Sub

  ''' <summary>
  ''' Inserts items at a location and fires ItemAdded for each item in the range.
  ''' </summary>
  ''' <param name="index">Index at which to insert.</param>
  ''' <param name="collection">Collection to insert into the list.</param>
  Public Overloads Sub InsertRange(index As Integer, collection As IEnumerable(Of T))
    MyBase.InsertRange(index, collection)
    For Each item As T In collection
      RaiseEvent ItemAdded(Me, New Item_EventArgs(Of T)(item))
    Next
  End Sub

  ''' <summary>
  ''' Removes an item from the list and fires ItemRemoved.
  ''' </summary>
  ''' <param name="item">The item to remove.</param>
  Public Overloads Sub Remove(item As T)
    ' Raised before removal so handlers still find the item in the list.
    If Me.Contains(item) Then
      RaiseEvent ItemRemoved(Me, New Item_EventArgs(Of T)(item))
    End If

    MyBase.Remove(item)
  End Sub

  ''' <summary>
  ''' Removes an item from the list from a particular index and fires ItemRemoved.
  ''' </summary>
  ''' <param name="index">Index of item to remove.</param>
  Public Overloads Sub RemoveAt(index As Integer)
    ' Read before RemoveAt so the event carries the item actually at index.
    RaiseEvent ItemRemoved(Me, New Item_EventArgs(Of T)(Me.Item(index)))

    MyBase.RemoveAt(index)
  End Sub

  ''' <summary>
  ''' Removes a range of items from the list and fires the ItemRemoved event for every item in the range.
  ''' </summary>
  ''' <param name="index">Index where the range begins.</param>
  ''' <param name="count">Count of items in the range.</param>
  Public Overloads Sub RemoveRange(index As Integer, count As Integer)
    ' Events go out in index order while all items are still present.
    For i = index To index + count - 1
      RaiseEvent ItemRemoved(Me, New Item_EventArgs(Of T)(Me.Item(i)))
    Next

    MyBase.RemoveRange(index, count)
  End Sub

  ''' <summary>
  ''' Removes all items from the list and fires the ItemRemoved event for each item.
  ''' </summary>
  Public Overloads Sub Clear()
    ' On an empty list Count - 1 is -1 and the loop runs zero times.
    For i = 0 To Count - 1
      RaiseEvent ItemRemoved(Me, New Item_EventArgs(Of T)(Me.Item(i)))
    Next

    MyBase.Clear()
  End Sub
End Class

''' <summary>
''' Class containing the event arguments for the Item_Added event.
''' </summary>
''' <typeparam name="T">The type of the item that has been added.</typeparam>
Public Class Item_EventArgs(Of T) : Inherits EventArgs
  ''' <summary>
  ''' Carries the item for both ItemAdded and ItemRemoved.
  ''' </summary>
  Private _item As T

  ''' <summary>
  ''' Provides the item that has been added to the container as an event argument.
  ''' </summary>
  ''' <param name="o"></param>
  Public Sub New(o As T)
    _item = o
  End Sub

  ''' <summary>
  ''' Gets the item that has been added.
  ''' </summary>
  Public ReadOnly Property Item As T
    Get
      Return _item
    End Get
  End Property
End Class
