' Checks a web endpoint for a newer version, either visibly in an embedded browser behind a wait
' label, or silently as downloaded text. The constructor stores the version and platform and
' starts the visible check at once, and the timer tick can repeat it. The shared function needs no
' form and returns a version string, or an empty string otherwise.
Imports System.Net

Public Class CheckForUpdate

    Private _majorVersion As Int32
    Private _minorVersion As Int32
    Private _patchLevel As Int32
    Private _updateURL As String
    Private _platform As Int32

    Public Sub New(majorVersion As Int32, minorVersion As Int32, patchLevel As Int32, updateURL As String, platform As Int32)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _majorVersion = majorVersion
        _minorVersion = minorVersion
        _patchLevel = patchLevel
        _updateURL = updateURL
        _platform = platform
        Me.doCheck()
    End Sub

    Private Sub doCheck()
        LabelWait.Visible = True
        LabelWait.Enabled = True
        LabelWait.BringToFront()
        ' For version 2.5.1 on platform 3 this appends "?currentversion=2.5.1&pf=3" to the URL.
        WebBrowserUpdater.Navigate(New System.Uri(_updateURL + "?currentversion=" + _majorVersion.ToString + "." + _minorVersion.ToString + "." + _patchLevel.ToString + "&pf=" + _platform.ToString))
    End Sub

    Private Sub WebBrowserUpdater_Navigated(sender As Object, e As WebBrowserNavigatedEventArgs) Handles WebBrowserUpdater.Navigated
        ' Navigated fires once the page loads, so the wait label stays up until then.
        LabelWait.Visible = False
        LabelWait.Enabled = False
        LabelWait.SendToBack()
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Private Sub TimerCheck_Tick(sender As Object, e As EventArgs) Handles TimerCheck.Tick
        ' Stopping first makes each tick run a single check.
        TimerCheck.Stop()
        doCheck()
    End Sub

    Public Shared Function DoBackgroundCheck(majorVersion As Int32, minorVersion As Int32, patchLevel As Int32, updateURL As String, platform As Int32) As String
        Try
            Dim Client As System.Net.WebClient
            Dim response As String
            Client = New System.Net.WebClient
            Using Client
                response = Client.DownloadString(New System.Uri(updateURL + "?currentversion=" + majorVersion.ToString + "." + minorVersion.ToString + "." + patchLevel.ToString + "&silent=true&pf=" + platform.ToString))
            End Using
            If (response.Length > 0) Then
                ' For the reply "NewVersion 2.6.0" the second word, "2.6.0", is returned.
                If (response.Split(" ")(0) = "NewVersion") Then
                    Return response.Split(" ")(1)
                End If
            End If
        Catch ex As Exception

        End Try

        ' Reached for an empty or other reply and for any swallowed exception.
        Return ""
    End Function
End Class
