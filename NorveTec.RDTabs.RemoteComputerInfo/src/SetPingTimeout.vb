''' <summary>
''' Modal dialog for a ping delay. The delay constructor preloads NumericUpDown1, which rejects
''' values outside its range. OK and Cancel set DialogResult before closing, so a ShowDialog caller
''' knows which one was chosen.
''' </summary>
Public Class SetPingTimeout
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Public Sub New(delay As Integer)
        Me.New()
        NumericUpDown1.Value = delay
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
