''' <summary>
''' Carries the mouse state and the StatusBarItem for an item click; the only constructor sets both,
''' and the read-only Button and Item properties return them unchanged.
''' </summary>
Public Class ItemClickedEventArgs
    Inherits EventArgs

    Private _button As StatusBarItem.MouseState = StatusBarItem.MouseState.None
    Private _item As StatusBarItem = Nothing

    Sub New(whichButton As StatusBarItem.MouseState, whichItem As StatusBarItem)
        _button = whichButton
        _item = whichItem
    End Sub

    Public ReadOnly Property Button As StatusBarItem.MouseState
        Get
            Return _button
        End Get
    End Property

    Public ReadOnly Property Item As StatusBarItem
        Get
            Return _item
        End Get
    End Property
End Class
