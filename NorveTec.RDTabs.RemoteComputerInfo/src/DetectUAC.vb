Namespace Global.NorveTec.Windows

    ''' <summary>
    ''' User Account Control state of this process. Every failure to find out is thrown as
    ''' UACDetectException.
    ''' </summary>
    Public Class DetectUAC

        Private Const POLICIES_SYSTEM_KEY As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System"

        ''' <summary>
        ''' Windows Vista or later (NT 6.0 and up), the versions that have UAC.
        ''' </summary>
        Public Shared Function IsVista() As Boolean
            Try
                Return Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Environment.OSVersion.Version.Major >= 6
            Catch ex As Exception
                Throw New UACDetectException("Unable to read the operating system version.", ex)
            End Try
        End Function

        ''' <summary>
        ''' The EnableLUA policy value; systems before Vista have no UAC.
        ''' </summary>
        Public Shared Function IsUACEnabled() As Boolean
            If Not IsVista() Then Return False
            Try
                Return CInt(Microsoft.Win32.Registry.GetValue(POLICIES_SYSTEM_KEY, "EnableLUA", 0)) <> 0
            Catch ex As Exception
                Throw New UACDetectException("Unable to read the UAC policy.", ex)
            End Try
        End Function

        ''' <summary>
        ''' True when the process runs with administrator rights. Under UAC an administrator's
        ''' filtered (not elevated) token is not in the Administrators role.
        ''' </summary>
        Public Shared Function IsElevated() As Boolean
            Try
                Dim principal As New System.Security.Principal.WindowsPrincipal(System.Security.Principal.WindowsIdentity.GetCurrent())
                Return principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
            Catch ex As Exception
                Throw New UACDetectException("Unable to read the elevation of this process.", ex)
            End Try
        End Function

    End Class

    Public Class UACDetectException
        Inherits Exception

        Public Sub New(message As String, innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

End Namespace
