''' <summary>
''' Shows the console output of RD Tabs (My.Application.ConsoleWriteLine). Every line written is
''' also kept in a shared history, so a console window opened later shows what was written
''' before it existed.
''' </summary>
Public Class ConsoleWindow

    Private Shared ReadOnly _historyLock As New Object
    Private Shared ReadOnly _history As New System.Text.StringBuilder

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        SyncLock _historyLock
            TextBoxOutput.Text = _history.ToString
        End SyncLock
    End Sub

    ''' <summary>
    ''' Appends text and a line break. Safe to call from any thread: off the UI thread the text
    ''' is handed to the window's thread with BeginInvoke.
    ''' </summary>
    Public Sub WriteLine(text As String)
        SyncLock _historyLock
            _history.Append(text).Append(vbCrLf)
        End SyncLock
        If Me.IsDisposed Then Return
        If Me.InvokeRequired Then
            Try
                Me.BeginInvoke(New Action(Of String)(AddressOf AppendToOutput), text & vbCrLf)
            Catch ex As InvalidOperationException
                ' The window was closed while this line was on its way; the history keeps it.
            End Try
        Else
            AppendToOutput(text & vbCrLf)
        End If
    End Sub

    Private Sub AppendToOutput(text As String)
        If TextBoxOutput.IsDisposed Then Return
        TextBoxOutput.AppendText(text)
    End Sub

    Private Sub ButtonCopy_Click(sender As Object, e As EventArgs) Handles ButtonCopy.Click
        If TextBoxOutput.TextLength > 0 Then Clipboard.SetText(TextBoxOutput.Text)
    End Sub

    Private Sub ButtonClear_Click(sender As Object, e As EventArgs) Handles ButtonClear.Click
        SyncLock _historyLock
            _history.Clear()
        End SyncLock
        TextBoxOutput.Clear()
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Close()
    End Sub

End Class
