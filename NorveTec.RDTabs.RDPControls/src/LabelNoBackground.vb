' A Label that paints its own background with a cached solid brush matching BackColor instead of
' the default background pass. The brush is replaced whenever BackColor is set and disposed with
' the control.
Imports System.Drawing
''' <summary>
''' A label which doesn't paint its background erasing its parent
''' </summary>
Public Class LabelNoBackground
    Inherits Label

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Starts white, so the fill stays white until BackColor is assigned through the override
    ''' below.
    ''' </summary>
    Dim bgb As New SolidBrush(Color.White)

    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            MyBase.BackColor = value
            ' The new brush is created before the old one is disposed, so bgb never refers to a
            ' disposed brush.
            Dim oldBrush As SolidBrush = bgb
            bgb = New SolidBrush(value)
            If oldBrush IsNot Nothing Then oldBrush.Dispose()
        End Set
    End Property

    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        pevent.Graphics.FillRectangle(bgb, pevent.ClipRectangle)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The clip region is filled again here before the base label draws its text.
        e.Graphics.FillRectangle(bgb, e.ClipRectangle)
        MyBase.OnPaint(e)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso bgb IsNot Nothing Then bgb.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
