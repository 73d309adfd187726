Imports NorveTec.RDTabs.ConnectionProperties
Imports FavoritesFolder = NorveTec.RDTabs.Favorites.FavoritesFolder

''' <summary>
''' Manage Favorites (F6): the favorites tree of AppSettings.Favorites (folders from Folders,
''' favorites from Collection, placed by their EncodedFavoriteFolderPath) with add, edit, rename,
''' move and delete of favorites and folders, and the export/import dialogs of the Favorites part. Every
''' change is saved at once with AppSettings.Favorites.Save.
''' </summary>
Public Class ManageFavorites

    ''' <summary>
    ''' Favorite given to the second constructor; Shown opens the editor for it once and then clears
    ''' it.
    ''' </summary>
    Private _newFavoriteOnShow As RDPConnectionProperties = Nothing

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        RefreshTree(Nothing)
    End Sub

    ''' <summary>
    ''' Opens with the editor for newFavorite already up, to be saved into the selected folder
    ''' (Save to Favorites from a tab).
    ''' </summary>
    Public Sub New(ByVal newFavorite As RDPConnectionProperties)
        Me.New()
        _newFavoriteOnShow = newFavorite
    End Sub

    ''' <summary>
    ''' A form shown again (such as the My.Forms default instance) shows the favorites as they are
    ''' now.
    ''' </summary>
    Private Sub ManageFavorites_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        ' Each time the form becomes visible the tree is rebuilt, so changes made elsewhere while
        ' it was hidden show up.
        If Visible Then RefreshTree(Nothing)
    End Sub

    Private Sub ManageFavorites_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If _newFavoriteOnShow IsNot Nothing Then
            Dim fav As RDPConnectionProperties = _newFavoriteOnShow
            ' Cleared before the editor opens, so a later Shown event does not open it a second
            ' time.
            _newFavoriteOnShow = Nothing
            ' Right after construction RefreshTree(Nothing) has selected the top node, so the new
            ' favorite goes to the top folder.
            EditNewFavorite(fav, SelectedFolderNode().GetFolderReference())
        End If
    End Sub

#Region " Tree "

    Friend ReadOnly Property RootNode As TreeNodeFolder
        Get
            ' RefreshTree always adds exactly one top node, so index 0 is the folder node for
            ' AppSettings.Favorites.Folders once the tree has been built.
            Return DirectCast(TreeViewFavorites.Nodes(0), TreeNodeFolder)
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the tree from AppSettings.Favorites and selects the node of selectItem (a
    ''' FavoritesFolder or a favorite), or the top folder. A favorite whose folder is missing from
    ''' the folder tree gets that folder created, so no favorite is hidden.
    ''' </summary>
    Friend Sub RefreshTree(ByVal selectItem As Object)
        Dim rootFolder As FavoritesFolder = AppSettings.Favorites.Folders
        ' The folder tree is prepared the same way MoveNode prepares it after reattaching a
        ' folder.
        FavoritesFolder.RestoreParents(rootFolder)
        Dim favs As List(Of RDPConnectionProperties) = AppSettings.Favorites.Collection.SortedFavoritesList
        For Each fav As RDPConnectionProperties In favs
            ' First pass: every favorite's folder path is created in the folder data, so the
            ' second pass finds a folder node for each favorite.
            EnsureFolder(NormalizedPath(fav.GetFavoriteFolderPathArray()))
        Next

        TreeViewFavorites.BeginUpdate()
        TreeViewFavorites.Nodes.Clear()
        ' The top node is always labelled "Favorites", whatever the top folder is called.
        Dim root As New TreeNodeFolder("Favorites", rootFolder)
        AddFolderNodes(root, rootFolder)
        TreeViewFavorites.Nodes.Add(root)
        For Each fav As RDPConnectionProperties In favs
            Dim favNode As New TreeNode(fav.FavoriteName)
            favNode.Tag = fav
            ' Favorite nodes follow all folder nodes in their folder, in the order of
            ' SortedFavoritesList.
            FolderNodeFor(NormalizedPath(fav.GetFavoriteFolderPathArray())).Nodes.Add(favNode)
        Next
        root.Expand()
        Dim toSelect As TreeNode = FindNode(root, selectItem)
        ' With no item, or an item no longer in the tree (such as a deleted one), selection falls
        ' back to the top node.
        If toSelect Is Nothing Then toSelect = root
        TreeViewFavorites.SelectedNode = toSelect
        toSelect.EnsureVisible()
        TreeViewFavorites.EndUpdate()
        UpdateButtons()
    End Sub

    Private Shared Sub AddFolderNodes(ByVal node As TreeNodeFolder, ByVal folder As FavoritesFolder)
        ' Recursive: each child node is filled with its own subfolders before it is attached; the
        ' dark blue colour marks folder nodes.
        For Each child As FavoritesFolder In folder.Children
            Dim childNode As New TreeNodeFolder(child.FolderName, child)
            childNode.ForeColor = Color.DarkBlue
            AddFolderNodes(childNode, child)
            node.Nodes.Add(childNode)
        Next
    End Sub

    Private Function FolderNodeFor(ByVal pathArray() As String) As TreeNodeFolder
        Dim node As TreeNodeFolder = RootNode
        ' Element 0 is skipped because the top node stands for the top folder whatever name the
        ' path gives it. A segment with no matching child leaves the walk at the deepest match:
        ' for {"Top","A","X"} with no X under A, A's node is returned.
        For i As Integer = 1 To pathArray.Length - 1
            For Each child As TreeNode In node.Nodes
                If TypeOf child Is TreeNodeFolder AndAlso SameName(child.Text, pathArray(i)) Then
                    node = DirectCast(child, TreeNodeFolder)
                    Exit For
                End If
            Next
        Next
        Return node
    End Function

    Private Shared Function FindNode(ByVal node As TreeNode, ByVal item As Object) As TreeNode
        If item Is Nothing Then Return Nothing
        ' A favorite node matches by its Tag and a folder node by its folder reference, both
        ' compared by identity; the search is depth-first from the given node.
        If node.Tag Is item Then Return node
        If TypeOf node Is TreeNodeFolder AndAlso DirectCast(node, TreeNodeFolder).GetFolderReference() Is item Then Return node
        For Each child As TreeNode In node.Nodes
            Dim found As TreeNode = FindNode(child, item)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The selected folder, or the folder of the selected favorite.
    ''' </summary>
    Friend Function SelectedFolderNode() As TreeNodeFolder
        Dim node As TreeNode = TreeViewFavorites.SelectedNode
        If node Is Nothing Then Return RootNode
        If TypeOf node Is TreeNodeFolder Then Return DirectCast(node, TreeNodeFolder)
        ' A favorite node's parent is always a folder node, because RefreshTree adds favorites
        ' only under folder nodes.
        Return DirectCast(node.Parent, TreeNodeFolder)
    End Function

    Private Sub UpdateButtons()
        Dim node As TreeNode = TreeViewFavorites.SelectedNode
        ' Rename, Move and Delete need any node other than the top one; Edit needs a favorite
        ' node.
        Dim isItem As Boolean = node IsNot Nothing AndAlso node IsNot RootNode
        ButtonEdit.Enabled = node IsNot Nothing AndAlso TypeOf node.Tag Is RDPConnectionProperties
        ButtonRename.Enabled = isItem
        ButtonMove.Enabled = isItem
        ButtonDelete.Enabled = isItem
    End Sub

#End Region

#Region " Favorites data "

    Private Shared Function SameName(ByVal a As String, ByVal b As String) As Boolean
        ' All folder and favorite names and path segments compare with invariant culture and
        ' ignore case, so "Servers" and "SERVERS" clash.
        Return String.Equals(a, b, StringComparison.InvariantCultureIgnoreCase)
    End Function

    ''' <summary>
    ''' A favorite's folder path; no path means the top folder.
    ''' </summary>
    Private Shared Function NormalizedPath(ByVal pathArray() As String) As String()
        ' An empty or missing path is replaced by the default root path, so callers always get at
        ' least the top-folder element.
        If pathArray Is Nothing OrElse pathArray.Length = 0 Then Return RDPConnectionProperties.GetDefaultRootPath()
        Return pathArray
    End Function

    ''' <summary>
    ''' True when path is prefix or lies below it. Element 0 is the top folder whatever its name.
    ''' </summary>
    Private Shared Function IsPathPrefix(ByVal prefix() As String, ByVal path() As String) As Boolean
        ' Example: prefix {"Top","A"} and path {"Favorites","A","B"} gives True; element 0 is
        ' never compared, and equal paths also give True.
        If path.Length < prefix.Length Then Return False
        For i As Integer = 1 To prefix.Length - 1
            If Not SameName(prefix(i), path(i)) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' The folder at pathArray, created with any missing folders on the way.
    ''' </summary>
    Private Shared Function EnsureFolder(ByVal pathArray() As String) As FavoritesFolder
        ' Example: for {"Top","A","B"} where only A exists, A is found and B is added below it;
        ' AddChild's returned index is used with Child to get the new folder.
        Dim folder As FavoritesFolder = AppSettings.Favorites.Folders
        For i As Integer = 1 To pathArray.Length - 1
            Dim found As FavoritesFolder = Nothing
            For Each child As FavoritesFolder In folder.Children
                If SameName(child.FolderName, pathArray(i)) Then
                    found = child
                    Exit For
                End If
            Next
            If found Is Nothing Then found = folder.Child(folder.AddChild(pathArray(i)))
            folder = found
        Next
        Return folder
    End Function

    Private Shared Function FavoritesIn(ByVal pathArray() As String, ByVal includeSubfolders As Boolean) As List(Of RDPConnectionProperties)
        Dim result As New List(Of RDPConnectionProperties)
        For Each fav As RDPConnectionProperties In AppSettings.Favorites.Collection.FavoritesList
            Dim favPath() As String = NormalizedPath(fav.GetFavoriteFolderPathArray())
            ' Without includeSubfolders only favorites whose path has the same length as the
            ' prefix, that is those directly in the folder, are kept.
            If IsPathPrefix(pathArray, favPath) AndAlso (includeSubfolders OrElse favPath.Length = pathArray.Length) Then result.Add(fav)
        Next
        Return result
    End Function

    ''' <summary>
    ''' The favorite named name in the folder at pathArray, other than except.
    ''' </summary>
    Private Shared Function FindFavorite(ByVal pathArray() As String, ByVal name As String, ByVal except As RDPConnectionProperties) As RDPConnectionProperties
        For Each fav As RDPConnectionProperties In FavoritesIn(pathArray, False)
            ' The except argument lets an edited or renamed favorite keep its own name without
            ' clashing with itself.
            If fav IsNot except AndAlso SameName(fav.FavoriteName, name) Then Return fav
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Gives every favorite at or below oldPath the same place below newPath.
    ''' </summary>
    Private Shared Sub RebaseFavorites(ByVal oldPath() As String, ByVal newPath() As String)
        For Each fav As RDPConnectionProperties In FavoritesIn(oldPath, True)
            Dim favPath() As String = NormalizedPath(fav.GetFavoriteFolderPathArray())
            Dim moved As New List(Of String)(newPath)
            ' Copies the part of the old path below oldPath onto newPath. Example: oldPath
            ' {"F","A"}, newPath {"F","B","A"} and a favorite at {"F","A","C"} gives
            ' {"F","B","A","C"}.
            For i As Integer = oldPath.Length To favPath.Length - 1
                moved.Add(favPath(i))
            Next
            fav.SetFavoriteFolderPathArray(moved.ToArray)
        Next
    End Sub

    Private Shared Sub ReplaceInCollection(ByVal oldFav As RDPConnectionProperties, ByVal newFav As RDPConnectionProperties)
        Dim list As List(Of RDPConnectionProperties) = AppSettings.Favorites.Collection.FavoritesList
        ' The replacement keeps the old favorite's position; oldFav must be in the list, because
        ' an IndexOf of -1 makes the assignment throw.
        list(list.IndexOf(oldFav)) = newFav
    End Sub

    Private Sub SaveFavorites()
        Try
            AppSettings.Favorites.Save()
        Catch ex As Exception
            ' A failed save is only reported; the changes in memory stay, and the caller goes on
            ' to refresh the tree.
            MessageBox.Show("The favorites could not be saved. Details: " & ex.Message, "Manage Favorites", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub NameTaken(ByVal what As String, ByVal name As String)
        MessageBox.Show("A " & what & " named """ & name & """ already exists in this folder. Please choose another name.", "Manage Favorites", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

#End Region

#Region " Operations "

    ''' <summary>
    ''' Adds a folder below parent and selects it. Nothing when the name is empty or taken.
    ''' </summary>
    Friend Function AddFolder(ByVal parent As TreeNodeFolder, ByVal name As String) As TreeNodeFolder
        name = name.Trim
        ' The name is trimmed first, so a name of spaces alone adds nothing.
        If name = "" Then Return Nothing
        Dim parentFolder As FavoritesFolder = parent.GetFolderReference()
        Dim index As Integer = parentFolder.AddChild(name)
        ' A negative index from AddChild is taken to mean that the parent already has a folder of
        ' that name.
        If index < 0 Then
            NameTaken("folder", name)
            Return Nothing
        End If
        SaveFavorites()
        RefreshTree(parentFolder.Child(index))
        ' RefreshTree has just selected the new folder's node, so the selected node is returned as
        ' the new folder node.
        Return DirectCast(TreeViewFavorites.SelectedNode, TreeNodeFolder)
    End Function

    ''' <summary>
    ''' Adds fav to folder. False when the folder already holds a favorite of that name.
    ''' </summary>
    Friend Function AddFavorite(ByVal fav As RDPConnectionProperties, ByVal folder As FavoritesFolder) As Boolean
        ' The path is set before the name check, so a refused favorite already carries the folder;
        ' EditNewFavorite then retries with the same folder.
        fav.SetFavoriteFolderPathArray(folder.PathArray())
        If FindFavorite(folder.PathArray(), fav.FavoriteName, Nothing) IsNot Nothing Then
            NameTaken("favorite", fav.FavoriteName)
            Return False
        End If
        AppSettings.Favorites.Collection.Add(fav)
        SaveFavorites()
        RefreshTree(fav)
        Return True
    End Function

    ''' <summary>
    ''' Puts newFav (the edited copy) in oldFav's place and folder.
    ''' </summary>
    Friend Function ReplaceFavorite(ByVal oldFav As RDPConnectionProperties, ByVal newFav As RDPConnectionProperties) As Boolean
        ' The edited copy always stays in the old favorite's folder; the editor cannot move it.
        newFav.EncodedFavoriteFolderPath = oldFav.EncodedFavoriteFolderPath
        If FindFavorite(NormalizedPath(oldFav.GetFavoriteFolderPathArray()), newFav.FavoriteName, oldFav) IsNot Nothing Then
            NameTaken("favorite", newFav.FavoriteName)
            Return False
        End If
        ReplaceInCollection(oldFav, newFav)
        SaveFavorites()
        RefreshTree(newFav)
        Return True
    End Function

    ''' <summary>
    ''' Renames a folder (the favorites in and below it follow) or a favorite. The top folder
    ''' keeps its name.
    ''' </summary>
    Friend Function RenameNode(ByVal node As TreeNode, ByVal newName As String) As Boolean
        If newName Is Nothing OrElse node Is RootNode Then Return False
        newName = newName.Trim
        If newName = "" Then Return False
        If TypeOf node Is TreeNodeFolder Then
            Dim folder As FavoritesFolder = DirectCast(node, TreeNodeFolder).GetFolderReference()
            Dim parent As FavoritesFolder = folder.Parent()
            ' Only the siblings under the same parent are checked, skipping the folder itself, so
            ' changing just the case of a name is allowed.
            For Each sibling As FavoritesFolder In parent.Children
                If sibling IsNot folder AndAlso SameName(sibling.FolderName, newName) Then
                    NameTaken("folder", newName)
                    Return False
                End If
            Next
            ' The old path is taken before the name changes, because PathArray gives the path
            ' under the new name afterwards.
            Dim oldPath() As String = folder.PathArray()
            folder.FolderName = newName
            ' The parent's children are sorted again after the rename.
            parent.Children.Sort()
            RebaseFavorites(oldPath, folder.PathArray())
        Else
            Dim fav As RDPConnectionProperties = DirectCast(node.Tag, RDPConnectionProperties)
            If FindFavorite(NormalizedPath(fav.GetFavoriteFolderPathArray()), newName, fav) IsNot Nothing Then
                NameTaken("favorite", newName)
                Return False
            End If
            fav.FavoriteName = newName
        End If
        ' The node's text is set in place rather than by rebuilding the tree.
        node.Text = newName
        SaveFavorites()
        Return True
    End Function

    ''' <summary>
    ''' Moves a folder (with everything in it) or a favorite into the folder at targetPath.
    ''' </summary>
    Friend Function MoveNode(ByVal node As TreeNode, ByVal targetPath() As String) As Boolean
        If node Is Nothing OrElse node Is RootNode Then Return False
        targetPath = NormalizedPath(targetPath)
        Dim targetFolder As FavoritesFolder = EnsureFolder(targetPath)
        ' The target folder is created if missing, and targetPath is replaced by that folder's own
        ' PathArray, so the stored folder names are used.
        targetPath = targetFolder.PathArray()
        If TypeOf node Is TreeNodeFolder Then
            Dim folder As FavoritesFolder = DirectCast(node, TreeNodeFolder).GetFolderReference()
            Dim oldPath() As String = folder.PathArray()
            Dim parent As FavoritesFolder = folder.Parent()
            ' Moving a folder into the folder it is already in counts as done and changes nothing.
            If parent Is targetFolder Then Return True
            ' Example: moving {"F","A"} into {"F","A","B"} is refused, as is moving it into
            ' itself.
            If IsPathPrefix(oldPath, targetPath) Then
                MessageBox.Show("A folder cannot be moved into itself or one of its subfolders.", "Manage Favorites", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            For Each child As FavoritesFolder In targetFolder.Children
                If SameName(child.FolderName, folder.FolderName) Then
                    NameTaken("folder", folder.FolderName)
                    Return False
                End If
            Next
            ' The folder is taken out of its old parent before it is attached to the target, and
            ' the folder tree is prepared again afterwards.
            parent.RemoveChild(parent.ChildIndexOf(folder))
            ' AddChild makes a new folder of that name holding folder's subfolders.
            targetFolder.AddChild(folder)
            FavoritesFolder.RestoreParents(AppSettings.Favorites.Folders)
            Dim newPath As New List(Of String)(targetPath)
            newPath.Add(folder.FolderName)
            ' Favorites at and below the old path get the same places below the target plus the
            ' folder's name.
            RebaseFavorites(oldPath, newPath.ToArray)
            SaveFavorites()
            ' EnsureFolder finds the folder just attached, so that folder ends up selected after
            ' the rebuild.
            RefreshTree(EnsureFolder(newPath.ToArray))
        Else
            Dim fav As RDPConnectionProperties = DirectCast(node.Tag, RDPConnectionProperties)
            If FindFavorite(targetPath, fav.FavoriteName, fav) IsNot Nothing Then
                NameTaken("favorite", fav.FavoriteName)
                Return False
            End If
            fav.SetFavoriteFolderPathArray(targetPath)
            SaveFavorites()
            RefreshTree(fav)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Deletes a favorite, or a folder with its subfolders and every favorite in them.
    ''' </summary>
    Friend Sub DeleteNode(ByVal node As TreeNode)
        If node Is Nothing OrElse node Is RootNode Then Return
        ' The parent folder is read before deleting, so the rebuilt tree selects the folder that
        ' held the deleted node.
        Dim parentFolder As FavoritesFolder = DirectCast(node.Parent, TreeNodeFolder).GetFolderReference()
        If TypeOf node Is TreeNodeFolder Then
            Dim folder As FavoritesFolder = DirectCast(node, TreeNodeFolder).GetFolderReference()
            ' All favorites at and below the folder leave the collection before the folder itself
            ' is removed.
            For Each fav As RDPConnectionProperties In FavoritesIn(folder.PathArray(), True)
                AppSettings.Favorites.Collection.Remove(fav)
            Next
            parentFolder.RemoveChild(parentFolder.ChildIndexOf(folder))
        Else
            Dim fav As RDPConnectionProperties = DirectCast(node.Tag, RDPConnectionProperties)
            AppSettings.Favorites.Collection.Remove(fav)
        End If
        SaveFavorites()
        RefreshTree(parentFolder)
    End Sub

    ''' <summary>
    ''' Adds imported favorites, creating their folders. A favorite whose name is already taken in
    ''' its folder is skipped, replaces the old one, or asks, as mode says.
    ''' </summary>
    Friend Sub MergeImportedFavorites(ByVal imported As Favorites.Favorites, ByVal mode As Favorites.ImportFavorites.FavoriteOverwriteMode)
        ' Selected once the merge is done; when every import was skipped it stays Nothing and the
        ' tree selects the top node.
        Dim lastAdded As RDPConnectionProperties = Nothing
        For Each fav As RDPConnectionProperties In imported.FavoritesList
            ' Paths from another installation may name their top folder differently.
            Dim favPath() As String = CType(NormalizedPath(fav.GetFavoriteFolderPathArray()).Clone(), String())
            favPath(0) = RDPConnectionProperties.GetDefaultRootPath()(0)
            fav.SetFavoriteFolderPathArray(favPath)
            EnsureFolder(favPath)
            Dim existing As RDPConnectionProperties = FindFavorite(favPath, fav.FavoriteName, Nothing)
            If existing IsNot Nothing Then
                ' OverwriteOldFavorite replaces, AskEachTime asks the user, and any other mode
                ' skips the imported favorite.
                Dim replace As Boolean = (mode = Favorites.ImportFavorites.FavoriteOverwriteMode.OverwriteOldFavorite)
                If mode = Favorites.ImportFavorites.FavoriteOverwriteMode.AskEachTime Then
                    ' The folder is shown as elements 1 onward joined by "\": {"F","A","B"} shows
                    ' "A\B", and the top folder shows as empty.
                    replace = MessageBox.Show("A favorite named """ & fav.FavoriteName & """ already exists in the folder """ & String.Join("\", favPath, 1, favPath.Length - 1) & """. Replace it with the imported one?", "Import Favorites", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
                End If
                If Not replace Then Continue For
                ReplaceInCollection(existing, fav)
            Else
                AppSettings.Favorites.Collection.Add(fav)
            End If
            lastAdded = fav
        Next
        ' Saved once after the whole merge rather than after each favorite.
        SaveFavorites()
        RefreshTree(lastAdded)
    End Sub

    Private Sub EditNewFavorite(ByVal fav As RDPConnectionProperties, ByVal folder As FavoritesFolder)
        Do
            ' The editor is shown again with the last entered values until AddFavorite accepts the
            ' name; Cancel leaves without adding anything.
            Dim editor As New RDPPropertiesEditor(fav, True, False, True)
            editor.Text = "New Favorite"
            If editor.ShowDialog(Me) <> DialogResult.OK Then Return
            fav = editor.Properties(Nothing)
        Loop Until AddFavorite(fav, folder)
    End Sub

    Private Sub EditFavorite(ByVal node As TreeNode)
        Dim fav As RDPConnectionProperties = TryCast(node.Tag, RDPConnectionProperties)
        If fav Is Nothing Then Return
        Dim edited As RDPConnectionProperties = fav
        Do
            ' On a retry the editor opens with the previous edit, so the user's changes are kept
            ' while only the name needs correcting.
            Dim editor As New RDPPropertiesEditor(edited, True, False, True)
            editor.Text = "Edit Favorite - " & fav.FavoriteName
            If editor.ShowDialog(Me) <> DialogResult.OK Then Return
            edited = editor.Properties(fav)
        Loop Until ReplaceFavorite(fav, edited)
    End Sub

#End Region

#Region " Buttons and tree events "

    Private Sub ButtonNewFavorite_Click(sender As Object, e As EventArgs) Handles ButtonNewFavorite.Click
        ' A new favorite starts as a copy of the default connection settings with no server and no
        ' name.
        Dim fav As RDPConnectionProperties = AppSettings.Favorites.DefaultConnection.Duplicate()
        fav.ServerName = ""
        fav.FavoriteName = Nothing
        EditNewFavorite(fav, SelectedFolderNode().GetFolderReference())
    End Sub

    Private Sub ButtonNewFolder_Click(sender As Object, e As EventArgs) Handles ButtonNewFolder.Click
        Dim parent As TreeNodeFolder = SelectedFolderNode()
        Dim name As String = "New Folder"
        Dim n As Integer = 1
        ' Example: if "New Folder" exists the name becomes "New Folder (2)", and if that exists
        ' too, "New Folder (3)", and so on.
        Do While parent.GetFolderReference().Children.Exists(Function(f) SameName(f.FolderName, name))
            n += 1
            name = "New Folder (" & n & ")"
        Loop
        Dim node As TreeNodeFolder = AddFolder(parent, name)
        ' The new folder's label opens for editing at once; the result goes through AfterLabelEdit
        ' and RenameNode.
        If node IsNot Nothing Then node.BeginEdit()
    End Sub

    Private Sub ButtonEdit_Click(sender As Object, e As EventArgs) Handles ButtonEdit.Click
        If TreeViewFavorites.SelectedNode IsNot Nothing Then EditFavorite(TreeViewFavorites.SelectedNode)
    End Sub

    Private Sub ButtonRename_Click(sender As Object, e As EventArgs) Handles ButtonRename.Click
        Dim node As TreeNode = TreeViewFavorites.SelectedNode
        If node IsNot Nothing AndAlso node IsNot RootNode Then node.BeginEdit()
    End Sub

    Private Sub ButtonMove_Click(sender As Object, e As EventArgs) Handles ButtonMove.Click
        Dim node As TreeNode = TreeViewFavorites.SelectedNode
        If node Is Nothing OrElse node Is RootNode Then Return
        Dim picker As New ManageFavorites_Move
        picker.Text = "Move """ & node.Text & """ to Folder"
        ' The picker opens on the folder of the selected node.
        picker.SelectPath(SelectedFolderNode().GetFolderReference().PathArray())
        If picker.ShowDialog(Me) = DialogResult.OK Then MoveNode(node, picker.GetPathArray())
    End Sub

    Private Sub ButtonDelete_Click(sender As Object, e As EventArgs) Handles ButtonDelete.Click
        Dim node As TreeNode = TreeViewFavorites.SelectedNode
        If node Is Nothing OrElse node Is RootNode Then Return
        Dim question As String
        If TypeOf node Is TreeNodeFolder Then
            ' The count covers favorites in the folder and in all of its subfolders, as DeleteNode
            ' removes them all.
            Dim count As Integer = FavoritesIn(DirectCast(node, TreeNodeFolder).GetFolderReference().PathArray(), True).Count
            question = "Delete the folder """ & node.Text & """, its subfolders and the " & count & " favorite(s) in them?"
        Else
            question = "Delete the favorite """ & node.Text & """?"
        End If
        If MessageBox.Show(question, "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then DeleteNode(node)
    End Sub

    Private Sub ButtonImport_Click(sender As Object, e As EventArgs) Handles ButtonImport.Click
        Dim frm As New Favorites.ImportFavorites()
        ' The import dialog asks this form for the default connection and for a target folder
        ' through these two events.
        AddHandler frm.GetDefaultConnectionProperties, AddressOf Import_GetDefaultConnectionProperties
        AddHandler frm.SelectFavoriteFolder, AddressOf Import_SelectFavoriteFolder
        If frm.ShowDialog(Me) = DialogResult.OK Then MergeImportedFavorites(frm.FavoritesToImport, frm.OverwriteMode)
    End Sub

    Private Sub Import_GetDefaultConnectionProperties(sender As Object, e As Favorites.GetDefaultConnectionProperties_EventArgs)
        e.DefaultConnectionProperties = AppSettings.Favorites.DefaultConnection
    End Sub

    Private Sub Import_SelectFavoriteFolder(sender As Object, e As Favorites.SelectFavoriteFolder_EventArgs)
        Dim picker As New ManageFavorites_Move
        picker.Text = "Select Import Folder"
        picker.SelectPath(SelectedFolderNode().GetFolderReference().PathArray())
        If picker.ShowDialog(Me) = DialogResult.OK Then
            ' The picked folder is handed back in encoded form; closing the picker without OK
            ' cancels the request.
            e.EncodedFavoriteFolderPath = RDPConnectionProperties.EncodePathArray(picker.GetPathArray())
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub ButtonExport_Click(sender As Object, e As EventArgs) Handles ButtonExport.Click
        ' The second argument is the inverse of the group policy check DisablePasswordSaving.
        Dim frm As New Favorites.ExportFavorites(AppSettings.Favorites.Collection, Not Global.NorveTec.Windows.GroupPolicy.RemoteDesktopPolicyCheck.DisablePasswordSaving())
        frm.ShowDialog(Me)
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Close()
    End Sub

    Private Sub TreeViewFavorites_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeViewFavorites.AfterSelect
        UpdateButtons()
    End Sub

    Private Sub TreeViewFavorites_BeforeLabelEdit(sender As Object, e As NodeLabelEditEventArgs) Handles TreeViewFavorites.BeforeLabelEdit
        ' The top node cannot be renamed.
        e.CancelEdit = e.Node Is RootNode
    End Sub

    Private Sub TreeViewFavorites_AfterLabelEdit(sender As Object, e As NodeLabelEditEventArgs) Handles TreeViewFavorites.AfterLabelEdit
        ' Nothing: the edit was abandoned.
        If e.Label Is Nothing Then Return
        ' When RenameNode refuses the name, cancelling the edit makes the node keep its old label.
        e.CancelEdit = Not RenameNode(e.Node, e.Label)
    End Sub

    Private Sub TreeViewFavorites_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TreeViewFavorites.NodeMouseDoubleClick
        If TypeOf e.Node.Tag Is RDPConnectionProperties Then EditFavorite(e.Node)
    End Sub

    Private Sub TreeViewFavorites_KeyDown(sender As Object, e As KeyEventArgs) Handles TreeViewFavorites.KeyDown
        ' F2, Delete and Enter go through the button handlers, which check the selection
        ' themselves.
        Select Case e.KeyCode
            Case Keys.F2
                ButtonRename_Click(sender, e)
            Case Keys.Delete
                ButtonDelete_Click(sender, e)
            Case Keys.Enter
                ButtonEdit_Click(sender, e)
        End Select
    End Sub

#End Region

End Class
