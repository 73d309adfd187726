''' <summary>
''' Small panel laid over the session to rename the tab. Enter or OK raises Accept, Escape or
''' Cancel raises Cancel; either way the panel then closes itself.
''' </summary>
Public Class ChangeDisplayName

    Public Event Accept As EventHandler
    Public Event Cancel As EventHandler

    Public ReadOnly Property NewName As String
        Get
            Return TextBoxName.Text.Trim()
        End Get
    End Property

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        RaiseEvent Accept(Me, EventArgs.Empty)
        Close()
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        RaiseEvent Cancel(Me, EventArgs.Empty)
        Close()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            ButtonOK.PerformClick()
            Return True
        ElseIf keyData = Keys.Escape Then
            ButtonCancel.PerformClick()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Like RegionSelection.Close: removes the panel from its RDPControl, allows capture and
    ''' renaming there again, and disposes the panel.
    ''' </summary>
    Public Sub Close()
        If Parent IsNot Nothing Then
            Visible = False
            If Parent.GetType Is GetType(RDPControl) Then
                CType(Parent, RDPControl).AllowedToScreenCaptureOrChangeDisplayName = True
            End If
            Parent.Controls.Remove(Me)
        End If
        Dispose()
    End Sub

End Class
