''' <summary>
''' One tile of the quick view: a scaled snapshot of its page, taken through RDPScreenCap after
''' the tile is first painted, with the label beneath. A click raises ThumbnailClicked.
''' </summary>
Public Class ThumbnailItem
    Inherits Control

    ''' <summary>
    ''' Draws one tile with a scaled page snapshot, a label below it, a hover background and frames
    ''' for the active and keyboard-selected states. When a paint finds no snapshot, it fills a dark
    ''' placeholder and queues TakeSnapshot with BeginInvoke. TakeSnapshot captures the page,
    ''' shrinks the capture to fit the image area, stores the result and repaints. SetPage discards
    ''' the stored snapshot and clears the request flag, so the next paint queues a new capture. A
    ''' left-button release inside the tile raises NeedRefocus and then ThumbnailClicked.
    ''' </summary>
    Public Event ThumbnailClicked(ByVal sender As Object, ByVal e As EventArgs)
    Public Event NeedRefocus(ByVal sender As Object, ByVal e As EventArgs)

    Private _page As TabPanel.Page = Nothing
    Private _label As String = ""
    Private _snapshot As Bitmap = Nothing
    ''' <summary>
    ''' Lets repeated paints before the capture arrives queue only one capture; if the capture fails
    ''' or returns nothing, it stays set and nothing is queued again until SetPage.
    ''' </summary>
    Private _snapshotRequested As Boolean = False
    ''' <summary>
    ''' Size of the image area given to the constructor; snapshots are scaled to fit inside it.
    ''' </summary>
    Private _imageSize As Size
    Private _hover As Boolean = False

    Public Property IsActive As Boolean = False
    Public Property IsKeyboardSelected As Boolean = False

    Public Sub New(ByVal w As Integer, ByVal h As Integer)
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        _imageSize = New Size(w, h)
        ' Leaves 6 pixels on each side of the image, plus room below for one text line; for
        ' example, 160x100 gives a tile of 172 by 116 plus the font height.
        Me.Size = New Size(w + 12, h + 16 + Me.Font.Height)
        Me.Margin = New Padding(6)
        Me.Cursor = Cursors.Hand
    End Sub

    ''' <summary>
    ''' Nothing lets go of the page and its snapshot.
    ''' </summary>
    Public Sub SetPage(ByVal p As TabPanel.Page)
        _page = p
        If _snapshot IsNot Nothing Then _snapshot.Dispose()
        _snapshot = Nothing
        _snapshotRequested = False
        Invalidate()
    End Sub

    Public Function GetPage() As TabPanel.Page
        Return _page
    End Function

    Public Sub SetLabel(ByVal text As String)
        _label = text
        Invalidate()
    End Sub

    ''' <summary>
    ''' The snapshot moves the page into a staging window, so it is taken after the paint that
    ''' asked for it has finished.
    ''' </summary>
    Private Sub TakeSnapshot()
        If _page Is Nothing OrElse Me.IsDisposed Then Return
        Dim bmp As Bitmap = Nothing
        ' The page shows its session scaled, without status bar, and takes no focus meanwhile.
        _page.PrepareForScreenShot = True
        Try
            bmp = RDPScreenCap.GetSnapshotOfTabPane(_page)
        Catch ex As Exception
            NorveTec.RDTabs.AppSettings.DebugLog.WriteToLogFile("ThumbnailItem: no snapshot of " & _label & ": " & ex.Message)
        Finally
            _page.PrepareForScreenShot = False
        End Try
        If bmp Is Nothing Then Return
        ' The smaller ratio keeps the aspect ratio; for example, 1000x1000 into 160x100 uses 0.1
        ' and gives 100x100, while 1600x1000 gives exactly 160x100.
        Dim scale As Double = Math.Min(_imageSize.Width / bmp.Width, _imageSize.Height / bmp.Height)
        ' Each side is kept at least one pixel, so a very thin capture still gives a valid bitmap.
        Dim thumb As New Bitmap(Math.Max(1, CInt(bmp.Width * scale)), Math.Max(1, CInt(bmp.Height * scale)))
        Using g As Graphics = Graphics.FromImage(thumb)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(bmp, 0, 0, thumb.Width, thumb.Height)
        End Using
        ' Only the scaled copy is kept; the full-size capture is released here.
        bmp.Dispose()
        _snapshot = thumb
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.Clear(If(_hover, SystemColors.ControlLight, Color.White))

        Dim imageRect As New Rectangle(6, 6, _imageSize.Width, _imageSize.Height)
        If _snapshot IsNot Nothing Then
            ' Centres a snapshot smaller than the image area; a 100-wide snapshot in a 160-wide
            ' area starts 30 pixels in from the area's left edge.
            g.DrawImage(_snapshot, imageRect.X + (imageRect.Width - _snapshot.Width) \ 2, imageRect.Y + (imageRect.Height - _snapshot.Height) \ 2, _snapshot.Width, _snapshot.Height)
        Else
            g.FillRectangle(SystemBrushes.ControlDark, imageRect)
            If _page IsNot Nothing AndAlso Not _snapshotRequested Then
                _snapshotRequested = True
                Me.BeginInvoke(New MethodInvoker(AddressOf TakeSnapshot))
            End If
        End If

        ' The label box runs from 2 pixels below the image to 2 pixels above the tile's bottom
        ' edge.
        Dim textRect As New Rectangle(2, imageRect.Bottom + 2, Me.Width - 4, Me.Height - imageRect.Bottom - 4)
        TextRenderer.DrawText(g, _label, Me.Font, textRect, Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine)

        If IsActive Then
            Using pen As New Pen(SystemColors.Highlight, 3)
                g.DrawRectangle(pen, 1, 1, Me.Width - 3, Me.Height - 3)
            End Using
        End If
        If IsKeyboardSelected Then
            Using pen As New Pen(Color.DarkOrange, 2)
                pen.DashStyle = Drawing2D.DashStyle.Dash
                ' Inset 4 pixels, inside the active frame at inset 1, so both frames can show at
                ' the same time.
                g.DrawRectangle(pen, 4, 4, Me.Width - 9, Me.Height - 9)
            End Using
        End If
    End Sub

    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        MyBase.OnMouseEnter(e)
        _hover = True
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        _hover = False
        Invalidate()
    End Sub

    ''' <summary>
    ''' The chooser takes the focus back first, so the tile does not keep it.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' The release must be inside the tile, so pressing and then dragging off before letting go
        ' raises no click.
        If e.Button = MouseButtons.Left AndAlso Me.ClientRectangle.Contains(e.Location) Then
            RaiseEvent NeedRefocus(Me, EventArgs.Empty)
            RaiseEvent ThumbnailClicked(Me, EventArgs.Empty)
        End If
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' Only the stored snapshot is released here; the page itself is not disposed.
        If disposing AndAlso _snapshot IsNot Nothing Then
            _snapshot.Dispose()
            _snapshot = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
