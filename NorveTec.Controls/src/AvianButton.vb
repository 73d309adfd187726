' Draws a flat, self-painted button that shows text, an icon, or both, and raises its own click
' events instead of taking focus. Mouse overrides move two flags, hover and pressed, and switch
' the current back colour between a normal, a lighter and a darker shade that SetBrushes derives
' from BackColor. OnPaint draws into an off-screen buffer that it allocates lazily and that
' resize, visibility and handle changes discard, so the next paint rebuilds it at the current
' size. With AutoWidth on, OnPaint also measures the content and hands a new width to a timer,
' which resizes the control and repaints.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing
Imports System.Windows.Forms
Imports NorveTec.RDTabs.Display

Partial Public Class AvianButton

    ''' <summary>
    ''' Raised from OnMouseUp only when the left button was both pressed and released over the
    ''' button.
    ''' </summary>
    Public Event ButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised straight from OnMouseDown on a right press, with no matching release needed.
    ''' </summary>
    Public Event ButtonRightClicked(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Turning off the Selectable style and calling UpdateStyles keeps the button from taking
    ''' focus, so it responds only to the mouse.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.Selectable, False)
        UpdateStyles()

        'create buffered graphics context from the current app domain
        _bgc = BufferedGraphicsManager.Current
        ' The buffer starts empty and is allocated on the first paint, when the control has a real
        ' size.
        _buf = Nothing

        'set the colors for the button
        SetBrushes()
    End Sub

    'dispose of any shared resources
    Public Overloads Sub Dispose()
        ' Releases the off-screen buffer before the base control is disposed.
        DropGraphicsBuffer()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Together with _isDown, decides which of the three shades is current; both flags are cleared
    ''' when the control is disabled.
    ''' </summary>
    Private _isHovering As Boolean = False
    Private _isDown As Boolean = False
    Private _border As Boolean = False
    Private _normalBrush As Brush = Nothing
    Private _lightBrush As Brush = Nothing
    Private _darkBrush As Brush = Nothing
    Private _currentBrush As Brush = Nothing
    Private _currentBackColor As System.Drawing.Color = SystemColors.Control
    Private _borderPen As Pen = Nothing
    Private _textBrush As Brush = Nothing
    Private _icon As Image = Nothing
    Private _iconGray As Image = Nothing
    Private _text As String = ""
    ''' <summary>
    ''' Set during each paint and read again by the AutoWidth calculation in the same paint, so text
    ''' is measured once per frame.
    ''' </summary>
    Private _lastMeasuredTextSize As SizeF = New SizeF(0, 0)
    Private _textColor As Color = Themes.WindowText
    Private _backColor As Color = Themes.Control
    Private _backColorGray As Color = Themes.Control
    Private _backLight As Color = Themes.ControlLight3
    Private _backDark As Color = Themes.ControlDark3
    Private _borderColor As Color = SystemColors.ControlDarkDark
    Private _backRect As System.Drawing.Rectangle = Rectangle.Empty
    ''' <summary>
    ''' Written by OnPaint and applied by TimerDoAutoResize_Tick, so the resize happens outside the
    ''' paint that measured it.
    ''' </summary>
    Private _calculatedWidth As Integer = 0
    Private _Highlight As Boolean = True
    Private _AutoWidth As Boolean = False
    Private _AutoWidthSidePadding As Integer = 3
    Private _TextImagePadding As Integer = 3
    Private _SmoothingMode As Drawing2D.SmoothingMode
    Private _TextRenderingHint As System.Drawing.Text.TextRenderingHint

    'buffered graphics
    Private _bgc As BufferedGraphicsContext = Nothing
    Private _buf As BufferedGraphics = Nothing

    ''' <summary>
    ''' The buffer is only created once Width and Height are positive, because the Allocate call is
    ''' given a rectangle of the control's size.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If _buf Is Nothing Then
            If Width <= 0 OrElse Height <= 0 Then
                Exit Sub
            End If

            'set up graphics buffer
            _backRect = New Rectangle(0, 0, Width, Height)
            Using target As System.Drawing.Graphics = Me.CreateGraphics()
                _buf = _bgc.Allocate(target, _backRect)
            End Using
        End If

        Dim g As System.Drawing.Graphics = _buf.Graphics
        g.SmoothingMode = _SmoothingMode
        g.TextRenderingHint = _TextRenderingHint

        'paint the bg
        Dim brsh As System.Drawing.Brush = _currentBrush
        Dim img As System.Drawing.Image = _icon
        ' A disabled button shows the gray icon when one is set and otherwise falls back to the
        ' normal icon.
        If Not Enabled AndAlso Not _iconGray Is Nothing Then
            img = _iconGray
        End If
        Dim applicableBackColor As System.Drawing.Color
        ' Hover and press shades show only while Highlight is on; a disabled control always uses
        ' BackColorGray, whatever the mouse state.
        If Enabled Then
            If _Highlight Then
                applicableBackColor = _currentBackColor
            Else
                applicableBackColor = _backColor
            End If
        Else
            applicableBackColor = _backColorGray
        End If
        ' Clearing the whole buffer to the chosen colour paints the background, which is why
        ' OnPaintBackground can do nothing.
        g.Clear(applicableBackColor)

        'paint the text if we have text
        If Not _text Is Nothing AndAlso _text.Length > 0 Then
            _lastMeasuredTextSize = TextRenderer.MeasureText(_text, Me.Font)
            ' The width is rounded up and then made even, e.g. 37.2 becomes 38 and stays, while 37
            ' becomes 36, so halving it for centring gives a whole number.
            _lastMeasuredTextSize.Width = CSng(Math.Ceiling(_lastMeasuredTextSize.Width))
            If _lastMeasuredTextSize.Width Mod 2 = 1.0 Then
                _lastMeasuredTextSize.Width -= 1
            End If

            'do we have an image?
            If Not img Is Nothing Then
                'draw text to the left of the image
                Dim x As Integer = (Width - (_lastMeasuredTextSize.Width + _TextImagePadding + img.Width)) / 2.0F
                Dim y As Integer = (Height - _lastMeasuredTextSize.Height) / 2.0F
                Dim imageX As Integer = x + _lastMeasuredTextSize.Width + _TextImagePadding
                Dim imageY As Integer = (Height - img.Height) / 2
                TextRenderer.DrawText(g, _text, Me.Font, New Point(x, y), Me.ForeColor)
                g.DrawImageUnscaled(img, imageX, imageY)
            Else
                'draw the text center everything
                Dim x As Integer = (Width - (_lastMeasuredTextSize.Width)) / 2.0F
                Dim y As Integer = (Height - _lastMeasuredTextSize.Height) / 2.0F
                TextRenderer.DrawText(g, _text, Me.Font, New Point(x, y), Me.ForeColor)
            End If
        ElseIf Not img Is Nothing Then
            'no text but an image? center the image
            Dim imageX As Integer = (Width - img.Width) / 2
            Dim imageY As Integer = (Height - img.Height) / 2
            g.DrawImageUnscaled(img, imageX, imageY)
        Else
            ' With neither text nor icon, the stored size is zeroed so no stale text width carries
            ' into the AutoWidth sum.
            _lastMeasuredTextSize = New Size(0, 0)
        End If

        'draw the border
        If _border Then
            ' One is taken off width and height so the right and bottom edges of the outline fall
            ' inside the control.
            g.DrawRectangle(_borderPen, 0, 0, Me.Width - 1, Me.Height - 1)
        End If

        'auto width
        If AutoWidth Then
            'go through desired width calculations to see what the desired width would be.
            'if <> then change and start
            _calculatedWidth = _AutoWidthSidePadding * 2
            If Not img Is Nothing Then
                _calculatedWidth += img.Width
            End If
            If Not _text Is Nothing AndAlso _text.Length > 0 Then
                _calculatedWidth += _lastMeasuredTextSize.Width
            End If
            If Not img Is Nothing AndAlso Not _text Is Nothing AndAlso _text.Length > 0 Then
                _calculatedWidth += _TextImagePadding
            End If
            If Not _calculatedWidth = Width Then
                ' When the width is wrong this frame is not copied to the screen; the timer sets
                ' the new width, and the resize drops the buffer and leads to a repaint that
                ' should now match and render.
                TimerDoAutoResize.Start()
            Else
                _buf.Render(e.Graphics)
            End If
        Else
            _buf.Render(e.Graphics)
        End If
    End Sub

    ''' <summary>
    ''' Left empty because OnPaint clears its entire buffer, so a base background erase would only
    ''' be painted over.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        'don't do anything
    End Sub

    Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
        MyBase.OnBackColorChanged(e)
        ' Rebuilding the brushes resets the current shade to normal, so a colour change while
        ' hovering shows the plain colour until the mouse enters again.
        SetBrushes()
        TimerDelayedInvalidate.Start()
    End Sub

    Protected Overrides Sub OnForeColorChanged(ByVal e As EventArgs)
        MyBase.OnForeColorChanged(e)
        SetBrushes()
        TimerDelayedInvalidate.Start()
    End Sub

    ''' <summary>
    ''' Each brush and the border pen are disposed before being replaced so repeated colour changes
    ''' release the previous GDI objects; ForeColor and BorderColor also pass through here.
    ''' </summary>
    Private Sub SetBrushes()

        _backColor = BackColor
        _currentBackColor = BackColor
        _textColor = ForeColor

        ' The offsets 6 and -6 give the hover (light) and pressed (dark) shades derived from the
        ' same base colour.
        _backLight = Themes.LightenColor(_backColor, 6)
        _backDark = Themes.LightenColor(_backColor, -6)

        If Not _normalBrush Is Nothing Then _normalBrush.Dispose()
        If Not _lightBrush Is Nothing Then _lightBrush.Dispose()
        If Not _darkBrush Is Nothing Then _darkBrush.Dispose()
        If Not _textBrush Is Nothing Then _textBrush.Dispose()
        If Not _borderPen Is Nothing Then _borderPen.Dispose()

        _normalBrush = New SolidBrush(_backColor)
        _lightBrush = New SolidBrush(_backLight)
        _darkBrush = New SolidBrush(_backDark)
        _currentBrush = _normalBrush
        _textBrush = New SolidBrush(_textColor)

        _borderPen = New Pen(_borderColor)
    End Sub

    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        'handle my state falling back into the default scenario if disabled
        MyBase.OnEnabledChanged(e)
        ' Disabling clears the pressed flag and returns to the normal shade, so the button does
        ' not stay stuck highlighted or pressed when re-enabled.
        If Not IsDisposed AndAlso Not Me.Enabled Then
            _isDown = False
            DoLeave()
        End If
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        If Not IsDisposed AndAlso Me.Enabled Then
            ' WinForms keeps the mouse captured after a press, so moves keep arriving outside the
            ' bounds; this test switches the shade as the pointer leaves or re-enters while the
            ' button is held.
            Dim inRect As Boolean = Me.DisplayRectangle.Contains(PointToClient(MousePosition))

            If inRect Then
                If Not _isHovering Then
                    DoEnter()
                End If
            Else
                If _isHovering Then
                    DoLeave()
                End If
            End If
        End If
        MyBase.OnMouseMove(e)
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        If Not IsDisposed AndAlso Me.Enabled Then
            DoEnter()
        End If
        MyBase.OnMouseEnter(e)
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub DoEnter()
        If Me.Enabled Then
            _isHovering = True
            ' Re-entering with the left button still held after a press here shows the pressed
            ' shade; otherwise the press is abandoned by clearing _isDown, so a later release
            ' raises no click.
            If _isDown AndAlso (MouseButtons And System.Windows.Forms.MouseButtons.Left) = System.Windows.Forms.MouseButtons.Left Then
                _currentBrush = _darkBrush
                _currentBackColor = _backDark
            Else
                _currentBrush = _lightBrush
                _currentBackColor = _backLight
                _isDown = False
            End If
            ' Shade changes only take effect on the next paint, so every state change ends with
            ' Invalidate.
            Me.Invalidate()
        End If
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        If Not IsDisposed AndAlso Me.Enabled Then
            DoLeave()
        End If
        MyBase.OnMouseLeave(e)
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub DoLeave()
        ' Not guarded by Enabled, so OnEnabledChanged can use it to reset a disabled button.
        _isHovering = False
        _currentBrush = _normalBrush
        _currentBackColor = _backColor
        Me.Invalidate()
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        If Not IsDisposed AndAlso Me.Enabled Then
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                _currentBrush = _darkBrush
                _currentBackColor = _backDark
                ' Only the left button arms a click; the pressed flag is checked again in
                ' OnMouseUp and DoEnter.
                _isDown = True
            ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
                RaiseEvent ButtonRightClicked(Me, System.EventArgs.Empty)
                ' An event handler may dispose the button, so nothing else touches it after that.
                If IsDisposed Then
                    Exit Sub
                End If
            End If
        End If
        MyBase.OnMouseDown(e)
        If Not Me.IsDisposed Then
            Me.Invalidate()
        End If
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        If Not IsDisposed AndAlso Me.Enabled AndAlso e.Button = System.Windows.Forms.MouseButtons.Left Then
            ' A click needs both flags, so a press that started outside, or a release after
            ' leaving, raises nothing.
            If _isHovering AndAlso _isDown Then
                RaiseEvent ButtonClicked(Me, System.EventArgs.Empty)
                If IsDisposed Then
                    Exit Sub
                End If
                ' Hover is measured again because the handler may have moved or hidden the
                ' control, and the shade chosen below depends on it.
                _isHovering = Me.ClientRectangle.Contains(PointToClient(System.Windows.Forms.Control.MousePosition))
            End If

            If Me.Enabled Then
                If _isHovering Then
                    _currentBrush = _lightBrush
                    _currentBackColor = _backLight
                Else
                    _currentBrush = _normalBrush
                    _currentBackColor = _backColor
                End If
                ' The press always ends on left release, whether or not a click was raised.
                _isDown = False
            End If
        End If

        MyBase.OnMouseUp(e)
        If Not Me.IsDisposed Then
            Me.Invalidate()
        End If
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub DropGraphicsBuffer()
        ' Clearing the field as well as disposing is what makes OnPaint allocate a new buffer on
        ' the next paint.
        If Not _buf Is Nothing Then
            _buf.Dispose()
            _buf = Nothing
        End If
    End Sub

    Protected Overrides Sub OnHandleDestroyed(ByVal e As System.EventArgs)
        ' The next paint allocates a new buffer if the handle is created again.
        DropGraphicsBuffer()
        MyBase.OnHandleDestroyed(e)
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        If Not IsDisposed Then
            ' The old buffer has the previous size, so it is dropped and the next paint allocates
            ' one to match Width and Height.
            DropGraphicsBuffer()
        End If
        MyBase.OnResize(e)
        If Not Me.IsDisposed Then
            TimerDelayedInvalidate.Start()
        End If
    End Sub

    Protected Overrides Sub OnFontChanged(e As System.EventArgs)
        MyBase.OnFontChanged(e)
        If Not IsDisposed Then
            Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        If Not Me.IsDisposed Then
            ' The buffer is discarded whenever visibility flips, so a control shown again paints
            ' into a fresh buffer.
            DropGraphicsBuffer()
        End If
        MyBase.OnVisibleChanged(e)
        If Not Me.IsDisposed Then
            Me.Invalidate()
        End If
    End Sub

    Public Property Image() As Image
        Get
            Return _icon
        End Get
        Set(ByVal value As Image)
            _icon = value
            Me.Invalidate()
        End Set
    End Property

    Public Property ImageGray() As Image
        Get
            Return _iconGray
        End Get
        Set(ByVal value As Image)
            ' Unlike Image, setting this does not invalidate; the gray icon appears at the next
            ' repaint.
            _iconGray = value
        End Set
    End Property

    Public Property BackColorGray() As Color
        Get
            Return _backColorGray
        End Get
        Set(ByVal value As Color)
            _backColorGray = value
        End Set
    End Property

    Public Property LeftText() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            ' The text is drawn at the left of the icon when both are set, and centred alone
            ' otherwise.
            _text = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' When false the button keeps BackColor while enabled, although the hover and press flags
    ''' still change.
    ''' </summary>
    Public Property Highlight() As Boolean
        Get
            Return _Highlight
        End Get
        Set(ByVal value As Boolean)
            _Highlight = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Setting it only invalidates; the resize itself comes from the paint that follows and the
    ''' timer.
    ''' </summary>
    Public Property AutoWidth() As Boolean
        Get
            Return _AutoWidth
        End Get
        Set(ByVal value As Boolean)
            _AutoWidth = value
            Me.Invalidate()
        End Set
    End Property

    Public Property AutoWidthSidePadding() As Integer
        Get
            Return _AutoWidthSidePadding
        End Get
        Set(ByVal value As Integer)
            _AutoWidthSidePadding = value
            Me.Invalidate()
        End Set
    End Property

    Public Property TextImagePadding() As Integer
        Get
            Return _TextImagePadding
        End Get
        Set(ByVal value As Integer)
            _TextImagePadding = value
            Me.Invalidate()
        End Set
    End Property

    Public Property SmoothingMode() As Drawing2D.SmoothingMode
        Get
            Return _SmoothingMode
        End Get
        Set(ByVal value As Drawing2D.SmoothingMode)
            _SmoothingMode = value
            Me.Invalidate()
        End Set
    End Property

    Public Property TextRenderingHint() As System.Drawing.Text.TextRenderingHint
        Get
            Return _TextRenderingHint
        End Get
        Set(ByVal value As System.Drawing.Text.TextRenderingHint)
            _TextRenderingHint = value
            Me.Invalidate()
        End Set
    End Property

    Public Property Border() As Boolean
        Get
            Return _border
        End Get
        Set(ByVal value As Boolean)
            _border = value
            Me.Invalidate()
        End Set
    End Property

    Public Property BorderColor As Color
        Get
            Return _borderColor
        End Get
        Set(ByVal value As Color)
            _borderColor = value
            ' SetBrushes is rerun so the border pen is rebuilt with the new colour.
            SetBrushes()
            Me.Invalidate()
        End Set
    End Property

    Private Sub TimerDoAutoResize_Tick(sender As Object, e As EventArgs) Handles TimerDoAutoResize.Tick
        ' Stopping first makes the timer act once per request; setting Width triggers OnResize,
        ' which drops the buffer before the repaint.
        TimerDoAutoResize.Stop()
        Me.Width = _calculatedWidth
        Invalidate()
    End Sub

    Private Sub TimerDelayedInvalidate_Tick(sender As Object, e As EventArgs) Handles TimerDelayedInvalidate.Tick
        ' Stopped first, so a change that starts the timer gives one repaint per start rather than
        ' a repeating one.
        TimerDelayedInvalidate.Stop()
        Invalidate()
    End Sub
End Class
