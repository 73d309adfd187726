' Receives messages forwarded from later launches and passes their command-line arguments to the
' already-running main form. Inheriting MarshalByRefObject lets the enforcer call it by reference
' across a remoting boundary, and SetMainFormReference must store the form before messages can be
' handled. A call arriving off the UI thread waits for the form to load, then re-invokes itself on
' the form's thread, where the string collection goes to StartNewTabsFromCommandLine. Problems are
' only written to the console.
Imports System.Threading
Imports System.Runtime.Remoting
Imports System.Collections.ObjectModel
Imports NorveTec.SingleInstancing

Public Class SingleInstanceHandler
    Inherits MarshalByRefObject
    Implements ISingleInstanceEnforcer

    ''' <summary>
    ''' Nothing until SetMainFormReference runs; a message arriving before then is only logged.
    ''' </summary>
    Private _mainFormRef As RDTabsMain = Nothing

    Public Sub New()
    End Sub

    Public Sub OnMessageReceived(ByVal e As MessageEventArgs) Implements ISingleInstanceEnforcer.OnMessageReceived
        Try
            If _mainFormRef IsNot Nothing AndAlso Not _mainFormRef.IsDisposed Then
                If _mainFormRef.InvokeRequired Then
                    ' 120 polls of 250 ms give the 30-second limit, and the loop ends early once
                    ' the form is loaded or disposed.
                    For i = 0 To 119 ' Wait up to 30 seconds
                        If _mainFormRef.IsDisposed OrElse _mainFormRef.IsLoaded Then Exit For
                        Thread.Sleep(250)
                    Next
                    If Not _mainFormRef.IsDisposed AndAlso _mainFormRef.IsLoaded Then
                        Dim notifier As New OnMessageReceivedDelegate(AddressOf OnMessageReceived)
                        ' Re-enters this method on the form's thread, where InvokeRequired is
                        ' False and the other branch handles the message.
                        _mainFormRef.Invoke(notifier, e)
                    Else
                        My.Application.ConsoleWriteLine(vbCrLf & vbCrLf & "***** Next instance did not successfully intialize before time-out (your system may be running very sluggish or RD Tabs may need to be restarted) *****" & vbCrLf, False)
                    End If
                Else
                    ' Only an exact ReadOnlyCollection(Of String) is acted on, and any other
                    ' payload is dropped silently.
                    If e.Message IsNot Nothing AndAlso e.Message.GetType Is GetType(ReadOnlyCollection(Of String)) Then
                        Try
                            If Not _mainFormRef.IsDisposed AndAlso _mainFormRef.IsLoaded Then
                                _mainFormRef.StartNewTabsFromCommandLine(e.Message)
                            Else
                                My.Application.ConsoleWriteLine(vbCrLf & vbCrLf & "***** Next instance did not receive main app intialization notification before time-out (your system may be running very sluggish or RD Tabs may need to be restarted) *****" & vbCrLf, False)
                            End If
                        Catch ex As Exception
                            My.Application.ConsoleWriteLine(vbCrLf & vbCrLf & "***** Next instance threw an exception when attempting to start *****" & vbCrLf, False)
                        End Try
                    End If
                End If
            Else
                My.Application.ConsoleWriteLine(vbCrLf & vbCrLf & "***** Next instance did not successfully intialize due to unknown race condition *****" & vbCrLf, False)
            End If
        Catch ex As Exception
            My.Application.ConsoleWriteLine(vbCrLf & vbCrLf & "***** Next instance did not successfully intialize due to unexpected error *****" & vbCrLf, False)
        End Try
    End Sub

    Public Sub OnNewInstanceCreated(ByVal e As EventArgs) Implements ISingleInstanceEnforcer.OnNewInstanceCreated
    End Sub

    Public Sub SetMainFormReference(ByRef mainForm As RDTabsMain)
        _mainFormRef = mainForm
    End Sub

    Public Delegate Sub OnMessageReceivedDelegate(ByVal e As MessageEventArgs)


End Class
