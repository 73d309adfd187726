' Hosts a remote computer information control and decides which computer it scans. Built with a
' server, the form queues a scan of that server once it has loaded; built without one, a one-shot
' timer shows an input dialog, and cancelling that dialog closes the form. The prompt loop checks
' the computer name, then either scans directly, logs on with alternate credentials before
' scanning, or, where UAC is reported enabled, launches a separate elevated process and closes
' this one. F5 refreshes the control's sessions, and the Close button or the control's Close event
' closes the form.
Imports System.ComponentModel
Imports NorveTec.Windows
Imports NorveTec.Windows.DetectUAC

Public Class RemoteComputerInfoDialog

    Dim impersonateUser As Boolean = False
    ''' <summary>
    ''' True only for the parameterless constructor, which makes Load prompt for a computer instead
    ''' of scanning _server and _port.
    ''' </summary>
    Dim _requestComputerOnLoad As Boolean = True
    Dim _server As String = ""
    Dim _port As Integer = 3389

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Public Sub New(server As String, Optional port As Integer = 3389)
        Me.New()
        Me._requestComputerOnLoad = False
        ' Scanned once the window is up: the scan reports through Invoke.
        Me._server = server
        Me._port = port
    End Sub

    Public Sub RemoteComputerInfoDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Me._requestComputerOnLoad Then
            ' The timer's Tick shows the prompt, so it appears after the form has loaded rather
            ' than inside the Load handler.
            TimerGetComputerInfo.Start()
        Else
            Me.BeginInvoke(New Action(Sub() Me.Reset(_server, _port)))
        End If
    End Sub

    ''' <summary>
    ''' Scans with the current user's identity; the credential overload below is used when alternate
    ''' credentials are given.
    ''' </summary>
    Public Sub Reset(server As String, Optional port As Integer = 3389)
        RemoteComputerInfoControl1.ScanTerminalServer(server, port)
        impersonateUser = False
    End Sub

    ''' <summary>
    ''' Returns True when the logon fails and False when it succeeds, because the caller stores the
    ''' result directly in its retry flag. The token only proves that the credentials work and is
    ''' closed at once; the control receives the username and password themselves.
    ''' </summary>
    Public Function Reset(username As String, password As String, server As String, Optional port As Integer = 3389) As Boolean
        'attempt to logon as the specified user
        Dim ut As New UserToken.UserToken(username, password)
        If Not ut.Token = IntPtr.Zero Then
            'successful logon
            ut.Close()
            RemoteComputerInfoControl1.ScanTerminalServer(username, password, server, port)
            impersonateUser = True
            Return False
        Else
            'unsuccessful logon
            MessageBox.Show("Unable to log on using the alternate credentials you specified.  The username or password may be incorrect.", "Unable to authenticate", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True
        End If
    End Function

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Private Sub ButtonScanNewComputer_Click(sender As Object, e As EventArgs) Handles ButtonScanNewComputer.Click
        GetNewComputerToScan()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F5 Then
            ' F5 still goes on to the base handler, so other controls see the key as usual.
            Me.RemoteComputerInfoControl1.RefreshSessions()
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub TimerGetComputerInfo_Tick(sender As Object, e As EventArgs) Handles TimerGetComputerInfo.Tick
        ' Stopped first because the modal prompt runs its own message loop, and a running timer
        ' would tick again and open a second prompt.
        TimerGetComputerInfo.Stop()
        If Not GetNewComputerToScan() Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when the user cancels the input dialog; every other path, including
    ''' closing the form after an elevated launch, returns True.
    ''' </summary>
    Private Function GetNewComputerToScan() As Boolean
        Dim server = ""
        Dim port = 3389
        Dim username = Me.RemoteComputerInfoControl1.Username
        Dim password = Me.RemoteComputerInfoControl1.Password
        ' Alternate credentials start checked only when the control already holds a username.
        Dim useAlternativeCredentials As Boolean = IIf(username = "", False, True)
        Dim hasUAC As Boolean = False
        Dim alreadyElevated As Boolean = False
        Dim retry As Boolean = False
        Do
            retry = False
            ' Each retry rebuilds the dialog from server, port and the credential locals, which
            ' are only updated in the alternate-credential branch.
            Using dial As New NewComputerInput(server, port, useAlternativeCredentials, username, password, "", False)
            If dial.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' For example, "srv 01" or "   " is rejected and the dialog is shown again.
                If dial.TextBoxComputerName.Text.Trim() = "" OrElse dial.TextBoxComputerName.Text.Trim().Contains(" ") Then
                    MessageBox.Show("Computer name cannot be blank and cannot contain whitespace", "Remote Computer Information", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    retry = True
                Else
                    If dial.CheckBoxAltCred.Checked Then

                        Try

                            If IsVista() AndAlso IsUACEnabled() Then
                                alreadyElevated = True
                                hasUAC = True
                                Dim UACInvokeProcess = New Process()
                                UACInvokeProcess.StartInfo.FileName = My.Application.Info.DirectoryPath & "\rdrci.exe"
                                UACInvokeProcess.StartInfo.Verb = "runas"
                                ' Only the trimmed name and the port go to the elevated process,
                                ' separated by a space; the credentials are not passed.
                                UACInvokeProcess.StartInfo.Arguments = dial.TextBoxComputerName.Text.Trim() & " " & dial.NumericUpDownPort.Value.ToString()
                                Try

                                    UACInvokeProcess.Start()

                                Catch ex As Win32Exception
                                    ' Any failed launch, including a cancelled elevation prompt,
                                    ' clears alreadyElevated, so this dialog stays open for a
                                    ' retry.
                                    alreadyElevated = False
                                End Try
                                UACInvokeProcess.Dispose()
                                If alreadyElevated = False Then
                                    retry = True
                                End If
                            End If
                        Catch ex As UACDetectException
                            ' When UAC detection fails, hasUAC stays False, so the code falls
                            ' through to the in-process logon below.
                            hasUAC = False
                        End Try

                        server = dial.TextBoxComputerName.Text
                        port = Convert.ToInt32(dial.NumericUpDownPort.Value)
                        useAlternativeCredentials = dial.CheckBoxAltCred.Checked
                        username = dial.TextBoxUsername.Text
                        password = dial.TextBoxPassword.Text

                        If hasUAC = False Then
                            ' A failed logon returns True, so the loop shows the dialog again with
                            ' the values just entered.
                            retry = Me.Reset(dial.TextBoxUsername.Text, dial.TextBoxPassword.Text, dial.TextBoxComputerName.Text.Trim(), Convert.ToInt32(dial.NumericUpDownPort.Value))
                        Else
                            If alreadyElevated = True Then
                                retry = False
                                ' The elevated process now does the scan, so this form closes.
                                Me.Close()
                            Else
                                retry = True
                            End If
                        End If

                    Else
                        Me.Reset(dial.TextBoxComputerName.Text.Trim(), Convert.ToInt32(dial.NumericUpDownPort.Value))
                    End If
                End If
            Else
                Return False
            End If
            End Using
        Loop While retry
        Return True
    End Function

    Public Sub RemoteComputerInfoControl1_Close(sender As Object, e As EventArgs) Handles RemoteComputerInfoControl1.Close
        Me.Close()
    End Sub
End Class
