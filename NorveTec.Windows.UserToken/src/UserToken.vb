''' <summary>
''' Logs a Windows account on interactively through the advapi32 LogonUser call and keeps the
''' resulting token handle in one field. Every constructor and UserLogon overload ends in the
''' three-argument overload, which fills the field that Token reads. Close and Dispose pass that
''' handle to CloseHandle and reset it to zero.
''' </summary>
Public Class UserToken
    Implements IDisposable


    Private Const LOGON32_LOGON_INTERACTIVE As Integer = 2
    Private Const LOGON32_PROVIDER_DEFAULT As Integer = 0

    Private _token As IntPtr = 0

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The handle returned by UserLogon is dropped here, so callers check Token afterwards, where
    ''' zero means the logon failed.
    ''' </summary>
    Public Sub New(logon As String, password As String)
        UserLogon(logon, password)
    End Sub

    Public Sub New(username As String, domain As String, password As String)
        UserLogon(username, domain, password)
    End Sub

    Public Function UserLogon(logon As String, password As String) As IntPtr
        Dim username As String, domain As String
        Dim e = logon.Split("\"c)
        Select Case e.Length
            Case 2
                domain = e(0)
                username = e(1)

            Case 1
                domain = ""
                username = e(0)

            Case Else
                Return IntPtr.Zero

        End Select

        Return UserLogon(username.Trim("\"c), domain.Trim("\"c), password)
    End Function


    Public Function UserLogon(username As String, domain As String, password As String) As IntPtr
        Try
            ' LogonUser writes the new handle straight into _token through its ByRef argument.
            If Not LogonUser(username, domain, password,
                             LOGON32_LOGON_INTERACTIVE, LOGON32_PROVIDER_DEFAULT,
                             _token) Then
                Return IntPtr.Zero
            End If
        Catch ex As DllNotFoundException
            ' No advapi32 (Mono on Linux): the logon fails.
            Return IntPtr.Zero
        End Try
        ' The caller gets the same handle held in _token, so disposing this object closes it.
        Return _token
    End Function

    Public ReadOnly Property Token As IntPtr
        Get
            Return _token
        End Get
    End Property

    Public Sub Close()
        Dispose()
    End Sub

    'Voir http://msdn.microsoft.com/fr-fr/library/b1yfkh5e.aspx pour un code complet sur l'implémentation de IDisposable.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub Dispose(isDisposing As Boolean)
        If Not IsNothing(_token) Then
            CloseHandle(_token)
            _token = 0
        End If
    End Sub

    Private Declare Auto Function LogonUser Lib "advapi32.dll" (ByVal lpszUsername As String,
            ByVal lpszDomain As String, ByVal lpszPassword As String,
            ByVal dwLogonType As Integer, ByVal dwLogonProvider As Integer,
            ByRef phToken As IntPtr) As Boolean

    Public Declare Auto Function CloseHandle Lib "kernel32.dll" (ByVal handle As IntPtr) As Boolean
End Class
