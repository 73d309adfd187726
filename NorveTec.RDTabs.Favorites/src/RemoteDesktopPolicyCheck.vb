Imports Microsoft.Win32

Namespace Global.NorveTec.Windows.GroupPolicy

    ''' <summary>
    ''' Reads the Remote Desktop group policies that change what the program may do.
    ''' </summary>
    Public Class RemoteDesktopPolicyCheck

        Private Const __POLICY_KEY As String = "Software\Policies\Microsoft\Windows NT\Terminal Services"

        ''' <summary>
        ''' True when the policy "Do not allow passwords to be saved" is on (DisablePasswordSaving = 1).
        ''' The machine policy wins over the user policy; no policy value means False.
        ''' </summary>
        Public Shared Function DisablePasswordSaving() As Boolean
            For Each hive As RegistryKey In New RegistryKey() {Registry.LocalMachine, Registry.CurrentUser}
                Try
                    Using key As RegistryKey = hive.OpenSubKey(__POLICY_KEY, False)
                        If key IsNot Nothing Then
                            Dim value As Object = key.GetValue("DisablePasswordSaving")
                            If value IsNot Nothing Then Return CInt(value) = 1
                        End If
                    End Using
                Catch ex As Exception
                    ' A hive that cannot be read holds no policy for us.
                End Try
            Next
            Return False
        End Function

    End Class

End Namespace
