' Draws the label's background as a left-to-right gradient of the professional menu-strip colors,
' with a dark line along its bottom edge.
Imports System.Drawing.Drawing2D

Public Class ProLabel
    Inherits Label

    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        Using brush As New LinearGradientBrush(New Point(0, 0), New Point(Width, 0), ProfessionalColors.MenuStripGradientBegin, ProfessionalColors.MenuStripGradientEnd), pen As New Pen(SystemColors.ControlDarkDark)
            ' Fills only the visible clip, but the brush spans the full width, so partial repaints
            ' still match the whole gradient.
            e.Graphics.FillRectangle(brush, e.Graphics.VisibleClipBounds.X, e.Graphics.VisibleClipBounds.Y, e.Graphics.VisibleClipBounds.Width, e.Graphics.VisibleClipBounds.Height)
            ' Height is exclusive, so Height - 1 is the last row of the label.
            e.Graphics.DrawLine(pen, e.ClipRectangle.Left, Height - 1, e.ClipRectangle.Right, Height - 1)
        End Using
    End Sub
End Class
