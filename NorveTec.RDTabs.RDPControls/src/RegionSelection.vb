' Overlay control that lets the user mark a rectangle on its BackgroundImage and copies that part
' of the image to the clipboard as a bitmap. In interactive mode, mouse movement repaints a
' crosshair with a coordinate label, and pressing the left button records a start corner.
' Releasing the left button crops and copies the region; releasing any button, or pressing Escape,
' then closes the overlay. When built with a rectangle instead, it ignores mouse and keys, starts
' a timer on Load and copies that rectangle on the first tick. Close detaches the control from its
' parent, sets the parent RDPControl's capture flag back to True and disposes the control, so each
' instance is used once.
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Public Class RegionSelection
    Inherits UserControl
#Region "Initialization Components"

    Public Sub New()
        MyClass.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Supplying a rectangle switches to non-interactive mode, and that rectangle alone decides the
    ''' region to copy.
    ''' </summary>
    Public Sub New(ByVal rect As Rectangle)
        Me.New()
        Me._selectionRectangle = rect
        Me._isNotInteractive = True
    End Sub

#End Region

#Region "Helper Methods"

    ''' <summary>
    ''' Translucent white drawn behind the coordinate label; it is created once and reused on every
    ''' paint.
    ''' </summary>
    Private _whiteAlphaBrush As New SolidBrush(Color.FromArgb(190, 255, 255, 255))
    Private _isMouseInsideControl As Boolean = False
    Private _isMouseDown As Boolean = False
    Private _mouseDownPoint As Point = New Point(0, 0)
    ''' <summary>
    ''' Empty means nothing has been captured yet. OnPaint draws guide lines while it is empty and a
    ''' filled highlight once it holds a region.
    ''' </summary>
    Private _selectionRectangle As Rectangle = Rectangle.Empty
    Private _isNotInteractive As Boolean = False

#End Region

