''' <summary>
''' A small borderless form that DisplayProperties shows off screen only to read the DPI of its
''' Graphics.
''' </summary>
Public Class GraphicsProxy
    Inherits Form

    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
    End Sub

    Public Function GetGraphics() As Graphics
        Return CreateGraphics()
    End Function
End Class
