' Extends the DWM glass frame into a window's client area through dwmapi.dll calls. GlassThisForm
' first sets a window attribute on the given handle and then extends the frame by the given
' MARGINS. It returns False if either call throws, as happens when dwmapi.dll or its entry points
' are absent, and True otherwise.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms


Public Class Aero

    <StructLayout(LayoutKind.Sequential)> _
    Private Structure DWM_BLURBEHIND
        ' Field descriptions can be found here:
        ' http://msdn.microsoft.com/en-us/library/aa969508(VS.85).aspx
        Public dwFlags As Integer
        ''' <summary>
        ''' Marshals as a 4-byte Win32 BOOL rather than a 1-byte value, so the structure keeps the
        ''' native field layout.
        ''' </summary>
        <MarshalAs(UnmanagedType.Bool)> _
        Public fEnable As Boolean
        Public hRgnBlur As IntPtr
        <MarshalAs(UnmanagedType.Bool)> _
        Public fTransitionOnMaximized As Boolean
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure MARGINS
        Public LEFT As Integer
        Public RIGHT As Integer
        Public TOP As Integer
        Public BOTTOM As Integer
    End Structure

    Private Const DWM_BB_ENABLE As Integer = &H1
    Private Const DWM_BB_BLURREGION As Integer = &H2
    Private Const DWM_BB_TRANSITIONONMAXIMIZED As Integer = &H4

    ''' <summary>
    ''' With PreserveSig set to False, a failing HRESULT is raised as an exception instead of being
    ''' returned.
    ''' </summary>
    <DllImport("dwmapi.dll", PreserveSig:=False)> _
    Private Shared Sub DwmEnableBlurBehindWindow(hWnd As IntPtr, ByRef pBlurBehind As DWM_BLURBEHIND)
    End Sub
    <DllImport("dwmapi.dll")> _
    Private Shared Function DwmSetWindowAttribute(hwnd As IntPtr, attr As Integer, ByRef attrValue As Integer, attrSize As Integer) As Integer
    End Function

    <DllImport("dwmapi.dll")> _
    Private Shared Function DwmExtendFrameIntoClientArea(ByVal hWnd As IntPtr, ByRef pMarInset As MARGINS) As Integer
    End Function

    Public Shared Function GlassThisForm(hwndAero As IntPtr, m As MARGINS) As Boolean
        Try
            ' Enable non-client area rendering on the window.
            Dim ncRenderingPolicy As Integer = 2
            ' The last argument, 4, is the byte size of the Integer passed by reference.
            DwmSetWindowAttribute(hwndAero, 2, ncRenderingPolicy, 4)
            DwmExtendFrameIntoClientArea(hwndAero, m)

        Catch ex As Exception
            'Computer not vista or Windows 7
            Return False
        End Try
        Return True
    End Function

End Class
