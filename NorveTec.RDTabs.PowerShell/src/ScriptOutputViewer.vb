''' <summary>
''' Turns word wrapping of the output text box on or off to follow the wrap checkbox.
''' </summary>
Public Class ScriptOutputViewer 

    Private Sub CheckBoxWrap_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxWrap.CheckedChanged
        Me.TextBoxOutput.WordWrap = Me.CheckBoxWrap.Checked
    End Sub
End Class
