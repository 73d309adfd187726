''' <summary>
''' Control that fills its area with BackColor and draws one vertical bar in ForeColor, centred
''' horizontally. It caches one SolidBrush per colour: the constructor creates both, the
''' colour-change overrides dispose and replace the matching one, and the Disposed handler releases
''' them. Setting LineWidth or LineVerticalPadding repaints. OnPaint places the bar at X = (Width -
''' LineWidth + 1) / 2, so Width 10 and LineWidth 3 give 4, and insets it by the padding at top and
''' bottom, so Height 20 and padding 1 give a bar 18 high. The constructor also makes the control
''' non-selectable.
''' </summary>
Public Class VerticalLine

    Private _lineWidth As Integer = 1
    Public Property LineWidth As Integer
        Get
            Return _lineWidth
        End Get
        Set(value As Integer)
            _lineWidth = value
            Me.Invalidate()
        End Set
    End Property

    Private _lineVerticalPadding As Integer = 1
    Public Property LineVerticalPadding As Integer
        Get
            Return _lineVerticalPadding
        End Get
        Set(value As Integer)
            _lineVerticalPadding = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnForeColorChanged(e As EventArgs)
        MyBase.OnForeColorChanged(e)
        If _foreBrush IsNot Nothing Then _foreBrush.Dispose()
        _foreBrush = New SolidBrush(Me.ForeColor)
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnBackColorChanged(e As EventArgs)
        MyBase.OnBackColorChanged(e)
        If _backBrush IsNot Nothing Then _backBrush.Dispose()
        _backBrush = New SolidBrush(Me.BackColor)
        Me.Invalidate()
    End Sub

    Private _backBrush As SolidBrush = Nothing
    Private _foreBrush As SolidBrush = Nothing

    Private Sub VerticalLine_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If _backBrush IsNot Nothing Then _backBrush.Dispose()
        If _foreBrush IsNot Nothing Then _foreBrush.Dispose()
    End Sub

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.SetStyle(ControlStyles.Selectable, False)
        Me.UpdateStyles()

        _backBrush = New SolidBrush(Me.BackColor)
        _foreBrush = New SolidBrush(Me.ForeColor)
    End Sub

    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        e.Graphics.FillRectangle(_backBrush, 0, 0, Me.Width, Me.Height)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim X As Integer = (Me.Width - _lineWidth + 1) / 2
        Dim Y As Integer = _lineVerticalPadding
        Dim H As Integer = Me.Height - Y * 2

        e.Graphics.FillRectangle(_foreBrush, X, Y, _lineWidth, H)
    End Sub
End Class
