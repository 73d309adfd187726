Imports System.Windows.Forms

''' <summary>
''' Answers the next message box a job shows, the way a user would click its button.
''' </summary>
Public Class ModalAnswer
    Public Shared Sub NextMessageBox(answer As DialogResult)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If f.GetType().Name.Contains("MessageBox") Then
                        t.Stop()
                        f.DialogResult = answer
                        Exit For
                    End If
                Next
            End Sub
        t.Start()
    End Sub
End Class
