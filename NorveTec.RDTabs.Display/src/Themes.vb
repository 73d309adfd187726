''' <summary>
''' Builds a shared palette from the system control color and supplies HSL/RGB conversion helpers.
''' Shared fields initialize once, in declaration order, so each derived shade reads _control after
''' it is set. Each shade shifts the HSL lightness of _control by 4 to 16 points through
''' LightenColor, which round-trips through ColorToHSL and HSLToColor. Hue uses a 0–360 scale and
''' saturation and lightness use 0–100, all held as integers. The read-only properties return the
''' values captured at initialization.
''' </summary>
Public Class Themes
  ''' <summary>
  ''' Percent values on the same 0–100 scale that HSLToColor divides by 100.
  ''' </summary>
  Public Const HSL_TAB_SATURATION As Integer = 98
  Public Const HSL_TAB_LIGHTNESS_NORMAL As Integer = 76
  Public Const HSL_TAB_LIGHTNESS_ACTIVE As Integer = 94
  Public Const HSL_TAB_LIGHTNESS_HOVER As Integer = 90

  Private Shared _menuBackground As Color = SystemColors.Control
  ''' <summary>
  ''' Fixed opaque black and white, independent of system colors.
  ''' </summary>
  Private Shared _controlDarkest As Color = Color.FromArgb(255, 0, 0, 0)
  Private Shared _controlLightest As Color = Color.FromArgb(255, 255, 255, 255)
  Private Shared _control As Color = SystemColors.Control
  ''' <summary>
  ''' These must stay below _control. A Shared field declared earlier would still read the default
  ''' empty Color, which converts as black. For example, -16 moves L from 94 to 78.
  ''' </summary>
  Private Shared _controlDark4 As Color = LightenColor(_control, -16)
  Private Shared _controlDark3 As Color = LightenColor(_control, -12)
  Private Shared _controlDark2 As Color = LightenColor(_control, -8)
  Private Shared _controlDark1 As Color = LightenColor(_control, -4)
  Private Shared _controlLight1 As Color = LightenColor(_control, 4)
  Private Shared _controlLight2 As Color = LightenColor(_control, 8)
  Private Shared _controlLight3 As Color = LightenColor(_control, 12)
  Private Shared _controlLight4 As Color = LightenColor(_control, 16)
  Private Shared _windowText As Color = SystemColors.WindowText
  ''' <summary>
  ''' Stored as Object and cast back to Icon in BlankIcon.
  ''' </summary>
  Private Shared _blankIcon As Object = GenerateBlankIcon()

  Private Shared Function GenerateBlankIcon() As Icon
    ' A new 32bpp bitmap is zero-filled, so the icon is fully transparent. The bitmap can be
    ' disposed once GetHicon has produced a separate handle.
    Dim bmp As New Bitmap(16, 16)
    Dim ico As Icon = Icon.FromHandle(bmp.GetHicon())
    bmp.Dispose()
    Return ico
  End Function

  ''' <summary>
  ''' Adds lighten to L in percentage points. Alpha is lost because HSLToColor always returns 255.
  ''' If L goes past 0–100, the channel clamps in HSLToColor absorb it.
  ''' </summary>
  Public Shared Function LightenColor(ByVal color1 As Color, ByVal lighten As Integer) As Color
    Dim hslValue As HSL = ColorToHSL(color1)
    hslValue.L += lighten
    Return HSLToColor(hslValue)
  End Function

  ''' <summary>
  ''' Averages each channel, alpha included. For example, R values 10 and 13 give 11.5, which rounds
  ''' away from zero to 12. The average of two 0–255 values stays in range, so the clamp only
  ''' guards.
  ''' </summary>
  Public Shared Function BlendColors(ByVal color1 As Color, ByVal color2 As Color) As Color
    Dim newRed As Double = CDbl(color1.R) + CDbl(color2.R)
    Dim newGreen As Double = CDbl(color1.G) + CDbl(color2.G)
    Dim newBlue As Double = CDbl(color1.B) + CDbl(color2.B)
    Dim newAlpha As Double = CDbl(color1.A) + CDbl(color2.A)
    Dim red As Integer = CInt(Constrain(Math.Round(newRed / 2, MidpointRounding.AwayFromZero), 0.0, 255.0))
    Dim green As Integer = CInt(Constrain(Math.Round(newGreen / 2, MidpointRounding.AwayFromZero), 0.0, 255.0))
    Dim blue As Integer = CInt(Constrain(Math.Round(newBlue / 2, MidpointRounding.AwayFromZero), 0.0, 255.0))
    Dim blendedColor As Color = Color.FromArgb(
            CInt(Constrain(Math.Round(newAlpha / 2, MidpointRounding.AwayFromZero), 0.0, 255.0)),
            red,
            green,
            blue
        )
    Return blendedColor
  End Function

  Public Shared Function Constrain(ByVal value As Double, ByVal low As Double, ByVal high As Double) As Double
    ' Low is tested first, so if low exceeds high, any value below low returns low.
    If (value < low) Then
      value = low
    ElseIf (value > high) Then
      value = high
    End If
    Return value
  End Function

  Public Shared Function Constrain(ByVal value As Integer, ByVal low As Integer, ByVal high As Integer) As Integer
    If (value < low) Then
      value = low
    ElseIf (value > high) Then
      value = high
    End If
    Return value
  End Function

  Public Shared Function HSLToColor(ByVal H As Integer, ByVal S As Integer, ByVal L As Integer) As Color
    Return HSLToColor(New HSL(H, S, L))
  End Function

  Public Shared Function HSLToColor(ByVal hsl As HSL) As Color
    Dim c As Color
    If hsl.S = 0 Then
      ' Grey path. L 50 gives 127.5, and CInt rounds half to even, giving 128.
      Dim light As Integer = Constrain(CInt(255 * (hsl.L / 100)), 0, 255)
      c = Color.FromArgb(255, light, light, light)
    Else
      Dim vh As Double = 0.0
      Dim vs As Double = 0.0
      Dim l As Double = hsl.L / 100
      Dim s As Double = hsl.S / 100
      Dim h As Double = hsl.H / 360

      Dim rgb As Double() = New Double(2) {}
      ' vh becomes the brightest channel level and vs the darkest. For H 0, S 100, L 50, vh is 1
      ' and vs is 0.
      If l < 0.5 Then
        vh = l * (1 + s)
      Else
        vh = l + s - (l * s)
      End If
      vs = (2 * l) - vh

      ' Red and blue sample the hue a third ahead and behind. Values are wrapped into 0–1, so H 0
      ' puts blue at 2/3.
      rgb(0) = h + 1.0 / 3.0
      rgb(1) = h
      rgb(2) = h - 1.0 / 3.0
      For i As Integer = 0 To 2
        If rgb(i) < 0 Then
          rgb(i) += 1.0
        End If
        If rgb(i) > 1 Then
          rgb(i) -= 1.0
        End If

        ' Piecewise ramp: rising, plateau at vh, falling, floor at vs. For H 0, red is 1/3 and
        ' hits the plateau (255), green is 0 and sits at the start of the ramp (0), and blue is
        ' 2/3 and hits the floor (0).
        If (rgb(i) * 6.0) < 1.0 Then
          rgb(i) = vs + (vh - vs) * 6.0 * rgb(i)
        ElseIf (rgb(i) * 2.0) < 1.0 Then
          rgb(i) = vh
        ElseIf (rgb(i) * 3.0) < 2.0 Then
          rgb(i) = vs + (vh - vs) * ((2.0 / 3.0) - rgb(i)) * 6.0
        Else
          rgb(i) = vs
        End If
      Next

      ' Clamping catches out-of-range L and floating-point overshoot.
      Dim r As Integer = Constrain(CInt(255 * rgb(0)), 0, 255)
      Dim g As Integer = Constrain(CInt(255 * rgb(1)), 0, 255)
      Dim b As Integer = Constrain(CInt(255 * rgb(2)), 0, 255)
      c = Color.FromArgb(255, r, g, b)
    End If
    Return c
  End Function

  Public Shared Function RGBToHSL(ByVal r As Integer, ByVal g As Integer, ByVal b As Integer) As HSL
    ' Clamping first keeps Color.FromArgb from throwing on out-of-range input.
    r = Constrain(r, 0, 255)
    g = Constrain(g, 0, 255)
    b = Constrain(b, 0, 255)
    Return ColorToHSL(Color.FromArgb(255, r, g, b))
  End Function

  ''' <summary>
  ''' Alpha is ignored. Hue comes from whichever channel is the maximum.
  ''' </summary>
  Public Shared Function ColorToHSL(c As Color) As HSL
    Dim h As Double = 0.0
    Dim s As Double = 0.0
    Dim l As Double = 0.0
    Dim r As Double = c.R / 255
    Dim g As Double = c.G / 255
    Dim b As Double = c.B / 255
    Dim v As Double
    Dim m As Double

    v = Math.Max(r, Math.Max(g, b))
    m = Math.Min(r, Math.Min(g, b))

    ' Greys, where max equals min, get hue 0, avoiding division by zero.
    If (v = m) Then
      h = 0
    ElseIf (v = r AndAlso g >= b) Then
      h = 60 * (g - b) / (v - m)
    ElseIf (v = r AndAlso g < b) Then
      ' Red is the maximum with blue above green, so the raw value is negative and 360 wraps it.
      ' For (255, 0, 128), this gives about 329.9, which becomes 330.
      h = 60 * (g - b) / (v - m) + 360
    ElseIf (v = g) Then
      h = 60 * (b - r) / (v - m) + 120
    ElseIf (v = b) Then
      h = 60 * (r - g) / (v - m) + 240
    End If

    l = (v + m) / 2
    ' Covers black and every grey.
    If (l = 0 OrElse v = m) Then
      s = 0
    ElseIf (l > 0 AndAlso l <= 0.5) Then
      s = (v - m) / (v + m)
    ElseIf (l > 0.5) Then
      s = (v - m) / (2 - (v + m))
    End If

    ' CInt can round a hue such as 359.6 to 360. HSLToColor wraps that to the same color as 0.
    Return New HSL(CInt(h), CInt(s * 100), CInt(l * 100))
  End Function

#Region "Properties"
  ''' <summary>
  ''' Read once from SystemColors.Control, like Control.
  ''' </summary>
  Public Shared ReadOnly Property MenuBackground As Color
    Get
      Return _menuBackground
    End Get
  End Property

  Public Shared ReadOnly Property ControlDarkest As Color
    Get
      Return _controlDarkest
    End Get
  End Property

  Public Shared ReadOnly Property ControlDark4 As Color
    Get
      Return _controlDark4
    End Get
  End Property

  Public Shared ReadOnly Property ControlDark3 As Color
    Get
      Return _controlDark3
    End Get
  End Property

  Public Shared ReadOnly Property ControlDark2 As Color
    Get
      Return _controlDark2
    End Get
  End Property

  Public Shared ReadOnly Property ControlDark1 As Color
    Get
      Return _controlDark1
    End Get
  End Property

  Public Shared ReadOnly Property [Control] As Color
    Get
      Return _control
    End Get
  End Property

  Public Shared ReadOnly Property ControlLight1 As Color
    Get
      Return _controlLight1
    End Get
  End Property

  Public Shared ReadOnly Property ControlLight2 As Color
    Get
      Return _controlLight2
    End Get
  End Property

  Public Shared ReadOnly Property ControlLight3 As Color
    Get
      Return _controlLight3
    End Get
  End Property

  Public Shared ReadOnly Property ControlLight4 As Color
    Get
      Return _controlLight4
    End Get
  End Property

  Public Shared ReadOnly Property ControlLightest As Color
    Get
      Return _controlLightest
    End Get
  End Property

  Public Shared ReadOnly Property WindowText As Color
    Get
      Return _windowText
    End Get
  End Property

  ''' <summary>
  ''' Every call returns the same shared instance.
  ''' </summary>
  Public Shared ReadOnly Property BlankIcon As Icon
    Get
      Return CType(_blankIcon, Icon)
    End Get
  End Property
#End Region
End Class
