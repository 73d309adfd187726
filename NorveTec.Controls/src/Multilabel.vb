' Draws a list of lightweight items (text, filled rectangles, images and spinning wait circles)
' onto one control surface, and turns mouse presses on button items into item-level down and up
' events. Items are painted first to last, while hit tests walk last to first, so the item drawn
' on top is the one that gets the event. Each item's LastMouseState records which button pressed
' it: OnMouseDown sets it, OnMouseUp reads it to decide whether to raise ItemMouseUp, then clears
' it. With either form of double buffering, repaints go through TimerDelayedRepaint, which
' invalidates the whole control once; otherwise only the affected rectangles are invalidated, and
' TimerLoadingAnimation, started and stopped from OnPaint, rotates the wait circles.
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Public Class Multilabel
    ''' <summary>
    ''' Raised from ProcessCmdKey for every command key, before base handling.
    ''' </summary>
    Public Event ChildKeyPress(ByVal sender As Object, ByVal e As KeyEventArgs)
    Public Event ItemMouseDown(ByVal sender As Object, ByVal e As MultiLabelMouseArgs)
    Public Event ItemMouseUp(ByVal sender As Object, ByVal e As MultiLabelMouseArgs)
    ''' <summary>
    ''' Declared WithEvents so the ItemAdded and ItemRemoved handlers below can hook each item's
    ''' Invalidate, BringThisItemToFront and SendThisItemToBack events.
    ''' </summary>
    Private WithEvents _items As LightweightControlList(Of MultilabelItem) = New LightweightControlList(Of MultilabelItem)
    Private _smoothingMode As SmoothingMode = SmoothingMode.Default
    Private _textRenderingHint As TextRenderingHint = TextRenderingHint.SystemDefault
    Private _textRenderMode As TextRenderingMode = TextRenderingMode.Forms
    Private _paintBackground As Boolean = True
    ''' <summary>
    ''' When True, OnPaint renders into its own bitmap and copies it to the screen, and the mouse
    ''' handlers queue a delayed full repaint instead of invalidating single rectangles.
    ''' </summary>
    Private _useSelfDoubleBuffer As Boolean = False
    ''' <summary>
    ''' Start angles in degrees of the two wait-circle arcs; the animation tick moves this one
    ''' forward by 15 and the second back by 5, wrapping to 0 and 355.
    ''' </summary>
    Private _curLoadAngleStart As Integer = 0
    Private _curLoadAngleStart2 As Integer = 180
    Private _activated As Object

    Public Sub New()
        InitializeComponent()
        ' Lets BackColor be set to Transparent.
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub

#Region "Mouse"
    ''' <summary>
    ''' Clears every item's press state, so a press in progress when the control is disabled neither
    ''' shows the dark pressed background nor yields a later ItemMouseUp.
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
        For Each item In _items
            item.LastMouseState = MultilabelItem.MouseState.None
        Next
        MyBase.OnEnabledChanged(e)
    End Sub

#Region "Visible"
    ''' <summary>
    ''' Same reset as on enable changes, for a control that is hidden or shown mid-press.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        For Each item In _items
            item.LastMouseState = MultilabelItem.MouseState.None
        Next
        MyBase.OnVisibleChanged(e)
    End Sub
#End Region 'Visible

#Region "Mouse Move"
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)

        ' Hover backgrounds are computed in OnPaint from the current cursor position; only the
        ' buffered modes request a repaint here.
        If _useSelfDoubleBuffer OrElse Me.DoubleBuffered Then TimerDelayedRepaint.Start()
    End Sub
#End Region 'Mouse Move

#Region "Mouse Enter"
    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)

        If _useSelfDoubleBuffer OrElse Me.DoubleBuffered Then TimerDelayedRepaint.Start()
    End Sub
#End Region 'Mouse Enter

#Region "Mouse Leave"
    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)

        ' Buffered: clear every hover flag and queue one full repaint. Unbuffered: invalidate only
        ' the items that were hovering.
        If _useSelfDoubleBuffer OrElse Me.DoubleBuffered Then
            For Each item In Items
                item.LastMouseHovering = False
            Next
            TimerDelayedRepaint.Start()
        Else
            For Each item In Items
                If item.LastMouseHovering = True Then
                    item.LastMouseHovering = False
                    Me.Invalidate(item.Rectangle)
                End If
            Next
        End If
    End Sub
