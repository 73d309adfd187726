' Models a tree of named favorite folders and a flat list of saved connection settings, both
' shaped for XmlSerializer, plus a menu item subclass that swaps its own selection away.
' FavoritesFolder nodes keep their children sorted and unique by case-insensitive name, build
' their path by walking parent links up to the root, and find a node by walking a path array down
' from the root. Parent links are not serialized, so after loading or cloning a tree
' RestoreParents must run from the root before PathArray returns full paths. Favorites wraps a
' list of RDPConnectionProperties that is either shared or duplicated on replacement, and its
' serialized list passes through a group policy password check.
Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports System.Windows.Forms

<XmlRootAttribute("FavoritesFolder")>
Public Class FavoritesFolder
    Implements IComparable, ICloneable

    ''' <summary>
    ''' Held only in a private field and exposed through the Parent function, so XmlSerializer does
    ''' not write it; a loaded tree has Nothing here until RestoreParents runs.
    ''' </summary>
    Private _parent As FavoritesFolder = Nothing
    Private _children As List(Of FavoritesFolder) = New List(Of FavoritesFolder)
    Private _folderName As String = ""

    ''' <summary>
    ''' Only records the parent link; the new folder is not added to myParent's children, which
    ''' AddChild does.
    ''' </summary>
    Public Sub New (ByVal myName As String, ByRef myParent As FavoritesFolder)
        _parent = myParent
        _folderName = myName
    End Sub

    ''' <summary>
    ''' A folder without a parent, such as the root.
    ''' </summary>
    Public Sub New (ByVal myName As String)
        _folderName = myName
    End Sub

    ''' <summary>
    ''' Does not insert newChild itself: a fresh folder with the same name is created under Me, and
    ''' newChild's subfolder references are then copied into it. Those subfolders keep their old
    ''' Parent until RestoreParents runs. A name clash returns -1 and copies nothing.
    ''' </summary>
    Public Function AddChild (ByRef newChild As FavoritesFolder) As Integer
        Dim index As Integer = Me.AddChild (newChild.FolderName)
        If index > -1 Then
            _children (index).Children = newChild.Children
        End If

        _children.Sort ()
        Return index
    End Function

    ''' <summary>
    ''' Duplicates are checked case-insensitively, but order comes from CompareTo, which is
    ''' case-sensitive. With children "Alpha" and "Gamma", adding "beta" sorts it between them under
    ''' the usual culture ordering and returns 1, while adding "ALPHA" returns -1.
    ''' </summary>
    Public Function AddChild (ByVal newFolderName As String) As Integer
        For index As Integer = 0 To ChildrenCount () - 1
            If newFolderName.ToUpper() = _children (index).FolderName.ToUpper () Then Return -1
        Next

        _children.Add (New FavoritesFolder (newFolderName, Me))
        _children.Sort()

        ' The index must be found again after sorting, because the new folder's position depends
        ' on its name.
        For index As Integer = 0 To ChildrenCount () - 1
            If newFolderName.ToUpper () = _children(index).FolderName.ToUpper () Then Return index
        Next
        Return -1
    End Function

    Public Sub RemoveChild (ByVal index As Integer)
        _children.RemoveAt(index)
    End Sub

    Public Function ChildIndexOf (ByRef myChild As FavoritesFolder) As Integer
        Return _children.IndexOf (myChild)
    End Function

    Public Function Child (ByVal index As Integer) As FavoritesFolder
        Return _children (index)
    End Function

    Public Function ChildrenCount () as Integer
        Return _children.Count
    End Function

    ''' <summary>
    ''' Doubles as getter and setter: passing a folder sets the parent, passing nothing only reads
    ''' it. Because Nothing is ignored, this call cannot clear an existing parent.
    ''' </summary>
    Public Function Parent (Optional ByRef newParent As FavoritesFolder = Nothing) As FavoritesFolder
        If newParent IsNot Nothing  Then
            _parent = newParent
        End If
        Return _parent
    End Function

    ''' <summary>
    ''' Each level inserts its own name at position 0 and then recurses to the parent, so the root
    ''' ends up first. For root "Favorites" &gt; "Work" &gt; "Servers", calling this on "Servers"
    ''' gives {"Favorites", "Work", "Servers"}. A list passed by the caller is filled in place, and
    ''' the arrays built at inner levels are discarded.
    ''' </summary>
    Public Function PathArray (Optional ByRef list As List(Of String) = Nothing) As String ()
        If list Is Nothing Then
            list = New List (Of String)()
        End If

        list.Insert (0, Me.FolderName)
        If Me.Parent () IsNot Nothing  Then Me.Parent ().PathArray (list)

        Dim pathParts (list.Count - 1) as String
        For index As Integer = 0 To pathParts.Length - 1
            pathParts (index) = list (index).ToString()
        Next

        Return pathParts
    End Function

    ''' <summary>
    ''' Matches one array element per depth, comparing names case-insensitively and starting with
    ''' curFolder against element index. The search is depth-first and returns the first full match.
    ''' Arrays with one element or fewer always give Nothing, so the root alone cannot be found this
    ''' way.
    ''' </summary>
    Public Shared Function GetFolderNodeFromPathArray (ByRef myPathArray As String (), ByRef curFolder As FavoritesFolder, Optional ByVal index As Integer = 0) As FavoritesFolder
        If curFolder Is Nothing OrElse _
            myPathArray Is Nothing OrElse _
            myPathArray.Length <= 1 OrElse _
            index < 0 OrElse _
            index >= myPathArray.Length OrElse _
            curFolder.FolderName.ToUpper() <> myPathArray (index).ToUpper() Then Return Nothing

        If index = myPathArray.Length - 1 Then
            Return curFolder
        Else
            For Each fol As FavoritesFolder In curFolder.Children ()
                Dim res As FavoritesFolder = GetFolderNodeFromPathArray (myPathArray, fol, index + 1)
                If res IsNot Nothing Then Return res
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Sets each child's parent to the folder that holds it, recursing through the whole subtree.
    ''' It must be called on the root after deserialization or after copying children between nodes.
    ''' </summary>
    Public Shared Sub RestoreParents (ByRef curFolder As FavoritesFolder)
        For Each fol As FavoritesFolder In curFolder.Children()
            fol.Parent (curFolder)

            RestoreParents (fol)
        Next
    End Sub

    ''' <summary>
    ''' Used by XmlSerializer and Clone.
    ''' </summary>
    Public Sub New ()
    End Sub

    <XmlArray ("Subfolders"), XmlArrayItem ("FavoritesFolder", Type:=GetType (FavoritesFolder))>
    Public Property Children() As List(Of FavoritesFolder)
        Get
            Return _children
        End Get
        Set (ByVal value As List(Of FavoritesFolder))
            ' The setter copies the element references into the existing list instead of replacing
            ' it, so later changes to value do not affect this folder.
            _children.Clear ()
            For Each fol As FavoritesFolder In value
                _children.Add (fol)
            Next
        End Set
    End Property

    <XmlElement ("FolderName")>
    Public Property FolderName() As String
        Get
            Return _folderName
        End Get

        Set (ByVal value As String)
            _folderName = value
        End Set
    End Property

    ''' <summary>
    ''' A null argument, a non-folder argument or a null name throws inside the Try and is reported
    ''' as equal (0). String.CompareTo is culture-sensitive and case-sensitive.
    ''' </summary>
    Public Function CompareTo(ByVal fol As Object) As Integer Implements IComparable.CompareTo
        Try
            Return Me.FolderName.CompareTo(CType(fol, FavoritesFolder).FolderName)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function Clone () As Object Implements System.ICloneable.Clone
        Return Clone (False)
    End Function

    ''' <summary>
    ''' Inner calls pass True so that RestoreParents runs only once, from the top-level clone, over
    ''' the whole copied tree. Children are added through AddChild, so the copy is re-sorted and
    ''' drops any case-insensitive duplicate names. The returned root has no parent.
    ''' </summary>
    Private Function Clone (ByVal skipParentRecalculation As Boolean) As Object
        Dim res As FavoritesFolder = New FavoritesFolder
        res._folderName = _folderName
        For Each fol As FavoritesFolder In _children
            res.AddChild (CType (fol.Clone (True), FavoritesFolder))
        Next

        If skipParentRecalculation = False Then
            FavoritesFolder.RestoreParents (res)
        End If

        Return res
    End Function
End Class


<XmlRootAttribute("Favorites")>
Public Class Favorites
    Implements ICloneable

    ''' <summary>
    ''' Order here is insertion order; SortedFavoritesList gives a sorted copy.
    ''' </summary>
    Private _favoritesList As List (Of NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties) = New List (Of NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties)

    Public Sub New ()
        Me.Clear()
    End Sub

    Public Sub New (ByVal favList As List (Of NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties), Optional ByVal cloneListMembers As Boolean = False)
        Me.Clear (favList, cloneListMembers)
    End Sub

    Public Sub New (ByVal favArray () As NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties, Optional ByVal cloneListMembers As Boolean = False)
        Me.Clear (favArray, cloneListMembers)
    End Sub

    Public Sub New (ByVal favs As Favorites, Optional ByVal cloneListMembers As Boolean = False)
        Me.Clear (favs, cloneListMembers)
    End Sub

    Public Sub Clear ()
        _favoritesList.Clear ()
    End Sub

    ''' <summary>
    ''' Replaces the contents. With cloneListMembers each element becomes its own Duplicate(True)
    ''' copy; without it the same objects are shared with favList.
    ''' </summary>
    Public Sub Clear (ByVal favList As List (Of NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties), Optional ByVal cloneListMembers As Boolean = False)
        _favoritesList.Clear()
        For Each fav As NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties In favList
            If cloneListMembers Then
                _favoritesList.Add (fav.Duplicate (True))
            Else
                _favoritesList.Add (fav)
            End If
        Next
    End Sub

    ''' <summary>
    ''' A Nothing array leaves the list empty instead of being enumerated.
    ''' </summary>
    Public Sub Clear (ByVal favArray () As NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties, Optional ByVal cloneListMembers As Boolean = False)
        _favoritesList.Clear()
        If favArray IsNot Nothing Then
            If cloneListMembers Then
                For Each fav As NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties In favArray
                    _favoritesList.Add (fav.Duplicate (True))
                Next
            Else
                _favoritesList.AddRange (favArray)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads favs through FavoritesList, so without cloning both instances hold the same connection
    ''' objects.
    ''' </summary>
    Public Sub Clear (ByVal favs As Favorites, Optional ByVal cloneListMembers As Boolean = False)
        Me.Clear (favs.FavoritesList, cloneListMembers)
    End Sub

    Public Function Count () As Integer
        Return _favoritesList.Count
    End Function

    Public Sub Add (ByVal newFav As NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties)
        _favoritesList.Add (newFav)
    End Sub

    Public Sub Remove (ByRef newFav As NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties)
        _favoritesList.Remove (newFav)
    End Sub

    Public Sub RemoveAt (ByVal index As Integer)
        _favoritesList.RemoveAt (index)
    End Sub

    Public Function Item (ByVal index As Integer) As NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties
        Return _favoritesList (index)
    End Function

    Public Function IndexOf (ByRef newFav As NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties) As Integer
        Return _favoritesList.IndexOf (newFav, 0)
    End Function

    Public Function IndexOf (ByRef newFav As NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties, ByVal startIndex As Integer) As Integer
        Return _favoritesList.IndexOf (newFav, startIndex)
    End Function

    Public Function IndexOf (ByRef newFav As NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties, ByVal startIndex As Integer, ByVal count As Integer) As Integer
        Return _favoritesList.IndexOf (newFav, startIndex, count)
    End Function

    ''' <summary>
    ''' The getter sorts a new list using the element type's default comparison, leaving the stored
    ''' order unchanged. The setter stores value in the given order without sorting or duplicating
    ''' it.
    ''' </summary>
    <XmlIgnore ()>
    Public Property SortedFavoritesList () As List (Of NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties)
        Get
            Dim res As List (Of NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties) = New List (Of NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties)
            For Each fav As NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties In _favoritesList
                res.Add (fav)
            Next
            res.Sort ()
            Return res
        End Get

        Set (ByVal value As List (Of NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties))
            Me.Clear (value)
        End Set
    End Property

    ''' <summary>
    ''' Excluded from XML; the serialized form goes through SavedSettingsFavoritesList. The getter
    ''' returns the live list, so edits to it change this instance.
    ''' </summary>
    <XmlIgnore()>
    Public Property FavoritesList () As List (Of NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties)
        Get
            Return _favoritesList
        End Get

        Set (ByVal value As List (Of NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties))
            Me.Clear (value)
        End Set
    End Property

    <XmlArray ("FavoritesList"), XmlArrayItem ("Favorite", Type:=GetType (NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties))>
    Public Property SavedSettingsFavoritesList () As List (Of NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties)
        Get
            ' When the policy check returns True, each stored connection gets SetPassword("").
            ' These are the same objects FavoritesList returns, not copies, so reading this
            ' property for serialization also changes the in-memory connections.
            If NorveTec.Windows.GroupPolicy.RemoteDesktopPolicyCheck.DisablePasswordSaving() Then
                For Each conn As NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties In _favoritesList
                    conn.SetPassword ("")
                Next
            End If
            Return _favoritesList
        End Get

        Set (ByVal value As List (Of NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties))
            ' Loaded connections get the same policy check right after they replace the contents.
            Me.Clear (value)
            If NorveTec.Windows.GroupPolicy.RemoteDesktopPolicyCheck.DisablePasswordSaving() Then
                For Each conn As NorveTec.RDTabs.ConnectionProperties.RDPConnectionProperties In _favoritesList
                    conn.SetPassword ("")
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every connection is copied with Duplicate(True), so the clone shares no connection objects
    ''' with this instance.
    ''' </summary>
    Public Function Clone () As Object Implements System.ICloneable.Clone
        Dim res As Favorites = New Favorites
        res.Clear (_favoritesList, True)
        Return res
    End Function
