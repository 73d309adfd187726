' Gives a ListView drag-and-drop reordering of its own selected items, and reports where an
' insertion marker should appear through the InsertVisualizationChanged event. Dragging starts in
' OnItemDrag, which puts the SelectedItems collection into the drag data. OnDragOver checks that
' payload and finds the item under the cursor, then raises the event with that item's screen
' position or with a hidden flag. OnDragDrop hides the marker and moves the selection by inserting
' clones and removing the originals.
Imports System.Windows.Forms

Public Class DragListView
    Inherits ListView

    ''' <summary>
    ''' Set to True on an accepted drag-over and cleared on leave or drop; nothing in this control
    ''' reads it.
    ''' </summary>
    Private _isDragging As Boolean = False
    Public Event InsertVisualizationChanged(ByVal sender As Object, ByVal e As InsertVisualizationEventArgs)

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub

    Protected Overrides Sub OnItemDrag(e As ItemDragEventArgs)
        Me.DoDragDrop(Me.SelectedItems, DragDropEffects.Move)
    End Sub

    Protected Overrides Sub OnDragOver(ByVal e As DragEventArgs)
        ' Starts as None so that any failed check below falls through to the hidden-marker branch.
        e.Effect = DragDropEffects.None ' No effect yet.
        Dim iX As Integer
        Dim iY As Integer

        If e.Data.GetDataPresent(GetType(ListView.SelectedListViewItemCollection)) Then
            Dim items As ListView.SelectedListViewItemCollection = e.Data.GetData(GetType(ListView.SelectedListViewItemCollection))

            ' Only a payload that Equals this control's own SelectedItems is accepted, so drags
            ' from elsewhere keep the None effect.
            If items.Equals(SelectedItems) Then
                ' We're just dragging the selected items.

                Dim pntClient As Point = _
                    Me.PointToClient(New Point(e.X, e.Y - 1))

                ' In Details view the X coordinate is pinned to 1, so a point anywhere along a row
                ' still hits that row's first column in GetItemAt.
                Dim x As Integer = CInt(IIf(Me.View = System.Windows.Forms.View.Details, _
                    1, _
                    pntClient.X))
                Dim y As Integer = pntClient.Y

                Dim lviItem As ListViewItem = GetItemAt(x, y)

                If Not lviItem Is Nothing Then
                    ' The item's client-space top-left corner is converted back to screen
                    ' coordinates, and those are the X and Y the event reports.
                    Dim pntItem As Point = Me.PointToScreen( _
                        New Point(lviItem.Bounds.X, lviItem.Bounds.Y))

                    e.Effect = DragDropEffects.Move
                    iX = pntItem.X
                    iY = pntItem.Y
                    lviItem = Nothing
                End If
            End If
        End If
        If e.Effect = DragDropEffects.None Then
            RaiseEvent InsertVisualizationChanged(Me, New InsertVisualizationEventArgs(False))
        Else
            _isDragging = True
            RaiseEvent InsertVisualizationChanged(Me, New InsertVisualizationEventArgs(True, iX, iY))
        End If
        MyBase.OnDragOver(e)
    End Sub

    Protected Overrides Sub OnDragLeave(ByVal e As EventArgs)
        _isDragging = False
        RaiseEvent InsertVisualizationChanged(Me, New InsertVisualizationEventArgs(False))
        MyBase.OnDragLeave(e)
    End Sub

    Protected Overrides Sub OnDragDrop(ByVal e As DragEventArgs)
        _isDragging = False
        RaiseEvent InsertVisualizationChanged(Me, New InsertVisualizationEventArgs(False))
        ' This is where the dragged items are added and removed.

        If ((SelectedItems.Count > 0)) Then
            ' Move items.
            Dim pntClient As Point = Me.PointToClient(New Point(e.X, e.Y))
            ' This uses the same Details-view X pinning as OnDragOver, so the drop target matches
            ' the item the marker pointed at.
            Dim lviAt As ListViewItem = GetItemAt(CInt(IIf(Me.View = System.Windows.Forms.View.Details, _
                1, _
                pntClient.X)), pntClient.Y)

            If lviAt Is Nothing Then
                'this is the code that moves items to the end of the list

                Dim selectedItem(0 To Me.SelectedItems.Count) As ListViewItem
                Dim i As Integer
                For i = 0 To Me.SelectedItems.Count - 1
                    selectedItem(i) = Me.SelectedItems(i)
                Next
                'add cloned items at the end of the list
                For i = 0 To Me.SelectedItems.Count - 1
                    Dim lvi As ListViewItem = selectedItem(i)
                    Dim newItem As ListViewItem = lvi.Clone
                    ' Each clone is appended before its original is removed, so the order is kept;
                    ' with A,C selected in A,B,C,D the list becomes B,D,A,C.
                    Me.Items.Add(newItem)
                    Me.Items.Remove(lvi)
                Next
            Else
                ' The target index is read once; the inserts and removes below are ordered around
                ' that fixed value.
                Dim iIndex As Integer = lviAt.Index
                Dim selectedItems2(0 To Me.SelectedItems.Count) As ListViewItem
                Dim m As Integer
                Dim iAfter As Integer = 0
                For m = 0 To Me.SelectedItems.Count - 1
                    selectedItems2(m) = Me.SelectedItems(m)
                Next

                For m = 0 To Me.SelectedItems.Count - 1
                    Dim lvi As ListViewItem = selectedItems2(m)
                    Dim iNewIndex As Integer = iIndex

                    ' Items after the target go in at iIndex plus a running offset, to keep their
                    ' order; with D,E dropped on B in A,B,C,D,E the result is A,D,E,B,C. An item
                    ' before the target is inserted at iIndex and its removal shifts it back by
                    ' one, so A dropped on C in A,B,C,D gives B,A,C,D.
                    Select Case lvi.Index
                        Case iIndex
                            ' If a dragged item is itself the drop target, the whole drop stops
                            ' here, keeping any moves already made and skipping the base
                            ' OnDragDrop.
                            Exit Sub
                        Case Is >= iIndex
                            iNewIndex = iIndex + iAfter
                            iAfter += 1
                    End Select

                    Dim newItem As ListViewItem = lvi.Clone

                    Me.Items.Insert(iNewIndex, newItem)
                    Me.Items.Remove(lvi)
                Next
            End If
            MyBase.OnDragDrop(e)
        End If
    End Sub
End Class

Public Class InsertVisualizationEventArgs
    Inherits EventArgs

    Private _visible As Boolean
    Private _x As Integer
    Private _y As Integer

    ''' <summary>
    ''' X and Y default to 0, which is what the hidden-marker calls pass.
    ''' </summary>
    Public Sub New(ByVal visible_ As Boolean, Optional ByVal x_ As Integer = 0, Optional ByVal y_ As Integer = 0)
        _visible = visible_
        _x = x_
        _y = y_
    End Sub

    Public ReadOnly Property Visible
        Get
            Return _visible
        End Get
    End Property

    Public ReadOnly Property X
        Get
            Return _x
        End Get
    End Property

    Public ReadOnly Property Y
        Get
            Return _y
        End Get
    End Property

End Class