#Region "Paint & Mouse Events"

    ''' <summary>
    ''' The copy is left to the timer, so it runs on a later tick rather than inside Load.
    ''' </summary>
    Private Sub RegionSelection_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If (_isNotInteractive) Then
            TimerNotInteractive.Start()
        End If
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)
        If Not _isNotInteractive Then
            _isMouseInsideControl = True
            Refresh()
        End If
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        If Not _isNotInteractive Then
            _isMouseInsideControl = False
            Refresh()
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If Not _isNotInteractive Then
            _isMouseInsideControl = True
            ' Every move repaints so the crosshair and label follow the cursor.
            Refresh()
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If Not _isNotInteractive Then
            If e.Button = MouseButtons.Left Then
                _isMouseDown = True
                ' Reads the cursor through PointToClient, then clamps it to 0..Width-1 and
                ' 0..Height-1 so the start corner is a valid pixel. For example, on an 800-wide
                ' control, x = 805 becomes 799.
                Dim startPoint As Point = PointToClient(MousePosition)
                _mouseDownPoint.X = startPoint.X
                _mouseDownPoint.Y = startPoint.Y

                If _mouseDownPoint.X > Width - 1 Then
                    _mouseDownPoint.X = Width - 1
                End If

                If _mouseDownPoint.Y > Height - 1 Then
                    _mouseDownPoint.Y = Height - 1
                End If

                If _mouseDownPoint.X < 0 Then
                    _mouseDownPoint.X = 0
                End If

                If _mouseDownPoint.Y < 0 Then
                    _mouseDownPoint.Y = 0
                End If

            End If
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If Not _isNotInteractive Then
            If e.Button = MouseButtons.Left Then
                ' The release point is clamped the same way as the start corner, so both corners
                ' passed to SetClipboard lie inside the control.
                Dim x = e.X
                Dim y = e.Y

                If x > Width - 1 Then
                    x = Width - 1
                End If

                If y > Height - 1 Then
                    y = Height - 1
                End If

                If x < 0 Then
                    x = 0
                End If

                If y < 0 Then
                    y = 0
                End If

                SetClipboard(x, y, _mouseDownPoint.X, _mouseDownPoint.Y)
            End If
            ' This runs for any button, so a right or middle release closes the overlay without
            ' copying.
            Close()
        End If
    End Sub

#End Region

#Region "Capture Screen Functionality"

    Private Sub SetClipboard(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        ' Corners are inclusive and may come in any order. For example, (30, 10) and (20, 40) give
        ' an 11 by 31 bitmap copied from the source rectangle at (20, 10). Equal corners give a 1
        ' by 1 bitmap.
        Dim InnerBoundBitmap As New Bitmap(Math.Abs(x1 - x2) + 1, Math.Abs(y1 - y2) + 1)

        Dim smallerX As Integer = CInt(IIf((x1 < x2), x1, x2))
        Dim smallerY As Integer = CInt(IIf((y1 < y2), y1, y2))

        Dim g As Graphics = Graphics.FromImage(InnerBoundBitmap)
        g.DrawImage(BackgroundImage, New Rectangle(0, 0, InnerBoundBitmap.Width, InnerBoundBitmap.Height), New Rectangle(smallerX, smallerY, InnerBoundBitmap.Width, InnerBoundBitmap.Height), GraphicsUnit.Pixel)
        g.Dispose()

        ' Storing the region makes the following Refresh paint it as a filled highlight instead of
        ' guide lines.
        _selectionRectangle = New Rectangle(smallerX, smallerY, InnerBoundBitmap.Width, InnerBoundBitmap.Height)

        Try
            Refresh()
            My.Computer.Clipboard.SetImage(InnerBoundBitmap)
            If Not _isNotInteractive Then
                ' Blocks the UI thread briefly so the highlight just painted stays on screen
                ' before the caller closes the overlay.
                Threading.Thread.Sleep(50)
            End If
        Catch ExternalEx As System.Runtime.InteropServices.ExternalException
            ' Clipboard failures surface as ExternalException. The user is told, and the overlay
            ' still closes because both callers call Close afterwards.
            MessageBox.Show("RD Tabs was unable to save a snapshot of the region onto the clipboard.  The clipboard may be busy copying or pasting in another application at this time.  Please try again in a few moments.", "Cannot perform screen region capture", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        InnerBoundBitmap.Dispose()

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If Not _isNotInteractive Then
            ' Escape cancels only an interactive selection. Returning True stops the key from
            ' being processed further.
            If keyData = Keys.Escape Then
                Close()
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region

#Region "Cleanup"

    ''' <summary>
    ''' This method shadows rather than overrides Close, so only calls through a RegionSelection
    ''' reference run this cleanup.
    ''' </summary>
    Public Shadows Sub Close()
        If Parent IsNot Nothing Then
            Visible = False
            Dock = DockStyle.None
            SendToBack()
            ' This is an exact type check, so a parent that is a subclass of RDPControl would not
            ' get its capture flag reset.
            If Parent.GetType Is GetType(RDPControl) Then
                CType(Parent, RDPControl).AllowedToScreenCaptureOrChangeDisplayName = True
            End If
            If Parent.Contains(Me) Then
                Parent.Controls.Remove(Me)
            End If
            Hide()
        End If
        ' Disposes whether or not a parent was found, so the instance cannot be reused after
        ' Close.
        MyBase.Dispose()
    End Sub

#End Region

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)

        ' In non-interactive mode this flag is never set, so the overlay paints nothing beyond its
        ' base image.
        If _isMouseInsideControl Then

            Dim x As Integer = 0
            Dim y As Integer = 0
            ' Uses the live cursor position, clamped like in the mouse handlers, so the label
            ' never shows a coordinate outside the control.
            Dim startPoint As Point = PointToClient(MousePosition)
            x = startPoint.X
            y = startPoint.Y

            If x > Width - 1 Then
                x = Width - 1
            End If

            If y > Height - 1 Then
                y = Height - 1
            End If

            If x < 0 Then
                x = 0
            End If

            If y < 0 Then
                y = 0
            End If

            Dim sizeF As SizeF = e.Graphics.MeasureString("(" & x & ", " & y & ")", SystemFonts.SmallCaptionFont)

            ' The label box sits 5 pixels right of and below the cursor, and the text sits 2
            ' pixels further in, so the cursor tip stays uncovered.
            e.Graphics.FillRectangle(_whiteAlphaBrush, x + 5, y + 5, sizeF.Width + 1, sizeF.Height + 3)
            e.Graphics.DrawRectangle(Pens.DarkRed, x + 5, y + 5, sizeF.Width + 1, sizeF.Height + 3)
            e.Graphics.DrawString("(" & x & ", " & y & ")", SystemFonts.SmallCaptionFont, Brushes.Black, x + 7, y + 7)

            If _selectionRectangle = Rectangle.Empty Then
                ' A white line under a dashed black one stays visible on any background.
                Using whitePen As New Pen(Color.White), blackPen As New Pen(Color.Black) With {.DashStyle = DashStyle.Dash}
                    Dim drawLine = Sub(x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer)
                                       e.Graphics.DrawLine(whitePen, x1, y1, x2, y2)
                                       e.Graphics.DrawLine(blackPen, x1, y1, x2, y2)
                                   End Sub
                    ' When not dragging, four lines meet at the cursor but stop 20 pixels short of
                    ' it. For example, at y = 100 the vertical line runs 0..80 and 120..Height+1,
                    ' leaving a clear gap for aiming.
                    If Not _isMouseDown Then
                        'Draw vertical lines
                        drawLine(x, 0, x, y - 20)
                        drawLine(x, y + 20, x, Height + 1)
                        'Draw horizontal lines
                        drawLine(0, y, x - 20, y)
                        drawLine(x + 20, y, Width + 1, y)
                    Else
                        'Draw horizontal lines
                        drawLine(_mouseDownPoint.X, _mouseDownPoint.Y, x, _mouseDownPoint.Y)
                        ' While dragging, the four lines form the edges of the rectangle from the
                        ' mouse-down corner to the cursor.
                        drawLine(_mouseDownPoint.X, y, x, y)
                        'Draw vertical lines
                        drawLine(_mouseDownPoint.X, _mouseDownPoint.Y, _mouseDownPoint.X, y)
                        drawLine(x, _mouseDownPoint.Y, x, y)
                    End If
                End Using
            Else
                ' Once a region is set, it is washed with a lighter translucent white than the
                ' label background to show what was captured.
                Dim alphaBrush As New SolidBrush(Color.FromArgb(120, 255, 255, 255))
                e.Graphics.FillRectangle(alphaBrush, _selectionRectangle)
                alphaBrush.Dispose()
            End If
        End If
    End Sub

#Region "Clipboard Save for Non-Interactive Snapshots"

    Private Sub TimerNotInteractive_Tick(sender As System.Object, e As System.EventArgs) Handles TimerNotInteractive.Tick
        ' The timer is stopped first so the copy happens only once.
        TimerNotInteractive.Stop()
        Dim LeftBounds As Integer = _selectionRectangle.Left
        Dim RightBounds As Integer = _selectionRectangle.Right
        Dim TopBounds As Integer = _selectionRectangle.Top
        Dim BottomBounds As Integer = _selectionRectangle.Bottom

        ' Clamps the stored rectangle to the control's Left, Top, Right and Bottom before copying.
        ' For example, a rectangle reaching x = 900 on a control whose Right is 800 is cut to 800.
        If LeftBounds < Me.Left Then
            LeftBounds = Me.Left
        End If

        If RightBounds > Me.Right Then
            RightBounds = Me.Right
        End If

        If TopBounds < Me.Top Then
            TopBounds = Me.Top
        End If

        If BottomBounds > Me.Bottom Then
            BottomBounds = Me.Bottom
        End If

        ' The Right and Bottom values are exclusive, so one is subtracted to give the inclusive
        ' corners that SetClipboard expects; a rectangle 10 wide yields a 10-pixel-wide bitmap.
        SetClipboard(LeftBounds, TopBounds, RightBounds - 1, BottomBounds - 1)
        Close()
    End Sub

#End Region

End Class
