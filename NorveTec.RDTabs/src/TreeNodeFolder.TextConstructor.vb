Partial Public Class TreeNodeFolder

    ''' <summary>
    ''' A folder node with no folder reference yet; SetFolderReference gives it one.
    ''' </summary>
    Public Sub New(ByVal text As String)
        MyBase.New(text)
    End Sub

End Class
