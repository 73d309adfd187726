' Dialog that asks for a script name, starting with "Untitled" or with a supplied name that is
' preselected so typing replaces it.
Imports System.ComponentModel

Public Class InputName

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TextBox1.Text = "Untitled"
    End Sub

    Public Sub New(ByVal scriptName As String)
        Me.New()
        TextBox1.Text = scriptName
        TextBox1.SelectAll()
    End Sub

    ''' <summary>
    ''' Every close is refused while the text is blank or only whitespace, including Cancel and the
    ''' window's close box.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        If TextBox1.Text.Trim.Length <= 0 Then
            MessageBox.Show("Script name cannot be empty or contain only whitespace.", "Invalid name", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        MyBase.OnClosing(e)
    End Sub

    ''' <summary>
    ''' Hides and disables Cancel and moves OK into its place, so the dialog shows only OK.
    ''' </summary>
    Public Sub DisableCancel()
        ButtonCancel.Visible = False
        ButtonCancel.Enabled = False
        ButtonOK.Location = ButtonCancel.Location
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Public ReadOnly Property ScriptName() As String
        Get
            ' Trimmed, so surrounding spaces never reach the caller.
            Return TextBox1.Text.Trim
        End Get
    End Property


End Class