End Class

''' <summary>
''' Keeps the base Enabled flag False except while OnPaint runs, and reports itself as disabled to
''' callers.
''' </summary>
Friend Class ToolStripMenuItem_BlackEnabled
    Inherits ToolStripMenuItem

    Public Sub New ()
        MyBase.Enabled = False
    End Sub

    Protected Overrides Sub OnPaint (ByVal e As PaintEventArgs)
        ' Enabled is switched on only for the duration of painting and reset to False at the end
        ' of this method on both paths.
        MyBase.Enabled = True
        ' When the item is selected inside a ContextMenuStrip it is not painted. Instead,
        ' selection moves to the next item that can be selected, is enabled and is not a
        ' separator, wrapping from the last item to index 0.
        If MyBase.Selected AndAlso MyBase.GetCurrentParent () IsNot Nothing AndAlso MyBase.GetCurrentParent.GetType () Is GetType (System.Windows.Forms.ContextMenuStrip) Then
            Dim curIndex As Integer = CType (MyBase.GetCurrentParent (), System.Windows.Forms.ContextMenuStrip).Items.IndexOf (Me) + 1
            ' Caps the scan at 100 steps, so a menu with no other eligible item ends the loop. For
            ' example, in a three-item menu where this item is at index 2 and index 0 is a
            ' separator, the scan tries index 0 and then selects index 1.
            Dim loopCounter As Integer = 100
            Do
                If curIndex > CType (MyBase.GetCurrentParent (), System.Windows.Forms.ContextMenuStrip).Items.Count - 1 Then curIndex = 0
                If CType (MyBase.GetCurrentParent (), System.Windows.Forms.ContextMenuStrip).Items (curIndex).CanSelect AndAlso CType (MyBase.GetCurrentParent (), System.Windows.Forms.ContextMenuStrip).Items (curIndex).Enabled AndAlso CType (MyBase.GetCurrentParent (), System.Windows.Forms.ContextMenuStrip).Items (curIndex).GetType () IsNot GetType (System.Windows.Forms.ToolStripSeparator) Then
                    CType (MyBase.GetCurrentParent (), System.Windows.Forms.ContextMenuStrip).Items (curIndex).Select ()
                    Exit Do
                End If
                curIndex += 1
                loopCounter -= 1
            Loop Until loopCounter <= 0
        Else
            MyBase.OnPaint (e)
        End If

        MyBase.Enabled = False
    End Sub

    ''' <summary>
    ''' The getter forces the base flag to False before returning it, and the setter discards its
    ''' value, so code outside OnPaint always sees this item as disabled.
    ''' </summary>
    Public Shadows Property Enabled () As Boolean
        Get
            MyBase.Enabled = False
            Return MyBase.Enabled
        End Get

        Set (ByVal value As Boolean)
        End Set
    End Property
End Class
