''' <summary>
''' Dialog offering Yes, Yes to all, No and Cancel, with its caption and message set by the
''' constructor; the parameterless constructor leaves both empty. Each button sets DialogResult and
''' closes the form. Yes to all reports DialogResult.Retry, so callers must read Retry as that
''' answer.
''' </summary>
Public Class YesToAllDialog

    Public Sub New()
        Me.New("", "")
    End Sub

    Public Sub New(msg As String, caption As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = caption
        Me.LabelMessage.Text = msg
    End Sub

    Private Sub ButtonYesToAll_Click(sender As System.Object, e As System.EventArgs) Handles ButtonYesToAll.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.Close()
    End Sub

    Private Sub ButtonYes_Click(sender As System.Object, e As System.EventArgs) Handles ButtonYes.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub ButtonNo_Click(sender As System.Object, e As System.EventArgs) Handles ButtonNo.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
