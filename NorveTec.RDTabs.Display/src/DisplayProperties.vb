' Computes DPI scale factors relative to 96 DPI and caches them in shared fields. On first read,
' it shows a tiny off-screen probe form, reads the DPI from its Graphics, then closes the form.
' ResetDPICalculation clears the cache so the next read measures again. The scaling helpers
' multiply by the cached factors and round, and the normalized variants then snap the result down
' to a standard icon size.
Imports System.Drawing

Public Class DisplayProperties
    ''' <summary>
    ''' Zero means the factor has not been measured yet; both getters test for it.
    ''' </summary>
    Private Shared scaleFactorX As Single = 0
    Private Shared scaleFactorY As Single = 0

    Private Shared Sub CalculateDPI()
        Dim dpiProbeForm As New GraphicsProxy()
        Dim gForm As Graphics = Nothing
        Try

            ' Placed far off-screen so the briefly shown probe form is not visible.
            dpiProbeForm.Location = New Point(-1000, -1000)
            dpiProbeForm.Width = 10
            dpiProbeForm.Height = 10
            dpiProbeForm.Show()
            gForm = dpiProbeForm.GetGraphics()
            ' For example, 144 DPI gives 1.5 and 120 DPI gives 1.25.
            scaleFactorX = (gForm.DpiX / 96)
            scaleFactorY = (gForm.DpiY / 96)

        Finally
            If gForm IsNot Nothing Then
                gForm.Dispose()
            End If
            dpiProbeForm.Close()
            dpiProbeForm.Dispose()

        End Try

        Return

    End Sub

    Public Shared Sub ResetDPICalculation()
        scaleFactorX = 0
        scaleFactorY = 0
    End Sub

    Public Shared ReadOnly Property DPIScaleFactorX As Single
        Get
            If scaleFactorX = 0 Then
                CalculateDPI()
            End If

            Return scaleFactorX
        End Get
    End Property

    Public Shared ReadOnly Property DPIScaleFactorY As Single
        Get
            If scaleFactorY = 0 Then
                CalculateDPI()
            End If

            Return scaleFactorY
        End Get
    End Property

    Public Shared Function NormalizeIconSize(source As Icon, height As Integer) As Icon
        Dim nDim As Integer
        nDim = NormalizeDimension(height)
        Return New Icon(source, New Size(nDim, nDim))

    End Function

    Public Shared Function NormalizeDimension(pixels As Integer) As Integer
        ' Picks the largest standard size that does not exceed the input: 40 gives 32 and 300
        ' gives 256. Anything below 24, including zero or negative values, gives 16.
        Select Case pixels
            Case Is >= 256
                Return 256
            Case Is >= 128
                Return 128
            Case Is >= 96
                Return 96
            Case Is >= 64
                Return 64
            Case Is >= 48
                Return 48
            Case Is >= 32
                Return 32
            Case Is >= 24
                Return 24
            Case Else
                Return 16
        End Select
    End Function

    Public Shared Function DPIScaledX(pixels As Integer) As Integer
        ' Math.Round rounds halves to even by default, so 10 at a factor of 1.25 (12.5) becomes
        ' 12, while 16 becomes 20.
        Return CInt(Math.Round(pixels * DPIScaleFactorX))
    End Function

    Public Shared Function DPIScaledNormalizedX(pixels As Integer) As Integer
        ' For example, 20 at a factor of 1.25 scales to 25, which then snaps down to 24.
        Return NormalizeDimension(DPIScaledX(pixels))
    End Function

    Public Shared Function DPIScaledY(pixels As Integer) As Integer
        Return CInt(Math.Round(pixels * DPIScaleFactorY))
    End Function

    Public Shared Function DPIScaledNormalizedY(pixels As Integer) As Integer
        Return NormalizeDimension(DPIScaledY(pixels))
    End Function

    Public Shared Function DPIScaledSize(sz As Size) As Size
        Return New Size(DPIScaledX(sz.Width), DPIScaledY(sz.Height))
    End Function

    Public Shared Function DPIScaledSize(x As Integer, y As Integer) As Size
        Return DPIScaledSize(New Size(x, y))
    End Function

    Public Shared Function DPIScaledNormalizedSize(sz As Size) As Size
        Return New Size(DPIScaledNormalizedX(sz.Width), DPIScaledNormalizedY(sz.Height))
    End Function

    Public Shared Function DPIScaledNormalizedSize(x As Integer, y As Integer) As Size
        Return DPIScaledNormalizedSize(New Size(x, y))
    End Function

End Class
