''' <summary>
''' Managed stand-in for gdi32's BitBlt, which Mono does not have. The only source RDPScreenCap
''' copies from is the page held by the shown BitBltStagingForm, so the staging form paints that
''' page into a buffer and the requested rectangle of it is copied onto the destination device
''' context.
''' </summary>
Public Class BitBlt

    Public Enum TernaryRasterOperations As Integer
        SRCCOPY = &HCC0020
    End Enum

    ''' <summary>
    ''' hdcSrc stands for the staging form's page; returns False when no staging form is shown.
    ''' </summary>
    Public Shared Function BitBlt(hdc As IntPtr, nXDest As Integer, nYDest As Integer, nWidth As Integer, nHeight As Integer,
                                  hdcSrc As IntPtr, nXSrc As Integer, nYSrc As Integer, dwRop As TernaryRasterOperations) As Boolean
        Dim stage As BitBltStagingForm = BitBltStagingForm.Current
        If stage Is Nothing OrElse nWidth <= 0 OrElse nHeight <= 0 Then Return False
        Using buffer As New Bitmap(Math.Max(1, stage.ClientSize.Width), Math.Max(1, stage.ClientSize.Height))
            Using bg As Graphics = Graphics.FromImage(buffer)
                stage.PaintContent(bg)
            End Using
            Using g As Graphics = Graphics.FromHdc(hdc)
                g.DrawImage(buffer, New Rectangle(nXDest, nYDest, nWidth, nHeight), New Rectangle(nXSrc, nYSrc, nWidth, nHeight), GraphicsUnit.Pixel)
            End Using
        End Using
        Return True
    End Function
End Class
