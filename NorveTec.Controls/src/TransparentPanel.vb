' Panel that adds one extended window style bit and paints no background of its own.
Imports System.Windows.Forms

Public Class TransparentPanel
    Inherits Panel

    Public Sub New()
        MyBase.new()
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or &H20
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Skipping the base call leaves the background unfilled.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        'DO NOT DRAW BACKGROUND
    End Sub

End Class
