''' <summary>
''' Modal password prompt whose title shows the given text; the OK and Cancel buttons set
''' DialogResult and close, after which the caller reads Password.
''' </summary>
Public Class EnterPassword
    Public Sub New(Optional prompt As String = "Please enter password:")
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = prompt
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    ''' <summary>
    ''' Returns the text box contents as entered, with no checks, and can still be read after the
    ''' dialog has closed.
    ''' </summary>
    Public ReadOnly Property Password As String
        Get
            Return TextBoxPassword.Text
        End Get
    End Property


End Class
