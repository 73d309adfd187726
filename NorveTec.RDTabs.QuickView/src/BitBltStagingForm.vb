''' <summary>
''' A bare window at the top-left of the screen that holds a page while RDPScreenCap copies it.
''' The one shown last is the source BitBlt copies from.
''' </summary>
Public Class BitBltStagingForm
    Inherits Form

    Private Shared _current As BitBltStagingForm = Nothing

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.Manual
        Me.Location = New Point(0, 0)
        Me.Text = "Snapshot"
    End Sub

    Friend Shared ReadOnly Property Current As BitBltStagingForm
        Get
            Return _current
        End Get
    End Property

    ''' <summary>
    ''' Paints the held controls, each over its parent, in client coordinates. Their own paint
    ''' code is run directly, because Mono's DrawToBitmap leaves out child controls.
    ''' </summary>
    Friend Sub PaintContent(g As Graphics)
        For i As Integer = Me.Controls.Count - 1 To 0 Step -1
            If Me.Controls(i).Visible Then PaintControl(g, Me.Controls(i), Me.Controls(i).Location)
        Next
    End Sub

    Private Sub PaintControl(g As Graphics, c As Control, offset As Point)
        Dim state As Drawing2D.GraphicsState = g.Save()
        g.TranslateTransform(offset.X, offset.Y)
        g.IntersectClip(New Rectangle(0, 0, c.Width, c.Height))
        Dim pea As New PaintEventArgs(g, New Rectangle(0, 0, c.Width, c.Height))
        InvokePaintBackground(c, pea)
        InvokePaint(c, pea)
        g.Restore(state)
        ' The first child is in front, so children are painted from the last one.
        For i As Integer = c.Controls.Count - 1 To 0 Step -1
            Dim child As Control = c.Controls(i)
            If child.Visible Then PaintControl(g, child, New Point(offset.X + child.Left, offset.Y + child.Top))
        Next
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            _current = Me
        ElseIf _current Is Me Then
            _current = Nothing
        End If
    End Sub
End Class
