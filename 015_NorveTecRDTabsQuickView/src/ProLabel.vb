Imports System.Drawing.Drawing2D

Public Class ProLabel
    Inherits Label

    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        ' The gradient always spans the whole width, so repainting only part of the label still
        ' matches the rest of the fill.
        e.Graphics.FillRectangle(New LinearGradientBrush(New Point(0, 0), New Point(Width, 0), ProfessionalColors.MenuStripGradientBegin, ProfessionalColors.MenuStripGradientEnd), e.Graphics.VisibleClipBounds.X, e.Graphics.VisibleClipBounds.Y, e.Graphics.VisibleClipBounds.Width, e.Graphics.VisibleClipBounds.Height)
        ' Bottom is exclusive, so Bottom - 1 is the last visible row.
        e.Graphics.DrawLine(New Pen(SystemColors.ControlDarkDark), e.ClipRectangle.Left, e.ClipRectangle.Bottom - 1, e.ClipRectangle.Right, e.ClipRectangle.Bottom - 1)
    End Sub
End Class
