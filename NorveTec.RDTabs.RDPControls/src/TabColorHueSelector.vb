' A dialog for choosing a tab hue or the system color instead. A painted strip shows the whole hue
' range, and the track bar and numeric box mirror each other. Two preview labels show the chosen
' hue at normal and active lightness. BaseHue reads and writes the result, with -1 standing for
' the system color, and OK and Cancel set DialogResult before closing.
Imports NorveTec.RDTabs.Display

Public Class TabColorHueSelector


    Private Sub PanelGradient_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles PanelGradient.Paint
        ' Static locals keep the buffer and its size between Paint calls, so the buffer is
        ' reallocated only when the panel's size changes.
        Static Buffer As BufferedGraphicsContext = BufferedGraphicsManager.Current
        Static BufferedGraphics As BufferedGraphics = Nothing
        Static LastSize As Rectangle = Rectangle.Empty
        If LastSize.Width <> PanelGradient.Width OrElse LastSize.Height <> PanelGradient.Height Then
            LastSize = New Rectangle(0, 0, PanelGradient.Width, PanelGradient.Height)
            If BufferedGraphics IsNot Nothing Then BufferedGraphics.Dispose()
            Using TargetGraphics As Graphics = Me.CreateGraphics
                BufferedGraphics = Buffer.Allocate(TargetGraphics, LastSize)
            End Using
        End If

        Dim g As Graphics = BufferedGraphics.Graphics
        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None

        For ix As Integer = 0 To LastSize.Width - 1
            ' Spreads 0 to 360 across the panel width; with a width of 180, column 90 gets hue 360
            ' / 180 * 90 = 180.
            Dim Hue As Integer = CInt(Math.Round(360 / LastSize.Width * ix, MidpointRounding.AwayFromZero))
            Using brush As New SolidBrush(Themes.HSLToColor(Hue, Themes.HSL_TAB_SATURATION, Themes.HSL_TAB_LIGHTNESS_NORMAL))
            ' Each stripe is drawn CInt(Width / 360) + 1 pixels wide so neighbouring columns
            ' overlap; a width of 720 gives stripes 3 pixels wide.
            g.FillRectangle(brush, ix, 0, CInt(LastSize.Width / 360) + 1, LastSize.Height)
            End Using
        Next
        ' The strip is drawn off-screen and then copied to the panel in one step.
        BufferedGraphics.Render(e.Graphics)
    End Sub

    Private Sub TrackBarHue_ValueChanged(sender As Object, e As EventArgs) Handles TrackBarHue.ValueChanged
        LabelHueNormal.BackColor = Themes.HSLToColor(TrackBarHue.Value, Themes.HSL_TAB_SATURATION, Themes.HSL_TAB_LIGHTNESS_NORMAL)
        LabelHueLight.BackColor = Themes.HSLToColor(TrackBarHue.Value, Themes.HSL_TAB_SATURATION, Themes.HSL_TAB_LIGHTNESS_ACTIVE)
        ' Comparing first avoids a redundant set, so the two handlers don't keep updating each
        ' other.
        If NumericUpDownHue.Value <> TrackBarHue.Value Then NumericUpDownHue.Value = TrackBarHue.Value
    End Sub

    Private Sub NumericUpDownHue_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDownHue.ValueChanged
        If TrackBarHue.Value <> NumericUpDownHue.Value Then TrackBarHue.Value = CInt(NumericUpDownHue.Value)
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Property BaseHue As Integer
        Get
            ' We don't know what the system wants to use
            If CheckBoxSystemColor.Checked = True Then Return -1
            Return TrackBarHue.Value
        End Get
        Set(value As Integer)
            ' Any negative value selects the system color and leaves the track bar unchanged.
            If value > -1 Then
                CheckBoxSystemColor.Checked = False
                TrackBarHue.Value = value
            Else
                CheckBoxSystemColor.Checked = True
            End If
        End Set
    End Property

    Private Sub CheckBoxSystemColor_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxSystemColor.CheckedChanged

        Label1.Enabled = Not CheckBoxSystemColor.Checked
        NumericUpDownHue.Enabled = Not CheckBoxSystemColor.Checked
        TrackBarHue.Enabled = Not CheckBoxSystemColor.Checked

        If CheckBoxSystemColor.Checked Then
            LabelHueNormal.BackColor = Themes.ControlDark3
            LabelHueLight.BackColor = Themes.ControlLight3
        Else
            ' Unchecking reruns the track-bar handler to restore the hue previews that the checked
            ' branch replaced.
            TrackBarHue_ValueChanged(Me, EventArgs.Empty)
        End If

    End Sub
End Class
