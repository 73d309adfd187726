' Whenever any slider scrolls, turns the three slider values into the panel's color, then converts
' that color back and shows its H, S and L so the round trip can be compared.
Imports System.Windows.Forms

Public Class HSLTest

    Private Sub TrackBars_Scroll(sender As Object, e As EventArgs) Handles _
            TrackBarHue.Scroll, TrackBarSaturation.Scroll, TrackBarLightness.Scroll
        Panel1.BackColor = Themes.HSLToColor(TrackBarHue.Value, TrackBarSaturation.Value, TrackBarLightness.Value)
        Dim newHSL As HSL = Themes.ColorToHSL(Panel1.BackColor)
        Label1.Text = newHSL.H & " " & newHSL.S & " " & newHSL.L

    End Sub
End Class
