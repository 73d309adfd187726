Imports System.Drawing
Imports System.Windows.Forms

Public Class SplitContainer3DBar
    Inherits SplitContainer

    ''' <summary>
    ''' Not selectable: under Mono a click on the bar would select the next page of the panes,
    ''' which then became the active tab. SplitterMoved gives the focus back to the last pane.
    ''' </summary>
    Public Sub New()
        Me.SetStyle(ControlStyles.Selectable, False)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)

        ' Fills the whole clip area, not just the splitter, because background painting is
        ' suppressed below; without it the area would be left uncleared.
        e.Graphics.FillRectangle(SystemBrushes.Control, e.ClipRectangle)
        If Me.Orientation = System.Windows.Forms.Orientation.Horizontal Then
            ' Light edge on top and dark edge at the bottom give a raised bar. Right and Bottom
            ' lie one pixel outside the rectangle, hence the -1.
            e.Graphics.DrawLine(SystemPens.ControlLightLight, Me.SplitterRectangle.Left, Me.SplitterRectangle.Top, Me.SplitterRectangle.Right - 1, Me.SplitterRectangle.Top)
            e.Graphics.DrawLine(SystemPens.ControlDark, Me.SplitterRectangle.Left, Me.SplitterRectangle.Bottom - 1, Me.SplitterRectangle.Right - 1, Me.SplitterRectangle.Bottom - 1)
        Else
            ' Vertical bar: light edge on the left, dark edge on the right.
            e.Graphics.DrawLine(SystemPens.ControlLightLight, Me.SplitterRectangle.Left, Me.SplitterRectangle.Top, Me.SplitterRectangle.Left, Me.SplitterRectangle.Bottom - 1)
            e.Graphics.DrawLine(SystemPens.ControlDark, Me.SplitterRectangle.Right - 1, Me.SplitterRectangle.Top, Me.SplitterRectangle.Right - 1, Me.SplitterRectangle.Bottom - 1)
        End If
    End Sub

    ''' <summary>
    ''' Left empty because OnPaint already fills the clip rectangle.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        ' Do nothing
    End Sub

    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        ' Redraws the bevel wherever the splitter sits after resizing.
        Me.Invalidate(Me.SplitterRectangle)
    End Sub

End Class
