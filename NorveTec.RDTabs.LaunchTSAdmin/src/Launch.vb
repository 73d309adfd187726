' Launches the Remote Desktop Services Manager from a small form and then exits. The form starts a
' timer when it loads, and the timer's first tick asks FindTSAdmin for a launch target.
' FindTSAdmin looks either for the tsadmin.msc snap-in, which is run through mmc.exe, or for a
' standalone tsadmin.exe. It returns a TSAdminLaunchProperties whose Found flag decides whether a
' process is started; failures show one error box.
Imports System.IO

Public Class Launch
    <STAThread()>
    Public Shared Sub Main()
        Application.Run(My.Forms.Launch)
    End Sub

    Private Sub Launch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Deferring the launch to a timer tick lets the load event finish first.
        TimerLaunch.Start()
    End Sub

    Private Sub TimerLaunch_Tick(sender As Object, e As EventArgs) Handles TimerLaunch.Tick
        ' Stopping first makes the tick handler run only once.
        TimerLaunch.Stop()

        Try
            Dim launchProperties As TSAdminLaunchProperties = FindTSAdmin()

            If launchProperties.Found Then
                Dim StartTask As New Process
                With StartTask
                    .StartInfo.FileName = launchProperties.FileName
                    .StartInfo.Arguments = launchProperties.Arguments
                    .Start()
                End With
            Else
                ' Throwing into the local Catch routes not-found through the same message box as
                ' launch errors. Either way, the End statement after the Try then terminates the
                ' application.
                Throw New FileNotFoundException("Could not find Remote Desktop Services Manager.")
            End If

            launchProperties = Nothing
        Catch ex As Exception
            MessageBox.Show("Cannot start Remote Desktop Services Manager.  Details: " & ex.Message, "RD Tabs", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        End

    End Sub

    Public Shared Function FindTSAdmin() As TSAdminLaunchProperties
        Dim TSAdminProperties As New TSAdminLaunchProperties

        Try
            Dim win64Directory As String = ""
            Dim mmcFileName As String = ""

            ' SystemRoot is preferred and windir is the fallback. If neither is set, the directory
            ' stays empty and the default not-found result is returned.
            If Not Environment.GetEnvironmentVariable("SystemRoot") Is Nothing Then
                win64Directory = Environment.GetEnvironmentVariable("SystemRoot")
            ElseIf Not Environment.GetEnvironmentVariable("windir") Is Nothing Then
                win64Directory = Environment.GetEnvironmentVariable("windir")
            End If

            If win64Directory <> "" Then
                ' Sysnative is tried before system32 because it lets a 32-bit process on 64-bit
                ' Windows reach the real system32 instead of the redirected one.
                If My.Computer.FileSystem.FileExists(win64Directory + "\sysnative\mmc.exe") Then
                    mmcFileName = win64Directory + "\sysnative\mmc.exe"
                ElseIf My.Computer.FileSystem.FileExists(win64Directory + "\system32\mmc.exe") Then
                    mmcFileName = win64Directory + "\system32\mmc.exe"
                End If

                If My.Computer.FileSystem.FileExists(win64Directory + "\system32\tsadmin.msc") OrElse My.Computer.FileSystem.FileExists(win64Directory + "\sysnative\tsadmin.msc") Then
                    ' If the snap-in exists but no mmc.exe was found, Found stays False and the
                    ' tsadmin.exe branches below are not tried.
                    If mmcFileName <> "" Then
                        TSAdminProperties.FileName = mmcFileName
                        TSAdminProperties.Arguments = win64Directory + "\system32\tsadmin.msc"
                        TSAdminProperties.Found = True
                    End If
                ElseIf My.Computer.FileSystem.FileExists(win64Directory + "\system32\tsadmin.exe") Then
                    TSAdminProperties.FileName = win64Directory + "\system32\tsadmin.exe"
                    TSAdminProperties.Found = True
                ElseIf My.Computer.FileSystem.FileExists(win64Directory + "\syswow64\tsadmin.exe") Then
                    TSAdminProperties.FileName = win64Directory + "\syswow64\tsadmin.exe"
                    TSAdminProperties.Found = True
                ElseIf My.Computer.FileSystem.FileExists(win64Directory + "\sysnative\tsadmin.exe") Then
                    TSAdminProperties.FileName = win64Directory + "\sysnative\tsadmin.exe"
                    TSAdminProperties.Found = True
                Else
                    TSAdminProperties.FileName = ""
                    TSAdminProperties.Arguments = ""
                    TSAdminProperties.Found = False
                End If
            End If
        Catch ex As Exception
            ' Any exception here gives a not-found result instead of propagating.
            TSAdminProperties.FileName = ""
            TSAdminProperties.Arguments = ""
            TSAdminProperties.Found = False
        End Try

        Return TSAdminProperties
    End Function

    ''' <summary>
    ''' The defaults mean a fresh instance already reads as not found.
    ''' </summary>
    Public Class TSAdminLaunchProperties
        Public FileName As String = ""
        Public Arguments As String = ""
        Public Found As Boolean = False
    End Class

End Class
