''' <summary>
''' Turns List(Of T) into a first-in, first-out queue. The inherited add, insert, reverse and sort
''' overloads are hidden by versions that throw NotSupportedException, so items join only at the
''' tail through Enqueue and leave from the head through Dequeue.
''' </summary>
Public Class ListQueue(Of T)
    Inherits List(Of T)

#Region "Disable Inherted (original) Add/Insert Behaviors"
    Public Overloads Sub Add(ByVal item As T)
        Throw New NotSupportedException
    End Sub
    Public Overloads Sub AddRange(ByVal collection As IEnumerable(Of T))
        Throw New NotSupportedException
    End Sub
    Public Overloads Sub Insert(ByVal index As Integer, ByVal item As T)
        Throw New NotSupportedException
    End Sub
    Public Overloads Sub InsertRange(ByVal index As Integer, ByVal collection As IEnumerable(Of T))
        Throw New NotSupportedException
    End Sub
#End Region

#Region "Disable Inherted (original) Sort Behavior"
    Public Overloads Sub Reverse()
        Throw New NotSupportedException
    End Sub
    Public Overloads Sub Reverse(ByVal index As Integer, ByVal count As Integer)
        Throw New NotSupportedException
    End Sub
    Public Overloads Sub Sort()
        Throw New NotSupportedException
    End Sub
    Public Overloads Sub Sort(ByVal comparison As Comparison(Of T))
        Throw New NotSupportedException
    End Sub
    Public Overloads Sub Sort(ByVal comparer As IComparer(Of T))
        Throw New NotSupportedException
    End Sub
    Public Overloads Sub Sort(ByVal index As Integer, ByVal count As Integer, ByVal comparer As IComparer(Of T))
        Throw New NotSupportedException
    End Sub
#End Region

#Region "Expose Explicit Queue functionality"
    Public Sub Enqueue(ByVal item As T)
        ' Goes to the base Add because this class's own Add always throws.
        MyBase.Add(item)
    End Sub
    Public Function Dequeue() As T
        ' On an empty queue Item(0) throws ArgumentOutOfRangeException; the head is read before
        ' RemoveAt shifts the remaining items down.
        Dim result As T = MyBase.Item(0)
        MyBase.RemoveAt(0)
        Return result
    End Function
    Public Function Peek() As T
        ' Same empty-queue exception as Dequeue, but the item stays in place.
        Return MyBase.Item(0)
    End Function
#End Region
End Class