#End Region 'Mouse Leave

#Region "Mouse Down"
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)

        Dim whichMouse As StatusBarItem.MouseState = StatusBarItem.MouseState.None
        ' Left is tested first, so a press reported as Left Or Right counts as LeftDown; other
        ' buttons leave None and nothing is hit-tested.
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            whichMouse = StatusBarItem.MouseState.LeftDown
        ElseIf (e.Button And MouseButtons.Right) = MouseButtons.Right Then
            whichMouse = StatusBarItem.MouseState.RightDown
        End If

        'Reset all
        For Each item In _items
            ' Cleared before the hit test, so after this method at most one item holds a press
            ' state.
            item.LastMouseState = MultilabelItem.MouseState.None
        Next

        If Not whichMouse = StatusBarItem.MouseState.None Then
            ' Uses the current cursor position in client coordinates, not e.X and e.Y.
            Dim localMousePos As Point = PointToClient(MousePosition)

            ' Walks from the last item to the first because later items are painted on top; if
            ' items 0 and 3 both contain the point, item 3 gets the press.
            For i As Integer = (Me.Items.Count - 1) To 0 Step -1
                ' Only enabled, visible button items can be pressed.
                If Me.Items(i).IsButton AndAlso Me.Items(i).Enabled AndAlso Me.Items(i).Visible Then
                    If Me.Items(i).Rectangle.Contains(localMousePos) Then
                        Me.Items(i).LastMouseState = whichMouse
                        ' Passes the item and its index in Items; the button reported is only Left
                        ' or Right, matching whichMouse.
                        RaiseEvent ItemMouseDown(Me, New MultiLabelMouseArgs(Me, Me.Items(i), i, IIf(whichMouse = StatusBarItem.MouseState.LeftDown, MouseButtons.Left, MouseButtons.Right), 1, e.X, e.Y, 0))
                        If _useSelfDoubleBuffer OrElse Me.DoubleBuffered Then
                            TimerDelayedRepaint.Start()
                        Else
                            Me.Invalidate(Me.Items(i).Rectangle)
                        End If
                        ' Stops at the first hit, so overlapped items below never see the press.
                        Return
                    End If
                End If
            Next
        End If
    End Sub
#End Region 'Mouse Down

#Region "Mouse Up"
    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)

        Dim whichMouse As StatusBarItem.MouseState = StatusBarItem.MouseState.None
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            whichMouse = StatusBarItem.MouseState.LeftDown
        ElseIf (e.Button And MouseButtons.Right) = MouseButtons.Right Then
            whichMouse = StatusBarItem.MouseState.RightDown
        End If

        If Not whichMouse = StatusBarItem.MouseState.None Then
            Dim localMousePos As Point = PointToClient(MousePosition)

            For i As Integer = (Me.Items.Count - 1) To 0 Step -1
                ' An item qualifies only if OnMouseDown stored the same button state on it;
                ' pressing left on item 2, dragging off it and releasing raises no ItemMouseUp,
                ' though the state is still reset below.
                If Me.Items(i).IsButton AndAlso Me.Items(i).Enabled AndAlso Me.Items(i).Visible AndAlso Me.Items(i).LastMouseState = whichMouse Then
                    Dim r = Me.Items(i).Rectangle

                    If r.Contains(localMousePos) Then
                        RaiseEvent ItemMouseUp(Me, New MultiLabelMouseArgs(Me, Me.Items(i), i, IIf(whichMouse = StatusBarItem.MouseState.LeftDown, MouseButtons.Left, MouseButtons.Right), 1, e.X, e.Y, 0))
                        Exit For
                    End If
                End If
            Next
        End If

        'Reset all
        For Each item In _items
            ' Only items whose state actually changes trigger a repaint.
            If Not item.LastMouseState = MultilabelItem.MouseState.None Then
                item.LastMouseState = MultilabelItem.MouseState.None
                If _useSelfDoubleBuffer OrElse Me.DoubleBuffered Then
                    TimerDelayedRepaint.Start()
                Else
                    ' Widened by one pixel because DrawRectangle in OnPaint draws the border on
                    ' the right and bottom edges just outside Rectangle.
                    Me.Invalidate(New Rectangle(item.Rectangle.X, item.Rectangle.Y, item.Rectangle.Width + 1, item.Rectangle.Height + 1))
                End If
            End If
        Next
    End Sub
