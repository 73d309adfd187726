Imports NorveTec.RDTabs.AppSettings.DebugLog

Public Class ThumbnailChooser
    ''' <summary>
    ''' Defaults apply when the parameterless constructor is used.
    ''' </summary>
    Private _thumbWidth As Integer = 150
    Private _thumbHeight As Integer = 150
    Private _keyboardSelectedItem As ThumbnailItem = Nothing

    '\\ Events.
    '\\
    '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
    Public Event ThumbnailClicked(ByVal sender As Object, ByVal e As EventArgs) 'Fired when the navigator thumbnail is clicked.
    Public Event SetNewTabFocus(ByVal sender As Object, ByVal e As EventArgs)  'Fired when the navigator window closes and the primary tab focus should be set.
    Public Event Closing(ByVal sender As Object, ByVal e As EventArgs)         'Fired when the navigator window closes.


    '\\***************************************************************************************************************************************************
    '\\ Constructors and methods.                                                                                                                      */
    '\\***************************************************************************************************************************************************
    '\\
    '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Size values are read only when AddThumbnails builds items, so they apply to thumbnails added
    ''' after this point.
    ''' </summary>
    Public Sub New(ByVal w As Integer, ByVal h As Integer)
        Me.New()
        _thumbWidth = w
        _thumbHeight = h
    End Sub

    ''' <summary>
    ''' Focus is sent on to the header panel, so the flow panel never keeps it. Keys still reach
    ''' ProcessCmdKey because the header panel is a child of this control.
    ''' </summary>
    Public Sub FlowLayoutPanelMain_GotFocus() Handles FlowLayoutPanelMain.GotFocus
        Me.Panel1.Focus()
    End Sub

    Public Property ThumbnailSize() As Size
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        'Purpose:   Set or get the size of the thumbnail images as a "Size" object.
        'Input:     New size if setting.  N/A for getting.
        'Output:    Current size if getting.  N/A for setting.
        'Comments:  
        '           2012.09.20: Header added.
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        Get
            Return New Size(_thumbWidth, _thumbHeight)
        End Get
        Set(value As Size)
            ' Thumbnails already in the panel keep the size they were built with.
            _thumbWidth = value.Width
            _thumbHeight = value.Height
        End Set
    End Property

    ''' <summary>
    ''' Items are appended after any already shown, so call Clear first to avoid duplicates. A
    ''' Nothing list throws a NullReferenceException.
    ''' </summary>
    Public Sub AddThumbnails(ByVal pages As List(Of QuickViewPage))
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        'Purpose:   Add a list of thumbnails to the FlowLayoutPanel.  The thumbnails aren't technically added, as generating an image for each
        '           connection would be time intensive and potentially taxing on the GDI.  Instead, this sub adds an item (with a blank image)
        '           and the operating system automatically requests an image of the RdpClient.CreateThumbnail.
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------

        For Each page As QuickViewPage In pages
            'Loop through the "pages" list (which is just a list of active connections).
            Dim thumb As New ThumbnailItem(_thumbWidth, _thumbHeight)
            thumb.SetPage(page.Page)
            ' A QuickViewPage with no Page throws here, because of the Name access.
            thumb.SetLabel(page.Page.Name)
            thumb.IsActive = page.IsActive
            ' Thumbnails are kept out of the Tab order, and selection moves only through the arrow
            ' keys in ProcessCmdKey.
            thumb.TabStop = False
            Me.FlowLayoutPanelMain.Controls.Add(thumb)
            ' Both handlers are removed again in Clear, and the two lists must stay in step.
            AddHandler thumb.ThumbnailClicked, AddressOf Thumbnail_Clicked
            AddHandler thumb.NeedRefocus, AddressOf Thumbnail_NeedRefocus
        Next
        ' Focus returns to the header so that no thumbnail holds it after loading.
        Me.Panel1.Focus()
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        'Purpose:   Close button click event.
        'Input:     N/A
        'Output:    N/A
        'Comments:  
        '           2012.09.20: Header added.
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------

        Clear()
        ' Clear runs first, so the host receives Closing with the panel already emptied. The
        ' Escape and Ctrl+F4 path uses this same order.
        RaiseEvent Closing(Me, EventArgs.Empty)
    End Sub

    Public Sub Clear()
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        'Purpose:   Clear the thumbnail listing.
        'Input:     N/A
        'Output:    N/A
        'Comments:  
        '           2012.09.20: Header added.
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------

        For Each item As Object In Me.FlowLayoutPanelMain.Controls
            ' This is an exact type test, so controls of a derived type are removed without their
            ' handlers being detached.
            If item.GetType Is GetType(ThumbnailItem) Then
                DirectCast(item, ThumbnailItem).SetPage(Nothing)
                RemoveHandler DirectCast(item, ThumbnailItem).ThumbnailClicked, AddressOf Thumbnail_Clicked
                RemoveHandler DirectCast(item, ThumbnailItem).NeedRefocus, AddressOf Thumbnail_NeedRefocus
            End If
        Next
        ' The keyboard selection field is reset here, so it never refers to a removed item.
        _keyboardSelectedItem = Nothing
        Dim removed(Me.FlowLayoutPanelMain.Controls.Count - 1) As Control
        Me.FlowLayoutPanelMain.Controls.CopyTo(removed, 0)
        Me.FlowLayoutPanelMain.Controls.Clear()
        For Each c As Control In removed
            If TypeOf c Is ThumbnailItem Then c.Dispose()
        Next
    End Sub

    Private Sub Thumbnail_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        'Purpose:   Fired when the navigator thumbnail is clicked.
        'Input:     N/A
        'Output:    N/A
        'Comments:  
        '           2012.09.20: Header added.
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------

        If sender IsNot Nothing Then
            If sender.GetType Is GetType(ThumbnailItem) Then
                ' The chosen item is passed as the sender, and the host reads the selected tab
                ' from it.
                RaiseEvent ThumbnailClicked(DirectCast(sender, ThumbnailItem), e)
            End If
        End If
    End Sub

    Private Sub Thumbnail_NeedRefocus(ByVal sender As Object, ByVal e As EventArgs)
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        'Purpose:   Forces refocus to the header panel so that the thumbnail doesn't keep the keyboard/mouse focus.
        'Input:     N/A
        'Output:    N/A
        'Comments:  
        '           2012.09.20: Header added.
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------

        Me.Panel1.Focus()
    End Sub

    Public Sub ShowLoading()
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        'Purpose:   Show the "loading" window.  This sub is normally called before processing a large amount of connections.
        'Input:     N/A
        'Output:    N/A
        'Comments:  
        '           2012.09.20: Header added.
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------

        Me.LabelLoading.BringToFront()
        Me.LabelLoading.Visible = True
        Me.LabelLoading.Enabled = True
    End Sub

    Public Sub HideLoading()
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        'Purpose:   Hide the "loading" window.  This sub is normally called after processing a large amount of connections.
        'Input:     N/A
        'Output:    N/A
        'Comments:  
        '           2012.09.20: Header added.
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        Me.LabelLoading.SendToBack()
        Me.LabelLoading.Visible = False
        Me.LabelLoading.Enabled = False
    End Sub

    ''' <summary>
    ''' Under Mono a button of a hidden control claims its Alt shortcut without clicking: the
    ''' closed chooser answers none, so its C&lose leaves Alt+L to the tab's Close Tab.
    ''' </summary>
    Protected Overrides Function ProcessMnemonic(ByVal charCode As Char) As Boolean
        Return Me.Visible AndAlso MyBase.ProcessMnemonic(charCode)
    End Function

    '\\***************************************************************************************************************************************************
    '\\ Keystroke handlers.                                                                                                                            */
    '\\***************************************************************************************************************************************************
    '\\
    '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        'Purpose:   Handle keyboard navigation of the thumbnails here.
        'Input:     N/A
        'Output:    N/A
        'Comments:  
        '           2012.09.04: Header added.
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        Dim b As Boolean = False
        ' A fresh log is built on each key press and only surfaces inside a thrown exception.
        Dim exceptionLog As New ExceptionLogBuilder

        Try
            exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: METHOD ENTERED.")
            ' keyData carries the modifier bits, so only a plain Escape or exactly Ctrl+F4 closes
            ' the panel. Shift+Escape falls through to the base class.
            If keyData = Keys.Escape OrElse keyData = (Keys.Control Or Keys.F4) Then
                'We're pressing escape.
                exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Esc or Ctrl+F4 pressed.")
                b = True
                ButtonClose_Click(Me, EventArgs.Empty)
                exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Set ""handled"" to true and sent click close message.")
            ElseIf keyData = Keys.Enter OrElse keyData = Keys.Return Then
                'We're pressing enter.
                exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Enter pressed.")
                b = True
                ' With no keyboard selection the sender is Nothing and no event is raised, but
                ' Enter is still consumed.
                Thumbnail_Clicked(_keyboardSelectedItem, EventArgs.Empty)
                exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Set ""handled"" to true and sent click thumbnail message.")
            ElseIf keyData = Keys.Right OrElse keyData = Keys.Down Then
                'We're pressing right or down: select the next tab.
                exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Right or Down pressed.")
                b = True
                exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Set ""handled"" to true.")
                ' The old item loses its highlight before the move, so only one thumbnail draws as
                ' keyboard selected.
                If _keyboardSelectedItem IsNot Nothing Then
                    exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: keyboard selected item is not NULL -- Invalidate selected item (1).")
                    _keyboardSelectedItem.IsKeyboardSelected = False
                    _keyboardSelectedItem.Invalidate()
                End If
                If _keyboardSelectedItem Is Nothing Then
                    exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: keyboard selected item IS NULL. Attempt to set item to 0th index.")
                    Try
                        ' When the panel is empty, Item(0) throws and the catch keeps the
                        ' selection Nothing, so a later Enter raises no ThumbnailClicked. A
                        ' control that is not a ThumbnailItem also lands in the catch, through the
                        ' failed cast.
                        _keyboardSelectedItem = DirectCast(Me.FlowLayoutPanelMain.Controls.Item(0), ThumbnailItem)
                        exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Keyboard item is now the 0th index.")
                    Catch ex As Exception
                        exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Unable to set the 0th index [" & ex.GetType.ToString & "].")
                    End Try
                Else
                    exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Check for overflow.")
                    Try
                        ' IndexOf returns -1 for an item no longer in the panel, so a non-empty
                        ' panel then moves to index 0. With 4 items, index 1 goes to 2, and index
                        ' 3 wraps to 0.
                        If Me.FlowLayoutPanelMain.Controls.IndexOf(_keyboardSelectedItem) < (Me.FlowLayoutPanelMain.Controls.Count - 1) Then
                            exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Increment selected item.")
                            _keyboardSelectedItem = DirectCast(Me.FlowLayoutPanelMain.Controls.Item(Me.FlowLayoutPanelMain.Controls.IndexOf(_keyboardSelectedItem) + 1), ThumbnailItem)
                        Else
                            exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Wrapped selected item (set to item 0).")
                            _keyboardSelectedItem = DirectCast(Me.FlowLayoutPanelMain.Controls.Item(0), ThumbnailItem)
                        End If
                    Catch ex As Exception
                        exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Unable to set the incremented index [" & ex.GetType.ToString & "].")
                    End Try
                End If
                ' This stays Nothing only if the panel was empty when nothing was selected before.
                If _keyboardSelectedItem IsNot Nothing Then
                    exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: keyboard selected item is not NULL -- Invalidate selected item (2).")
                    _keyboardSelectedItem.IsKeyboardSelected = True
                    _keyboardSelectedItem.Invalidate()
                End If
            ElseIf keyData = Keys.Left OrElse keyData = Keys.Up Then
                'We're pressing left or up: select the previous tab.
                exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Left or Up pressed.")
                b = True
                exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Set ""handled"" to true.")
                If _keyboardSelectedItem IsNot Nothing Then
                    exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: keyboard selected item is not NULL -- Invalidate selected item (3).")
                    _keyboardSelectedItem.IsKeyboardSelected = False
                    _keyboardSelectedItem.Invalidate()
                End If
                If _keyboardSelectedItem Is Nothing Then
                    exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: keyboard selected item IS NULL. Attempt to set item to [Count-1]th index.")
                    Try
                        _keyboardSelectedItem = DirectCast(Me.FlowLayoutPanelMain.Controls.Item(Me.FlowLayoutPanelMain.Controls.Count - 1), ThumbnailItem)
                        exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Keyboard item is now the [Count-1]th index.")
                    Catch ex As Exception
                        exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Unable to set the [Count-1]th index [" & ex.GetType.ToString & "].")
                    End Try
                Else
                    exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Check for overflow.")
                    Try
                        ' An item not found gives -1, which is not above 0, so the selection wraps
                        ' to the last item as if it were at the start. With 4 items, index 2 goes
                        ' to 1, and index 0 wraps to 3.
                        If Me.FlowLayoutPanelMain.Controls.IndexOf(_keyboardSelectedItem) > 0 Then
                            exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Decrement selected item.")
                            _keyboardSelectedItem = DirectCast(Me.FlowLayoutPanelMain.Controls.Item(Me.FlowLayoutPanelMain.Controls.IndexOf(_keyboardSelectedItem) - 1), ThumbnailItem)
                        Else
                            exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Wrapped selected item (set to item [Count-1]).")
                            _keyboardSelectedItem = DirectCast(Me.FlowLayoutPanelMain.Controls.Item(Me.FlowLayoutPanelMain.Controls.Count - 1), ThumbnailItem)
                        End If
                    Catch ex As Exception
                        exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Unable to set the decremented index [" & ex.GetType.ToString & "].")
                    End Try
                End If
                If _keyboardSelectedItem IsNot Nothing Then
                    exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: keyboard selected item is not NULL -- Invalidate selected item (4).")
                    _keyboardSelectedItem.IsKeyboardSelected = True
                    _keyboardSelectedItem.Invalidate()
                End If
            End If

            exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Check to see if ProcessCmdKey was handled.")
            ' Keys not handled here go to the base class, so other shortcuts and mnemonics such as
            ' Alt+L for Close still work.
            If b = False Then
                exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: NOT handled - pass up the message pump.")
                ProcessCmdKey = MyBase.ProcessCmdKey(msg, keyData)
            Else
                exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Successfully handled - ignore the message pump.")
                ' Focus follows the selection after every handled key, including Escape and Enter.
                If _keyboardSelectedItem IsNot Nothing Then
                    exceptionLog.AppendLine("ThumbnailChooser.ProcessCmdKey: Selected item is not NULL -- Set focus.")
                    _keyboardSelectedItem.Focus()
                End If
                ProcessCmdKey = True
            End If
        Catch ex As Exception
            ' Any failure is rethrown with the steps taken so far, and the original exception is
            ' kept as the inner exception.
            Throw New Exception("-- Execution Breadcrumb (See Inner Exception for original error) --" & vbCrLf & exceptionLog.ToString, ex)
        End Try
    End Function

    '\\***************************************************************************************************************************************************
    '\\ Keyboard focus settings methods.                                                                                                              */
    '\\***************************************************************************************************************************************************
    '\\
    '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub SetKeyboardSelectedItem(ByVal item As ThumbnailItem)
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        'Purpose:   Set the item selected by the keyboard.
        'Input:     N/A
        'Output:    N/A
        'Comments:  
        '           2012.09.20: Header added.
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        If item IsNot Nothing AndAlso Me.FlowLayoutPanelMain.Controls.Contains(item) = True Then
            _keyboardSelectedItem = item
            item.Focus()
        End If
    End Sub

    Public Sub SetKeyboardSelectedItemToActiveItem()
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        'Purpose:   Set the item selected by the keyboard to the "active" item.
        'Input:     N/A
        'Output:    N/A
        'Comments:  
        '           2012.09.20: Header added.
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        For Each c As Control In Me.FlowLayoutPanelMain.Controls
            ' The first active item wins. If none is active, the keyboard selection is left as it
            ' was.
            If c.GetType Is GetType(ThumbnailItem) AndAlso DirectCast(c, ThumbnailItem).IsActive Then
                Me.SetKeyboardSelectedItem(DirectCast(c, ThumbnailItem))
                Exit Sub
            End If
        Next
    End Sub

    Public Sub SetKeyboardSelectedItemToZerothItem()
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        'Purpose:   Set the item selected by the keyboard to the 0th item in the collection.
        'Input:     N/A
        'Output:    N/A
        'Comments:  
        '           2012.09.20: Header added.
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            ' On an empty panel the exception is swallowed and the previous selection is kept. No
            ' focus or highlight is applied.
            _keyboardSelectedItem = DirectCast(Me.FlowLayoutPanelMain.Controls.Item(0), ThumbnailItem)
        Catch
        End Try
    End Sub

    Public Sub ChangeKeyboardSelectedItemHighlight(highlightEnabled As Boolean)
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        'Purpose:   Set highlight effect to "active or not active" for keyboard only.
        'Input:     N/A
        'Output:    N/A
        'Comments:  
        '           2012.09.20: Header added.
        '\\ ------------------------------------------------------------------------------------------------------------------------------------------------
        If _keyboardSelectedItem IsNot Nothing Then
            ' Refresh repaints at once, rather than waiting as Invalidate does, so the highlight
            ' change shows immediately.
            _keyboardSelectedItem.IsKeyboardSelected = highlightEnabled
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Pairs a tab page with whether it is the active tab. Both values are fixed at construction.
    ''' </summary>
    Public Class QuickViewPage
        '\\ *********************************************************************************************************************************************
        '\\ Used to store information about the pages which will be used to populate the thumbnails.
        '\\ *********************************************************************************************************************************************

        Private _page As TabPanel.Page = Nothing
        Private _isActive As Boolean = False

        Public Sub New(ByVal p As TabPanel.Page, ByVal active As Boolean)
            _page = p
            _isActive = active
        End Sub

        Public ReadOnly Property Page As TabPanel.Page
            Get
                Return _page
            End Get
        End Property

        Public ReadOnly Property IsActive As Boolean
            Get
                Return _isActive
            End Get
        End Property
    End Class

End Class
