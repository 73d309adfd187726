' Loads a COM server DLL, finds its DllRegisterServer or DllUnregisterServer export and calls it,
' reporting the outcome as a Boolean. The export is invoked through CallWindowProc, with its
' address passed as the window procedure and zero for the remaining arguments. A zero return maps
' to True. The Finally block frees the library on every path, including returns and rethrown
' exceptions.
Imports System.Security

Public Class RegCOMServer

    'this is the success return code from DllRegisterServer
    Const ERROR_SUCCESS As Short = 0

    'kernel32/user32 entry points used to load the DLL and call its (un)registration export
    Private Declare Function FreeLibrary Lib "kernel32" (ByVal hLibModule As Integer) As Integer

    Private Declare Function LoadLibrary Lib "kernel32" Alias "LoadLibraryA" (ByVal lpLibFileName As String) As Integer

    Private Declare Function GetProcAddress Lib "kernel32" (ByVal hModule As Integer, ByVal lpProcName As String) As Integer

    Private Declare Function CallWindowProc Lib "user32" Alias "CallWindowProcA" (ByVal lpPrevWndFunc As Integer, ByVal hWnd As Integer, ByVal Msg As UInteger, ByVal wParam As UIntPtr, ByVal lParam As IntPtr) As Integer

    ''' <summary>
    ''' Returns False when the DLL cannot be loaded, when the requested export is missing, or when
    ''' the export returns nonzero.
    ''' </summary>
    Public Shared Function RegisterServer(ByRef DllServerPath As String, ByRef bRegister As Boolean) As Boolean
        Dim l As Integer
        Try
            l = LoadLibrary(DllServerPath)
            If l = 0 Then Return False
            If bRegister Then
                Dim pDllRegisterServer As Integer
                pDllRegisterServer = GetProcAddress(l, "DllRegisterServer")
                If pDllRegisterServer = 0 Then Return False
                ' Nothing passes zero for Msg, wParam and lParam.
                If CallWindowProc(pDllRegisterServer, 0, Nothing, Nothing, Nothing) = 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Dim pDllUnregisterServer As Integer
                pDllUnregisterServer = GetProcAddress(l, "DllUnregisterServer")
                If pDllUnregisterServer = 0 Then Return False
                If CallWindowProc(pDllUnregisterServer, 0, Nothing, Nothing, Nothing) = 0 Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch
            Throw
        Finally
            FreeLibrary(l)
        End Try
    End Function

End Class