#End Region 'Mouse Up
#End Region 'Mouse

#Region "Collection"
    ''' <summary>
    ''' Content serialization makes the designer write out the items themselves rather than replace
    ''' the list.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property Items As LightweightControlList(Of MultilabelItem)
        Get
            Return _items
        End Get
        Set(ByVal value As LightweightControlList(Of MultilabelItem))
            ' Assigning Nothing clears the existing list instead of storing Nothing, so the getter
            ' does not hand out Nothing.
            If value Is Nothing Then
                If _items IsNot Nothing Then
                    _items.Clear()
                Else
                    _items = New LightweightControlList(Of MultilabelItem)
                End If
            Else
                ' Handlers move from the old items to the new ones; because _items is WithEvents,
                ' the assignment also moves the ItemAdded and ItemRemoved handlers to the new
                ' list.
                For Each it In _items
                    RemoveHandler it.Invalidate, AddressOf Item_Invalidate
                    RemoveHandler it.BringThisItemToFront, AddressOf Item_BringThisItemToFront
                    RemoveHandler it.SendThisItemToBack, AddressOf Item_SendThisItemToBack
                Next
                _items = value
                For Each it In _items
                    AddHandler it.Invalidate, AddressOf Item_Invalidate
                    AddHandler it.BringThisItemToFront, AddressOf Item_BringThisItemToFront
                    AddHandler it.SendThisItemToBack, AddressOf Item_SendThisItemToBack
                Next
            End If
        End Set
    End Property
#End Region 'Collection


    ''' <summary>
    ''' Linear search returning the first item whose Name matches, or Nothing when none does.
    ''' </summary>
    Public ReadOnly Property Items(name As String) As MultilabelItem
        Get
            For Each it In _items
                If it.Name = name Then Return it
            Next

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Items(index As Integer) As MultilabelItem
        Get
            Return _items(index)
        End Get
    End Property

    ''' <summary>
    ''' Read by OnPaint on every paint; setting it does not request a repaint.
    ''' </summary>
    Public Property SmoothingMode As SmoothingMode
        Get
            Return _smoothingMode
        End Get
        Set(value As SmoothingMode)
            _smoothingMode = value
        End Set
    End Property
    Public Property TextRenderingHint As TextRenderingHint
        Get
            Return _textRenderingHint
        End Get
        Set(value As TextRenderingHint)
            _textRenderingHint = value
        End Set
    End Property
    Public Property TextRenderMode As TextRenderingMode
        Get
            Return _textRenderMode
        End Get
        Set(value As TextRenderingMode)
            _textRenderMode = value
        End Set
    End Property

    Public Property PaintBackground As Boolean
        Get
            Return _paintBackground
        End Get
        Set(value As Boolean)
            _paintBackground = value
        End Set
    End Property

    Public Property UseSelfDoubleBuffer As Boolean
        Get
            Return _useSelfDoubleBuffer
        End Get
        Set(value As Boolean)
            _useSelfDoubleBuffer = value
        End Set
    End Property
    ''' <summary>
    ''' Maps onto Control.DoubleBuffered; this or UseSelfDoubleBuffer selects the timer-based
    ''' repaint path in the mouse handlers.
    ''' </summary>
    Public Property UseSystemDoubleBuffer As Boolean
        Get
            Return Me.DoubleBuffered
        End Get
        Set(value As Boolean)
            Me.DoubleBuffered = value
        End Set
    End Property

#Region "Paint"
    ''' <summary>
    ''' When False the base background is skipped, but OnPaint still fills DisplayRectangle with
    ''' BackColor.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        If _paintBackground Then
            MyBase.OnPaintBackground(e)
        End If
    End Sub
    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        ' A VB Static local in an instance method is kept per control instance. It is rebuilt only
        ' when the client size changes. A zero-size client area gets a 10x10 bitmap, since Bitmap
        ' rejects zero dimensions.
        Static doubleBuffer As Bitmap = Nothing
        Dim g As Graphics
        Dim loadAnimationRunning As Boolean = False

        ' Everything below draws into g, which is either the private bitmap or the screen.
        If _useSelfDoubleBuffer Then
            If doubleBuffer Is Nothing OrElse Not doubleBuffer.Width = Me.ClientSize.Width OrElse Not doubleBuffer.Height = Me.ClientSize.Height Then
                If doubleBuffer IsNot Nothing Then doubleBuffer.Dispose()
                If Me.ClientSize.Width > 0 AndAlso Me.ClientSize.Height > 0 Then doubleBuffer = New Bitmap(Me.ClientSize.Width, Me.ClientSize.Height) Else doubleBuffer = New Bitmap(10, 10)
            End If

            g = Graphics.FromImage(doubleBuffer)
        Else
            g = e.Graphics
        End If

        g.TextRenderingHint = _textRenderingHint
        g.SmoothingMode = _smoothingMode

        ' Filled on every paint, independent of PaintBackground, so items are always drawn over
        ' BackColor.
        Using backBrush As New SolidBrush(Me.BackColor)
            g.FillRectangle(backBrush, Me.DisplayRectangle)
        End Using
        ' Items are drawn in list order, so later items overdraw earlier ones.
        For Each item In _items
            If Not item.Visible Then Continue For

            Dim paintbg As Color = item.BackColor

            ' A button held with the left button uses BackColorDark, a hovered button
            ' BackColorLight, anything else its BackColor; a right-button press shows only the
            ' hover colour.
            If item.IsButton AndAlso item.LastMouseState = MultilabelItem.MouseState.LeftDown Then
                paintbg = item.BackColorDark
            ElseIf item.IsButton Then
                If item.Rectangle.Contains(PointToClient(MousePosition)) Then paintbg = item.BackColorLight
            End If

            Select Case item.Type
                Case MultilabelItem.LabelType.Text
                    ' A Transparent ForeColor skips the text entirely.
                    If Not item.ForeColor = Color.Transparent Then
                        Dim tffFlags As TextFormatFlags = TextFormatFlags.Default
                        ' Both flag sets are built so TextRenderer and DrawString give the same
                        ' alignment; top and left add nothing, since they are the defaults.
                        Dim sf As StringFormat = StringFormat.GenericDefault

                        'Line Alignment
                        If item.Align = ContentAlignment.TopLeft OrElse item.Align = ContentAlignment.TopCenter OrElse item.Align = ContentAlignment.TopRight Then
                            tffFlags = tffFlags Or TextFormatFlags.Default
                            sf.LineAlignment = StringAlignment.Near
                        ElseIf item.Align = ContentAlignment.MiddleLeft OrElse item.Align = ContentAlignment.MiddleCenter OrElse item.Align = ContentAlignment.MiddleRight Then
                            tffFlags = tffFlags Or TextFormatFlags.VerticalCenter
                            sf.LineAlignment = StringAlignment.Center
                        ElseIf item.Align = ContentAlignment.BottomLeft OrElse item.Align = ContentAlignment.BottomCenter OrElse item.Align = ContentAlignment.BottomRight Then
                            tffFlags = tffFlags Or TextFormatFlags.Bottom
                            sf.LineAlignment = StringAlignment.Far
                        End If

                        'Character Alignment
                        If item.Align = ContentAlignment.TopLeft OrElse item.Align = ContentAlignment.MiddleLeft OrElse item.Align = ContentAlignment.BottomLeft Then
                            tffFlags = tffFlags Or TextFormatFlags.Default
                            sf.Alignment = StringAlignment.Near
                        ElseIf item.Align = ContentAlignment.TopCenter OrElse item.Align = ContentAlignment.MiddleCenter OrElse item.Align = ContentAlignment.BottomCenter Then
                            tffFlags = tffFlags Or TextFormatFlags.HorizontalCenter
                            sf.Alignment = StringAlignment.Center
                        ElseIf item.Align = ContentAlignment.TopRight OrElse item.Align = ContentAlignment.MiddleRight OrElse item.Align = ContentAlignment.BottomRight Then
                            tffFlags = tffFlags Or TextFormatFlags.Right
                            sf.Alignment = StringAlignment.Far
                        End If

                        ' Text is first wrapped to the item's width with the same renderer that
                        ' will draw it.
                        Dim textToDraw As String = LineWrapText(item.Text, item.Font, tffFlags, item.Rectangle.Width, _textRenderMode, g)

                        ' Without a background the text is drawn directly; otherwise TextRenderer
                        ' takes the back colour itself, while DrawString needs the rectangle
                        ' filled first.
                        If paintbg = Color.Transparent Then
                            ' Disabled items draw in DisabledTextColor.
                            Dim textColor As Color = IIf(item.Enabled, item.ForeColor, item.DisabledTextColor)
                            If _textRenderMode = TextRenderingMode.Forms Then
                                TextRenderer.DrawText(g, textToDraw, item.Font, item.Rectangle, textColor, tffFlags)
                            Else
                                g.DrawString(textToDraw, item.Font, New SolidBrush(textColor), item.Rectangle, sf)
                            End If
                        Else
                            Dim textColor As Color = IIf(item.Enabled, item.ForeColor, item.DisabledTextColor)
                            If _textRenderMode = TextRenderingMode.Forms Then
                                TextRenderer.DrawText(g, textToDraw, item.Font, item.Rectangle, textColor, paintbg, tffFlags)
                            Else
                                g.FillRectangle(New SolidBrush(paintbg), item.Rectangle)
                                g.DrawString(textToDraw, item.Font, New SolidBrush(textColor), item.Rectangle, sf)
                            End If
                        End If
                    End If

                    Exit Select
                Case MultilabelItem.LabelType.Rectangle
                    If Not paintbg = Color.Transparent Then g.FillRectangle(New SolidBrush(paintbg), item.Rectangle)

                    Exit Select
                Case MultilabelItem.LabelType.Image
                    If Not item.Image Is Nothing Then g.DrawImage(item.Image, item.Rectangle)

                    Exit Select
                ' Each arc is 29 five-degree slices (i = 140 down to 0, or 0 up to 140) spanning
                ' 145 degrees, alpha rising by 2 per slice from 0 to 56; the first arc is
                ' brightest at its start angle, the second at its start plus 140.
                Case MultilabelItem.LabelType.WaitCircle
                    Dim curAlpha = 0
                    For i As Integer = 140 To 0 Step -5
                        Using pieBrush As New SolidBrush(Color.FromArgb(curAlpha, item.ForeColor2.R, item.ForeColor2.G, item.ForeColor2.B))
                            g.FillPie(pieBrush, item.Rectangle, _curLoadAngleStart2 + i, 5)
                        End Using
                        curAlpha += 2
                    Next
                    curAlpha = 0
                    For i As Integer = 0 To 140 Step 5
                        Using pieBrush As New SolidBrush(Color.FromArgb(curAlpha, item.ForeColor.R, item.ForeColor.G, item.ForeColor.B))
                            g.FillPie(pieBrush, item.Rectangle, _curLoadAngleStart + i, 5)
                        End Using
                        curAlpha += 2
                    Next
                    ' Only an enabled wait circle keeps the animation timer running.
                    If item.Enabled Then loadAnimationRunning = True
            End Select

            ' AndAlso binds tighter than OrElse: the border is drawn when DrawBorder is set, or
            ' when DrawBorderHover is set and the cursor is inside, and in both cases only with a
            ' non-transparent ForeColor.
            If item.DrawBorder AndAlso Not item.ForeColor = Color.Transparent OrElse
                (item.DrawBorderHover AndAlso Not item.ForeColor = Color.Transparent AndAlso item.Rectangle.Contains(PointToClient(MousePosition))) Then
                g.DrawRectangle(New Pen(item.ForeColor), item.Rectangle)
            End If
        Next item

        ' Decided on each paint: a pass with no enabled wait circle stops the timer, and it is
        ' never started in the designer.
        If loadAnimationRunning AndAlso Not TimerLoadingAnimation.Enabled AndAlso Not Me.DesignMode Then
            TimerLoadingAnimation.Start()
        ElseIf Not loadAnimationRunning AndAlso TimerLoadingAnimation.Enabled Then
            TimerLoadingAnimation.Stop()
        End If

        If _useSelfDoubleBuffer Then
            ' The bitmap is copied at the origin; g is disposed only here because in the other
            ' branch it belongs to the paint event.
            e.Graphics.DrawImageUnscaled(doubleBuffer, 0, 0)
            g.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Breaks s into lines with CRLF so each line is narrower than w, measuring with TextRenderer
    ''' or Graphics according to trm.
    ''' </summary>
    Private Shared Function LineWrapText(ByVal s As String, ByVal f As Font, ByVal flags As TextFormatFlags, ByVal w As Integer, ByVal trm As TextRenderingMode, g As Graphics) As String
        ' A large proposed size, so measurements report the natural width of the text.
        Static textSize As Size = New Size(20000, 10000)
        Dim textWidth As Integer = 0

        If trm = TextRenderingMode.Forms Then
            textWidth = TextRenderer.MeasureText(s, f, textSize, flags).Width
        Else
            textWidth = g.MeasureString(s, f, textSize).Width
        End If
        ' Text that already fits, or is empty, is returned unchanged.
        If textWidth < w OrElse String.IsNullOrEmpty(s) Then Return s

        'Grr... Now see how many lines we need
        Dim lastFittingBreak As Integer = 0
        Dim wrappedText As String = ""
        Dim isFirstLine As Boolean = True

        ' Each pass scans spaces from left to right, remembering the last one whose prefix fits;
        ' at the first space whose prefix does not fit, it emits text up to the remembered break,
        ' or up to that space if none fit, then remeasures the rest. Example: if "aaa bbb" fits
        ' but "aaa bbb ccc" does not, "aaa bbb ccc ddd" emits "aaa bbb" and continues with " ccc
        ' ddd".
        Do While textWidth >= w
            For i As Integer = 1 To s.Length
                ' When the scan reaches the end without an overflowing space, the remainder is
                ' emitted, split once at the last fitting break if there is one, and wrapping
                ' ends.
                If i >= s.Length - 1 Then
                    If isFirstLine Then
                        wrappedText = If(lastFittingBreak > 0, s.Substring(0, lastFittingBreak).Trim & vbCrLf & s.Substring(lastFittingBreak).Trim, s.Trim)
                    Else
                        wrappedText &= vbCrLf & If(lastFittingBreak > 0, s.Substring(0, lastFittingBreak).Trim & vbCrLf & s.Substring(lastFittingBreak).Trim, s.Trim)
                    End If
                    s = ""

                    Exit Do
                End If

                ' Only spaces are break points, so a single word wider than w stays whole on its
                ' line.
                If s.Chars(i) = " " Then
                    Dim prefixWidth As Integer = 0

                    If trm = TextRenderingMode.Forms Then
                        prefixWidth = TextRenderer.MeasureText(s.Substring(0, i), f, textSize, flags).Width
                    Else
                        prefixWidth = g.MeasureString(s.Substring(0, i), f, textSize).Width
                    End If

                    If prefixWidth < w Then
                        lastFittingBreak = i
                    Else
                        If lastFittingBreak > 0 Then
                            If isFirstLine Then
                                wrappedText = s.Substring(0, lastFittingBreak).Trim
                                isFirstLine = False
                            Else
                                wrappedText &= vbCrLf & s.Substring(0, lastFittingBreak).Trim
                            End If
                            s = s.Substring(lastFittingBreak)
                            lastFittingBreak = 0
                        Else
                            If isFirstLine Then
                                wrappedText = s.Substring(0, i).Trim
                                isFirstLine = False
                            Else
                                wrappedText &= vbCrLf & s.Substring(0, i).Trim
                            End If
                            s = s.Substring(i)
                            lastFittingBreak = 0
                        End If

                        Exit For
                    End If
                End If
            Next

            If trm = TextRenderingMode.Forms Then
                textWidth = TextRenderer.MeasureText(s, f, textSize, flags).Width
            Else
                textWidth = g.MeasureString(s, f, textSize).Width
            End If
        Loop

        ' Whatever remains once it fits is appended as the final line.
        If Not s = "" Then wrappedText &= vbCrLf & s

        Return wrappedText
    End Function

    ''' <summary>
    ''' Hooks each added item so its own invalidation and reordering requests reach this control.
    ''' </summary>
    Public Sub Items_ItemAdded(sender As Object, e As Item_EventArgs(Of MultilabelItem)) Handles _items.ItemAdded
        AddHandler e.Item.Invalidate, AddressOf Item_Invalidate
        AddHandler e.Item.BringThisItemToFront, AddressOf Item_BringThisItemToFront
        AddHandler e.Item.SendThisItemToBack, AddressOf Item_SendThisItemToBack
    End Sub
    Public Sub Items_ItemRemoved(sender As Object, e As Item_EventArgs(Of MultilabelItem)) Handles _items.ItemRemoved
        RemoveHandler e.Item.Invalidate, AddressOf Item_Invalidate
        RemoveHandler e.Item.BringThisItemToFront, AddressOf Item_BringThisItemToFront
        RemoveHandler e.Item.SendThisItemToBack, AddressOf Item_SendThisItemToBack
    End Sub
    ''' <summary>
    ''' InvalidateAll repaints the whole control; otherwise only the given rectangle.
    ''' </summary>
    Public Sub Item_Invalidate(sender As Object, e As Invalidate_EventArgs)
        If e.InvalidateAll Then
            Me.Invalidate()
        Else
            Me.Invalidate(e.Rectangle)
        End If
    End Sub
    ''' <summary>
    ''' Moving the item to the end puts it on top for both painting and hit testing; the exact type
    ''' check ignores senders of derived types.
    ''' </summary>
    Public Sub Item_BringThisItemToFront(sender As Object, e As EventArgs)
        If sender.GetType Is GetType(MultilabelItem) Then
            Items.Remove(sender)
            Items.Add(sender)
            Me.Invalidate()
        End If
    End Sub
    ''' <summary>
    ''' Inserting at index 0 puts the item at the bottom of the painting order.
    ''' </summary>
    Public Sub Item_SendThisItemToBack(sender As Object, e As EventArgs)
        If sender.GetType Is GetType(MultilabelItem) Then
            Items.Remove(sender)
            Items.Insert(0, sender)
            Me.Invalidate()
        End If
    End Sub

#End Region 'Paint


#Region "Timer"
    ''' <summary>
    ''' Stops itself while the control is disabled or hidden; OnPaint restarts it when an enabled
    ''' wait circle is drawn again.
    ''' </summary>
    Private Sub TimerLoadingAnimation_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerLoadingAnimation.Tick
        If Me.Enabled AndAlso Me.Visible Then
            ' The arcs turn in opposite directions at different speeds; for example, 345 + 15 =
            ' 360 wraps to 0, and 0 - 5 = -5 wraps to 355.
            _curLoadAngleStart += 15
            _curLoadAngleStart2 -= 5
            If _curLoadAngleStart > 359 Then _curLoadAngleStart = 0
            If _curLoadAngleStart2 < 0 Then _curLoadAngleStart2 = 355

            ' The repaint is queued through the delayed timer rather than invalidated directly.
            TimerDelayedRepaint.Start()
        Else
            TimerLoadingAnimation.Stop()
        End If
    End Sub

    ''' <summary>
    ''' One-shot: it stops itself, so several Start calls before a tick collapse into one full
    ''' invalidation.
    ''' </summary>
    Private Sub TimerDelayedRepaint_Tick(sender As Object, e As EventArgs) Handles TimerDelayedRepaint.Tick
        TimerDelayedRepaint.Stop()
        Me.Invalidate()
    End Sub
#End Region 'Timer

#Region "Keys"
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        RaiseEvent ChildKeyPress(Me, New KeyEventArgs(keyData))

        ' The base result is returned, so raising ChildKeyPress never consumes the key.
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region 'Keys

    ''' <summary>
    ''' Forms selects TextRenderer for measuring and drawing; GDI selects Graphics.MeasureString and
    ''' DrawString.
    ''' </summary>
    Public Enum TextRenderingMode
        Forms = 0
        GDI = 1
    End Enum

End Class
