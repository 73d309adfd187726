''' <summary>
''' Picks a favorites folder from the folder tree of AppSettings.Favorites.Folders. After OK,
''' GetPathArray gives the chosen folder's path from the top folder, e.g. {"ROOT", "Servers"}.
''' </summary>
Public Class ManageFavorites_Move

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim rootFolder As Favorites.FavoritesFolder = AppSettings.Favorites.Folders
        Dim root As New TreeNodeFolder("Favorites", rootFolder)
        AddFolderNodes(root, rootFolder)
        TreeViewFolders.Nodes.Add(root)
        root.Expand()
        TreeViewFolders.SelectedNode = root
    End Sub

    Private Shared Sub AddFolderNodes(ByVal node As TreeNodeFolder, ByVal folder As Favorites.FavoritesFolder)
        For Each child As Favorites.FavoritesFolder In folder.Children
            Dim childNode As New TreeNodeFolder(child.FolderName, child)
            AddFolderNodes(childNode, child)
            node.Nodes.Add(childNode)
        Next
    End Sub

    ' The folder selected when the dialog closed with OK; Mono clears the selection on closing.
    Private _chosenNode As TreeNode

    Private Sub ManageFavorites_Move_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult = DialogResult.OK Then _chosenNode = TreeViewFolders.SelectedNode
    End Sub

    ''' <summary>
    ''' The path of the selected folder (the top folder when nothing is selected).
    ''' </summary>
    Public Function GetPathArray() As String()
        Dim node As TreeNodeFolder = TryCast(If(_chosenNode, TreeViewFolders.SelectedNode), TreeNodeFolder)
        If node Is Nothing Then node = DirectCast(TreeViewFolders.Nodes(0), TreeNodeFolder)
        Return node.GetFolderReference().PathArray()
    End Function

    ''' <summary>
    ''' Selects the folder at pathArray, if there is one.
    ''' </summary>
    Public Sub SelectPath(ByVal pathArray() As String)
        Dim node As TreeNode = TreeViewFolders.Nodes(0)
        If pathArray IsNot Nothing Then
            For i As Integer = 1 To pathArray.Length - 1
                Dim found As TreeNode = Nothing
                For Each child As TreeNode In node.Nodes
                    If String.Equals(child.Text, pathArray(i), StringComparison.InvariantCultureIgnoreCase) Then found = child : Exit For
                Next
                If found Is Nothing Then Exit For
                node = found
            Next
        End If
        TreeViewFolders.SelectedNode = node
        node.EnsureVisible()
    End Sub

    Private Sub TreeViewFolders_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TreeViewFolders.NodeMouseDoubleClick
        DialogResult = DialogResult.OK
    End Sub

End Class
