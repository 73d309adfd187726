''' <summary>
''' Mouse event data for a Multilabel: the standard button, click count, coordinates and wheel delta
''' go to MouseEventArgs, and three read-only properties add the owning Multilabel, the item under
''' the pointer and that item's index. All values are fixed when the object is built.
''' </summary>
Public Class MultiLabelMouseArgs
    Inherits MouseEventArgs

    Private _mlRef As Multilabel
    Private _item As MultilabelItem
    Private _itemIndex As Integer

    Public Sub New(ml As Multilabel, mlitem As MultilabelItem, mlitemIndex As Integer, ByVal button As MouseButtons, ByVal clicks As Integer, ByVal x As Integer, ByVal y As Integer, ByVal delta As Integer)
        MyBase.New(button, clicks, x, y, delta)
        _mlRef = ml
        _item = mlitem
        _itemIndex = mlitemIndex
    End Sub

    Public ReadOnly Property MultiLabelReference() As Multilabel
        Get
            Return _mlRef
        End Get
    End Property

    Public ReadOnly Property Item() As MultilabelItem
        Get
            Return _item
        End Get
    End Property

    Public ReadOnly Property ItemIndex() As Integer
        Get
            Return _itemIndex
        End Get
    End Property

End Class
