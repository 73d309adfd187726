' Tree node that keeps a FavoritesFolder reference next to its text; the constructor stores it
' through SetFolderReference, and GetFolderReference returns that same reference.
Imports NorveTec.RDTabs.Favorites

Partial Public Class TreeNodeFolder
    Inherits TreeNode
    'Folder Reference
    Private _folderRef As FavoritesFolder = Nothing

    Public Sub New()
        Me.New("")
    End Sub

    Public Sub New(ByVal text As String, ByRef folderRef As FavoritesFolder)
        MyBase.New(text)

        Me.SetFolderReference(folderRef)
    End Sub

    Public Function GetFolderReference() As FavoritesFolder
        Return _folderRef
    End Function

    Public Sub SetFolderReference(ByRef folderRef As FavoritesFolder)
        _folderRef = folderRef
    End Sub
End Class
