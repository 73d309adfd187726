''' <summary>
''' Holds a color's hue, saturation and lightness as integers. Every assignment passes through
''' Themes.Constrain, with bounds 0–360 for hue and 0–100 for saturation and lightness.
''' </summary>
Public Class HSL
    Public Sub New()

    End Sub
    Public Sub New(ByVal h As Integer, ByVal s As Integer, ByVal l As Integer)
        ' Assigns through the properties, so the constructor applies the same bounds as later
        ' sets; the parameterless constructor leaves all three at 0.
        Me.H = h
        Me.S = s
        Me.L = l
    End Sub

    Private _H As Integer = 0
    Private _S As Integer = 0
    Private _L As Integer = 0

    Public Property H() As Integer
        Get
            Return _H
        End Get
        Set(ByVal value As Integer)
            _H = Themes.Constrain(value, 0, 360)
        End Set
    End Property

    Public Property S() As Integer
        Get
            Return _S
        End Get
        Set(ByVal value As Integer)
            _S = Themes.Constrain(value, 0, 100)
        End Set
    End Property

    Public Property L() As Integer
        Get
            Return _L
        End Get
        Set(ByVal value As Integer)
            _L = Themes.Constrain(value, 0, 100)
        End Set
    End Property

End Class
