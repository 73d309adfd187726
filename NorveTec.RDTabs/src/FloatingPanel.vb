Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.Favorites
Imports NorveTec.TabPanel

''' <summary>
''' A further tab window ("New Tab Window"): its own pane tree (PageGroupSplitter), a Favorites
''' menu and a Quick View of its tabs. The tab manager answers its splitter's requests; the window
''' closes when its last tab closes.
''' </summary>
Public Class FloatingPanel
    Inherits Form

    ''' <summary>
    ''' Tab manager that this window reports its closing to and that it asks which page is active
    ''' and where focus goes after Quick View closes.
    ''' </summary>
    Private ReadOnly _manager As RDTabPanelManager
    Private ReadOnly _splitter As PageGroupSplitter
    Private ReadOnly _menu As New MenuStrip
    Private ReadOnly _favoritesMenu As New ToolStripMenuItem("&Favorites")
    ''' <summary>
    ''' Quick View covers the splitter while it is open; its Enabled flag, not Visible, is what
    ''' ToggleQuickView and CloseThumbnailChooser test to tell whether it is open.
    ''' </summary>
    Private ReadOnly _quickView As New QuickView.ThumbnailChooser
    ''' <summary>
    ''' Pages whose group had its ActivePage cleared when Quick View opened; QuickView_Closing makes
    ''' each one active again and then empties the list.
    ''' </summary>
    Private ReadOnly _quickViewPages As New List(Of Page)
    Private _isActivated As Boolean = False
    ''' <summary>
    ''' Window state saved when full screen starts and put back when it ends, so leaving full screen
    ''' returns a normal window to normal and a maximized one to maximized.
    ''' </summary>
    Private _lastWindowState As FormWindowState = FormWindowState.Normal

    Public Sub New(ByVal manager As RDTabPanelManager, ByVal pgo As PageGroupOptions)
        _manager = manager
        Me.Text = "RD Tabs"
        Me.Icon = My.Resources.ApplicationLogo
        Me.StartPosition = FormStartPosition.WindowsDefaultLocation

        _splitter = New PageGroupSplitter(pgo)
        _splitter.Dock = DockStyle.Fill
        AddHandler _splitter.PageGroupSplitterIsEmpty, AddressOf Splitter_PageGroupSplitterIsEmpty

        _quickView.Dock = DockStyle.Fill
        _quickView.Visible = False
        _quickView.Enabled = False
        AddHandler _quickView.ThumbnailClicked, AddressOf QuickView_ThumbnailClicked
        AddHandler _quickView.Closing, AddressOf QuickView_Closing

        _menu.Items.Add(_favoritesMenu)
        Me.Controls.Add(_splitter)
        Me.Controls.Add(_quickView)
        ' The menu is added last so that, with docking laid out in reverse z-order, it takes the
        ' top edge before the two Fill controls share the rest.
        Me.Controls.Add(_menu)
        Me.MainMenuStrip = _menu
        RebuildFavoritesMenu()
    End Sub

    Public ReadOnly Property Splitter As PageGroupSplitter
        Get
            Return _splitter
        End Get
    End Property

    Public ReadOnly Property IsThisPanelActivated As Boolean
        Get
            Return _isActivated
        End Get
    End Property

    Protected Overrides Sub OnActivated(ByVal e As EventArgs)
        MyBase.OnActivated(e)
        _isActivated = True
        _splitter.SetFocusFromTopControl()
    End Sub

    Protected Overrides Sub OnDeactivate(ByVal e As EventArgs)
        MyBase.OnDeactivate(e)
        _isActivated = False
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        _manager.FloatingPanelClosed(Me)
        MyBase.OnFormClosed(e)
    End Sub

    Private Sub Splitter_PageGroupSplitterIsEmpty(ByVal sender As Object, ByVal e As EventArgs)
        ' The sender check keeps other splitters' events out; BeginInvoke defers Close until the
        ' splitter's own event call has returned.
        If sender Is _splitter Then BeginInvoke(New Action(AddressOf Close))
    End Sub

    Public Sub FullScreen(ByVal enabled As Boolean)
        If enabled Then
            _lastWindowState = WindowState
            FormBorderStyle = FormBorderStyle.None
            ' Passing through Normal makes the following Maximize take effect even when the window
            ' was already maximized, so it is sized again without a border.
            WindowState = FormWindowState.Normal
            WindowState = FormWindowState.Maximized
        Else
            FormBorderStyle = FormBorderStyle.Sizable
            WindowState = _lastWindowState
        End If
    End Sub

    ''' <summary>
    ''' The favorites, without folders; a chosen one opens as the main window's Favorites menu
    ''' opens it (in this window when one of its tabs is active).
    ''' </summary>
    Public Sub RebuildFavoritesMenu()
        For Each item As ToolStripItem In _favoritesMenu.DropDownItems
            ' Handlers come off before the items are cleared, so discarded items no longer call
            ' Favorite_Launch.
            If TypeOf item Is ToolStripMenuItem_Favorite Then RemoveHandler DirectCast(item, ToolStripMenuItem_Favorite).Click_LaunchFavorite, AddressOf Favorite_Launch
        Next
        _favoritesMenu.DropDownItems.Clear()
        ' With no favorites collection loaded, the menu is left empty.
        If AppSettings.Favorites.Collection Is Nothing Then Return
        For Each fav As RDPConnectionProperties In AppSettings.Favorites.Collection.SortedFavoritesList
            Dim item As New ToolStripMenuItem_Favorite(fav)
            AddHandler item.Click_LaunchFavorite, AddressOf Favorite_Launch
            _favoritesMenu.DropDownItems.Add(item)
        Next
    End Sub

    Private Sub Favorite_Launch(ByVal sender As Object, ByVal e As EventArgsLaunchFavorite)
        Dim mainForm As RDTabsMain = My.Application.MainFormReference
        ' Launching is left to the main window's handler; with no main form reference a click does
        ' nothing.
        If mainForm IsNot Nothing Then mainForm.FavoriteHandler_Launch(sender, e)
    End Sub

#Region "Quick View"
    Public Sub ToggleQuickView()
        If _quickView.Enabled Then
            CloseThumbnailChooser()
            Return
        End If
        _splitter.Enabled = False
        _quickView.ThumbnailSize = New Size(AppSettings.Settings.Properties.TabSelector_ThumbnailWidth, AppSettings.Settings.Properties.TabSelector_ThumbnailHeight)
        _quickView.Clear()
        _quickView.Enabled = True
        _quickView.Visible = True
        _quickView.BringToFront()
        _quickViewPages.Clear()
        Dim thumbnails As New List(Of QuickView.ThumbnailChooser.QuickViewPage)
        For Each p As Page In _splitter.PagesInThisPageGroupSplitterSortred
            If p.RDPRef IsNot Nothing Then
                If p.MyParentPageGroup IsNot Nothing Then
                    ' Only pages with a parent group are cleared and recorded for restoring; a
                    ' page without one still gets a thumbnail.
                    p.MyParentPageGroup.ActivePage = Nothing
                    _quickViewPages.Add(p)
                End If
                ' The thumbnail is marked active when the manager reports the page as its active
                ' one.
                thumbnails.Add(New QuickView.ThumbnailChooser.QuickViewPage(p, _manager.IsThisPageActive(p)))
            End If
        Next
        _quickView.AddThumbnails(thumbnails)
        _quickView.Focus()
    End Sub

    Public Sub CloseThumbnailChooser()
        If _quickView.Enabled Then
            _quickView.Clear()
            ' The closing handler is called directly, so closing from code and closing from Quick
            ' View run the same restore steps.
            QuickView_Closing(Me, EventArgs.Empty)
        End If
    End Sub

    Private Sub QuickView_Closing(ByVal sender As Object, ByVal e As EventArgs)
        _quickView.Enabled = False
        _quickView.Visible = False
        For Each p As Page In _quickViewPages
            p.SetMeAsActivePage()
        Next
        _quickViewPages.Clear()
        _splitter.Enabled = True
        _splitter.BringToFront()
        _manager.FocusToActivePage()
    End Sub

    Private Sub QuickView_ThumbnailClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As QuickView.ThumbnailItem = TryCast(sender, QuickView.ThumbnailItem)
        If item Is Nothing OrElse item.GetPage Is Nothing Then Return
        Dim p As Page = item.GetPage
        ' Closing first restores every recorded page and focus; the clicked page is then made
        ' active and focused last, so it ends up on top.
        CloseThumbnailChooser()
        p.Focus()
        p.SetMeAsActivePage()
        p.RaiseSetFocusToMeEvent()
    End Sub
#End Region
End Class
