Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.ConnectionProperties.Enums
Imports NorveTec.RDTabs.RDPControls
Imports NorveTec.TabPanel

''' <summary>
''' The tab area of the main window and the owner of every tab: the root PageGroupSplitter, the
''' detached tab windows (FloatingTab) and the extra tab windows (FloatingPanel). It creates the
''' tabs (an RDPControl in a Page), answers the requests of the splitters and of the RDPControls,
''' keeps closed RDPControls for reuse and knows which page is active across all windows.
''' </summary>
Public Class RDTabPanelManager
    Inherits UserControl

    ''' <summary>
    ''' At most this many closed RDPControls are kept for reuse; older ones are disposed.
    ''' </summary>
    Private Const MaxCachedTabs As Integer = 5

    ''' <summary>
    ''' Relayed only from the main window's splitter through RootSplitter_SplitStatusChanged;
    ''' splitters of extra tab windows are not relayed.
    ''' </summary>
    Public Event SplitStatusChanged(ByVal sender As Object, ByVal e As PageGroupSplitStatusChangedEventArgs)
    ''' <summary>
    ''' Raised only for the RDPControl of the active tab, so the Connection menu follows the tab
    ''' that last had the focus.
    ''' </summary>
    Public Event ConnectionMenuChanged(ByVal sender As Object, ByVal e As RDPControlEventArgs_ConnectionMenuChanged)
    ''' <summary>
    ''' Raised after the ManageFavorites dialog opened from a tab closes, whatever the dialog's
    ''' result.
    ''' </summary>
    Public Event UpdateFavoritesMenu(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised only while the active tab sits in the main window; title carries that page's Name,
    ''' and a value set by a handler is not read back.
    ''' </summary>
    Public Event MainWindowActiveTabChanged(ByVal sender As Object, ByRef title As String)

    ''' <summary>
    ''' WithEvents is what lets RootSplitter_SplitStatusChanged use a Handles clause; every other
    ''' splitter event of the root is wired by HookSplitter, as for the tab windows.
    ''' </summary>
    Private WithEvents _rootSplitter As PageGroupSplitter
    ''' <summary>
    ''' Each entry's splitter is hooked with HookSplitter; FloatingPanelClosed removes the entry and
    ''' unhooks it.
    ''' </summary>
    Private ReadOnly _floatingPanels As New List(Of FloatingPanel)
    ''' <summary>
    ''' The list order is the cycling order of StepFloatingTab, and SetFocusToFloatingTabs starts at
    ''' index 0.
    ''' </summary>
    Private ReadOnly _floatingTabs As New List(Of FloatingTab)
    ''' <summary>
    ''' First in, first out: CachePageControl enqueues, TakeRDPControl and the trimming loop dequeue
    ''' the oldest, and the count stays at or below MaxCachedTabs after each enqueue.
    ''' </summary>
    Private ReadOnly _tabCache As New ListQueue(Of RDPControl)
    ''' <summary>
    ''' Changed through SetActivePage, except that CachePageControl clears it when the closing tab
    ''' was the active one.
    ''' </summary>
    Private _activePage As Page = Nothing
    ''' <summary>
    ''' Only stored; the property setter does the work when the main window becomes the active one
    ''' again.
    ''' </summary>
    Private _isPrimaryPanelActivated As Boolean = False
    ''' <summary>
    ''' Shared, so the gateway warning is shown at most once per process, however many managers
    ''' exist.
    ''' </summary>
    Private Shared _gatewayWarningShown As Boolean = False

    Public Sub New()
        ' The root splitter takes the current new-tab-button side from the options, the same as
        ' every tab window's splitter.
        _rootSplitter = New PageGroupSplitter(NewPageGroupOptions())
        _rootSplitter.Dock = DockStyle.Fill
        Controls.Add(_rootSplitter)
        ' Hooking the root the same way as the tab windows' splitters lets one set of Splitter_
        ' handlers serve every window.
        HookSplitter(_rootSplitter)
    End Sub

#Region "Properties"
    Public ReadOnly Property PageGroupSplitter1 As PageGroupSplitter
        Get
            Return _rootSplitter
        End Get
    End Property

    Public Property IsPrimaryPanelActivated As Boolean
        Get
            Return _isPrimaryPanelActivated
        End Get
        Set(value As Boolean)
            _isPrimaryPanelActivated = value
            ' Coming back to the main window makes its own tab the active one again.
            If value AndAlso (_activePage Is Nothing OrElse Not _rootSplitter.PagesInThisPageGroupSplitter.Contains(_activePage)) Then
                ' The active tab is outside the root here, so FindFocusedPageGroup falls back to
                ' the root's first pane. Example: active tab in a detached window, main window
                ' re-activated: the first pane's active tab becomes the active page.
                Dim pg As PageGroup = FindFocusedPageGroup(_rootSplitter)
                If pg IsNot Nothing AndAlso pg.ActivePage IsNot Nothing Then SetActivePage(pg.ActivePage)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The tab that last had the focus, in the main window or in a detached window.
    ''' </summary>
    Public ReadOnly Property ActivePage As Page
        Get
            Return _activePage
        End Get
    End Property

    Public ReadOnly Property FloatingPanels As List(Of FloatingPanel)
        Get
            ' A new list is handed out so callers can close windows while looping; closing a
            ' window removes it from _floatingPanels.
            Return New List(Of FloatingPanel)(_floatingPanels)
        End Get
    End Property

    Public ReadOnly Property FloatingTabs As List(Of FloatingTab)
        Get
            ' A new list for the same reason: DockFloatingTab and FloatingPage_Closed remove
            ' entries from _floatingTabs.
            Return New List(Of FloatingTab)(_floatingTabs)
        End Get
    End Property

    Public ReadOnly Property ActiveFloatingTabPanel As FloatingPanel
        Get
            ' Returns the first tab window that reports itself activated, or Nothing when none
            ' does.
            For Each fp As FloatingPanel In _floatingPanels
                If fp.IsThisPanelActivated Then Return fp
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Every tab: the main window's, then each tab window's, then each detached tab.
    ''' </summary>
    Public ReadOnly Property OpenPages As List(Of Page)
        Get
            ' The main window's tabs come first; AddRange and Add append the tab windows' and the
            ' detached tabs' pages after them.
            Dim pages As List(Of Page) = _rootSplitter.PagesInThisPageGroupSplitter
            For Each fp As FloatingPanel In _floatingPanels
                pages.AddRange(fp.Splitter.PagesInThisPageGroupSplitter)
            Next
            For Each ft As FloatingTab In _floatingTabs
                ' A detached window whose page was already released contributes nothing.
                If ft.Page IsNot Nothing Then pages.Add(ft.Page)
            Next
            Return pages
        End Get
    End Property

    Public ReadOnly Property SortedOpenPagesArray As Page()
        Get
            Dim pages As List(Of Page) = OpenPages
            ' List.Sort without a comparer orders by Page's default comparison.
            pages.Sort()
            Return pages.ToArray()
        End Get
    End Property

    ''' <summary>
    ''' The tabs of the main window, sorted by name.
    ''' </summary>
    Public ReadOnly Property SortedOpenPagesInThisPanelArray As Page()
        Get
            ' Tab windows and detached tabs are left out; only the root splitter is asked.
            Return _rootSplitter.PagesInThisPageGroupSplitterSortred.ToArray()
        End Get
    End Property

    Public ReadOnly Property NumberOfOpenTabs As Integer
        Get
            ' Walks every window on each call, because OpenPages builds the list anew.
            Return OpenPages.Count
        End Get
    End Property

    Public ReadOnly Property NumberOfCachedTabs As Integer
        Get
            ' Between 0 and MaxCachedTabs closed RDPControls waiting to be reused.
            Return _tabCache.Count
        End Get
    End Property

    Public Function IsThisPageActive(ByVal p As Page) As Boolean
        ' The Nothing test keeps a Nothing argument from counting as active while no page is
        ' active.
        Return p IsNot Nothing AndAlso p Is _activePage
    End Function

    ''' <summary>
    ''' The number of tabs in the active tab's pane; a detached tab is alone in its window.
    ''' </summary>
    Public Function ActivePanePageCount() As Integer
        ' Example: the active tab sits in a pane with 3 tabs, so the result is 3; a detached tab
        ' has no pane and gives 1; no active tab gives 0.
        If _activePage Is Nothing Then Return 0
        If _activePage.MyParentPageGroup IsNot Nothing Then Return _activePage.MyParentPageGroup.Pages.Count
        Return 1
    End Function
#End Region

#Region "Creating tabs"
    ''' <summary>
    ''' Creates a tab for props (Nothing: a copy of the default connection properties). pg is the
    ''' pane to put it in; without one it goes to the first pane when inFirstPane is set, else to
    ''' the active tab's pane. An unbound tab is returned without a pane, for the caller to place.
    ''' isNewTab shows it as a new, unnamed connection.
    ''' </summary>
    Public Function CreateTab(ByVal pg As PageGroup, ByVal inFirstPane As Boolean, ByVal props As RDPConnectionProperties, ByVal autoConnect As Boolean, Optional ByVal unbound As Boolean = False, Optional ByVal isNewTab As Boolean = False) As Page
        If props Is Nothing Then
            ' The new properties are built from the default connection, and the tab is shown as a
            ' new, unnamed connection, whatever isNewTab was.
            props = New RDPConnectionProperties(AppSettings.Favorites.DefaultConnection)
            isNewTab = True
        End If

        ' A cached control from a closed tab is reused when there is one, else a new one is made.
        Dim rdp As RDPControl = TakeRDPControl()
        Dim page As New Page()
        rdp.Dock = DockStyle.Fill
        page.Controls.Add(rdp)
        ' RDPRef lets the manager and the panes reach the session from the page; PageOf goes the
        ' other way through Parent.
        page.RDPRef = rdp
        ' A reused control is still hooked from its previous tab, because CachePageControl does
        ' not unhook it; HookRDPControl unhooks first, so handlers are not doubled.
        HookRDPControl(rdp)
        rdp.AllowedToScreenCaptureOrChangeDisplayName = True
        ' Reset loads the properties into the control, whether it is new or reused.
        rdp.Reset(props, isNewTab)
        ' The RDP client version is recorded once, from the first tab created; later tabs find it
        ' set and skip this.
        If My.Application.RDPVersion = RDPVersionType.NotAvailable Then My.Application.RDPVersion = rdp.RDPVersion

        If Not unbound Then
            ' Example: inFirstPane False and the active tab is in a tab window's pane, so the new
            ' tab joins that pane; with no active tab, or one without a pane, it goes to the main
            ' window's first pane.
            If pg Is Nothing Then
                If Not inFirstPane AndAlso _activePage IsNot Nothing Then pg = _activePage.MyParentPageGroup
                If pg Is Nothing Then pg = FindFirstPageGroup()
            End If
            ' Placing the tab also makes it active and focuses it; unbound tabs skip both, so the
            ' caller does that.
            AddPageToGroup(pg, page)
        End If

        ' Every tab gets its own connection properties panel (the fields of the connect screen); a
        ' reused RDPControl lost its panel when its tab closed.
        rdp.AttachConnectionPropertiesControl(New ConnectionPropertiesControl())
        ' Connecting comes last, after the tab is placed and its connection properties panel is
        ' attached.
        If autoConnect Then rdp.CallConnect()
        Return page
    End Function

    Public Sub CreateTabAtRoot()
        ' Always the main window's first pane: a new, unnamed tab that does not connect.
        CreateTab(FindFirstPageGroup(), True, Nothing, False, False, True)
    End Sub

    ''' <summary>
    ''' The first pane of the main window (the top-left one).
    ''' </summary>
    Public Function FindFirstPageGroup() As PageGroup
        Return FindFirstPageGroup(_rootSplitter)
    End Function

    Private Shared Function FindFirstPageGroup(ByVal s As PageGroupSplitter) As PageGroup
        ' Only Panel1 is followed, so the recursion reaches the top-left pane; Nothing when Panel1
        ' is neither a pane nor a splitter.
        Dim panel As Object = s.GetPanel1()
        If TypeOf panel Is PageGroup Then Return DirectCast(panel, PageGroup)
        If TypeOf panel Is PageGroupSplitter Then Return FindFirstPageGroup(DirectCast(panel, PageGroupSplitter))
        Return Nothing
    End Function

    ''' <summary>
    ''' The pane that holds the active tab, else the first pane of s.
    ''' </summary>
    Private Function FindFocusedPageGroup(ByVal s As PageGroupSplitter) As PageGroup
        ' The Contains test keeps the active tab's pane from being returned for a splitter it does
        ' not belong to, e.g. a tab window's pane when the main window is asked.
        If _activePage IsNot Nothing AndAlso _activePage.MyParentPageGroup IsNot Nothing AndAlso s.PagesInThisPageGroupSplitter.Contains(_activePage) Then
            Return _activePage.MyParentPageGroup
        End If
        ' Example: the active tab is detached, so the root is asked for its first pane.
        Return FindFirstPageGroup(s)
    End Function

    ''' <summary>
    ''' New tabs go to the right end of the pane; with "new tabs on the left" they are moved to the
    ''' left end.
    ''' </summary>
    Private Sub AddPageToGroup(ByVal pg As PageGroup, ByVal page As Page)
        ' Without a pane the page is not added and not made active; CreateTab still returns it.
        If pg Is Nothing Then Return
        pg.AddPage(page, True)
        ' Example: pane [A, B] and new C gives [A, B, C]; re-adding A gives [B, C, A], then B
        ' gives [C, A, B], so C ends up first.
        If Not AppSettings.Settings.Properties.NewTabsOnRight Then
            For Each other As Page In pg.Pages
                If other IsNot page Then
                    ' Moving every older tab behind the new one leaves the new one first.
                    other.Close(False, False)
                    pg.AddPage(other, False)
                    other.UnClosePage()
                End If
            Next
            ' Re-adding the older tabs can change which tab the pane shows, so the new one is
            ' selected again.
            pg.ActivePage = page
        End If
        ' With the new tab active, the RaiseSetFocusToMeEvent call that follows moves the focus
        ' into it.
        SetActivePage(page)
        page.RaiseSetFocusToMeEvent()
    End Sub

    Private Function TakeRDPControl() As RDPControl
        If _tabCache.Count > 0 Then
            Dim rdp As RDPControl = _tabCache.Dequeue()
            ' A cached control's timers and session were paused when it was stored; they resume
            ' before reuse.
            rdp.ResumeTimersAndRDP()
            Return rdp
        End If
        Return New RDPControl(False, RDPVersionType.NotAvailable)
    End Function

    Private Sub SetActivePage(ByVal p As Page)
        ' Nothing and disposed pages are ignored, so a late focus event from a closed tab cannot
        ' become the active page.
        If p Is Nothing OrElse p.IsDisposed Then Return
        Dim changed As Boolean = p IsNot _activePage
        Dim old As Page = _activePage
        ' Set before RaiseConnectionMenuChanged: RDP_ConnectionMenuChanged passes the event on
        ' only when the sender is the active tab's control.
        _activePage = p
        If changed Then
            ' A pane draws its tab bold while painting: the panes of the old and the new tab repaint.
            If old IsNot Nothing AndAlso old.MyParentPageGroup IsNot Nothing Then old.MyParentPageGroup.Invalidate()
            If p.MyParentPageGroup IsNot Nothing Then p.MyParentPageGroup.Invalidate()
            If p.RDPRef IsNot Nothing Then p.RDPRef.RaiseConnectionMenuChanged()
            ' Only a change of tab updates the main window's title; focusing the same tab again
            ' does nothing more.
            RaiseTitleOfMainWindow()
        End If
    End Sub

    Private Sub RaiseTitleOfMainWindow()
        ' Tabs in tab windows or detached windows do not change the main window's title.
        If _activePage IsNot Nothing AndAlso _rootSplitter.PagesInThisPageGroupSplitter.Contains(_activePage) Then
            Dim title As String = _activePage.Name
            RaiseEvent MainWindowActiveTabChanged(Me, title)
        End If
    End Sub
#End Region

#Region "Detached tabs and tab windows"
    ''' <summary>
    ''' Opens a tab in a window of its own, sized as the options say.
    ''' </summary>
    Public Sub CreateNewFloatingTab(ByVal props As RDPConnectionProperties, ByVal autoConnect As Boolean, ByVal activate As Boolean)
        ' Created unbound and without connecting; the tab is put in its own window first, and the
        ' connection starts only after that.
        Dim page As Page = CreateTab(Nothing, False, props, False, True, props Is Nothing)
        ShowFloatingTab(page, activate)
        If autoConnect AndAlso page.RDPRef IsNot Nothing Then page.RDPRef.CallConnect()
    End Sub

    Private Function ShowFloatingTab(ByVal page As Page, ByVal activate As Boolean) As FloatingTab
        Dim ft As New FloatingTab(Me, page)
        ' Detached windows open at the default size from the options, not at the size of the tab
        ' they came from.
        ft.Size = New Size(AppSettings.Settings.Properties.DetachedTabDefaultWidth, AppSettings.Settings.Properties.DetachedTabDefaultHeight)
        ' Added to the list before Show, so focus events raised while the window opens find it
        ' through FindFloatingTab.
        _floatingTabs.Add(ft)
        ft.Show()
        If activate Then
            SetActivePage(page)
            page.RaiseSetFocusToMeEvent()
        End If
        Return ft
    End Function

    ''' <summary>
    ''' Opens a new tab window with one new tab.
    ''' </summary>
    Public Sub NewFloatingTabPanel()
        ' A tab window's splitter gets the same pane options and, through HookSplitter, the same
        ' handlers as the main window's.
        Dim fp As New FloatingPanel(Me, NewPageGroupOptions())
        fp.Size = New Size(AppSettings.Settings.Properties.DetachedTabDefaultWidth, AppSettings.Settings.Properties.DetachedTabDefaultHeight)
        HookSplitter(fp.Splitter)
        _floatingPanels.Add(fp)
        fp.Show()
        ' Every new tab window starts with one new, unnamed tab in its first pane.
        CreateTab(FindFirstPageGroup(fp.Splitter), False, Nothing, False, False, True)
    End Sub

    Friend Sub FloatingPanelClosed(ByVal fp As FloatingPanel)
        ' A window that is not tracked, or was already removed, is ignored, so a repeated call
        ' does nothing.
        If Not _floatingPanels.Remove(fp) Then Return
        ' Each tab of the window is closed before its splitter is unhooked, so the manager's close
        ' handlers still see those tabs.
        For Each p As Page In fp.Splitter.PagesInThisPageGroupSplitter
            p.Close(False, True)
        Next
        UnhookSplitter(fp.Splitter)
    End Sub

    Friend Sub HookFloatingPage(ByVal p As Page)
        ' A detached page has no splitter around it, so the page's own events are wired to the
        ' same handlers the splitters use.
        AddHandler p.Closing, AddressOf FloatingPage_Closing
        AddHandler p.Closed, AddressOf FloatingPage_Closed
        AddHandler p.FocusToThisPage, AddressOf Splitter_SetFocusToThisPage
        AddHandler p.PageReceivedFocus, AddressOf Splitter_PageReceivedFocus
        ' Both PageReceivedFocus and SetThisPageAsActive make the page the active one.
        AddHandler p.SetThisPageAsActive, AddressOf Splitter_PageReceivedFocus
        AddHandler p.RequestAppWindowSize, AddressOf Splitter_RequestAppWindowSize
    End Sub

    Friend Sub UnhookFloatingPage(ByVal p As Page)
        ' Removes exactly the handlers HookFloatingPage adds; the two lists must stay in step.
        RemoveHandler p.Closing, AddressOf FloatingPage_Closing
        RemoveHandler p.Closed, AddressOf FloatingPage_Closed
        RemoveHandler p.FocusToThisPage, AddressOf Splitter_SetFocusToThisPage
        RemoveHandler p.PageReceivedFocus, AddressOf Splitter_PageReceivedFocus
        RemoveHandler p.SetThisPageAsActive, AddressOf Splitter_PageReceivedFocus
        RemoveHandler p.RequestAppWindowSize, AddressOf Splitter_RequestAppWindowSize
    End Sub

    Private Sub FloatingPage_Closing(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
        ' The same confirmation as for a tab in a pane; the detached page has no pane, so the
        ' left-neighbour step is skipped.
        Splitter_CloseTab(sender, e)
    End Sub

    ''' <summary>
    ''' A detached tab closed itself (its close button or the disconnect option): its window goes.
    ''' </summary>
    Private Sub FloatingPage_Closed(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
        ' A tab being taken into a detached window raises Closed as a detach; it stays.
        If e.IsDetach Then Return
        ' The window is taken out of _floatingTabs before it closes, so it no longer takes part in
        ' cycling or lookups.
        Dim p As Page = DirectCast(sender, Page)
        Dim ft As FloatingTab = FindFloatingTab(p)
        UnhookFloatingPage(p)
        If ft IsNot Nothing Then
            _floatingTabs.Remove(ft)
            ft.ReleasePage()
            ft.Close()
        End If
        ' The page's session control goes to the cache, and the active page is cleared or replaced
        ' there.
        CachePageControl(p)
    End Sub

    Private Function FindFloatingTab(ByVal p As Page) As FloatingTab
        For Each ft As FloatingTab In _floatingTabs
            ' Returns the window showing p, or Nothing when p is in a pane.
            If ft.Page Is p Then Return ft
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Detaches the active tab into a window of its own, or puts a detached active tab back into
    ''' the active pane of the main window.
    ''' </summary>
    Public Sub ToggleDetachedDocked()
        Dim p As Page = _activePage
        ' Nothing happens when no tab is active.
        If p Is Nothing Then Return
        Dim ft As FloatingTab = FindFloatingTab(p)
        ' A detached tab is docked back; a tab in a pane asks its pane to detach it, which comes
        ' back as DetachTabRequested.
        If ft IsNot Nothing Then
            DockFloatingTab(ft)
        ElseIf p.MyParentPageGroup IsNot Nothing Then
            p.MyParentPageGroup.DetachToFloatingWindow(p)
        End If
    End Sub

    ''' <summary>
    ''' Moves a detached tab back into the main window's active (else first) pane.
    ''' </summary>
    Public Sub DockFloatingTab(ByVal ft As FloatingTab)
        Dim p As Page = ft.Page
        ' A window whose page was already released is left alone.
        If p Is Nothing Then Return
        _floatingTabs.Remove(ft)
        ' The page is unhooked before it joins a pane, whose splitter then delivers its events.
        UnhookFloatingPage(p)
        ft.ReleasePage()
        ft.Close()
        ' When the tab being docked is the active one it is not in the root, so it lands in the
        ' main window's first pane.
        AddPageToGroup(FindFocusedPageGroup(_rootSplitter), p)
        ' The main window is brought to the front after the detached window closes.
        FindForm()?.Activate()
    End Sub

    Public Sub MoveToNextFloatingTab()
        StepFloatingTab(1)
    End Sub

    Public Sub MoveToPreviousFloatingTab()
        StepFloatingTab(-1)
    End Sub

    Private Sub StepFloatingTab(ByVal direction As Integer)
        If _floatingTabs.Count = 0 Then Return
        Dim index As Integer = -1
        For i As Integer = 0 To _floatingTabs.Count - 1
            ' The loop does not stop at the first match, so if several windows report themselves
            ' active, the last one counts.
            If _floatingTabs(i).IsThisTabActivated Then index = i
        Next
        If index < 0 Then
            ' Example: no detached window is active, so stepping forward starts at the first and
            ' stepping back at the last.
            index = If(direction > 0, 0, _floatingTabs.Count - 1)
        Else
            ' Adding Count keeps the value non-negative before Mod. Example with 3 windows: from
            ' index 2 forward gives (2+1+3) Mod 3 = 0; from 0 back gives (0-1+3) Mod 3 = 2.
            index = (index + direction + _floatingTabs.Count) Mod _floatingTabs.Count
        End If
        ActivateFloatingTab(_floatingTabs(index))
    End Sub

    Private Sub ActivateFloatingTab(ByVal ft As FloatingTab)
        ' A minimized window is restored first; activating it alone would leave it minimized.
        If ft.WindowState = FormWindowState.Minimized Then ft.WindowState = FormWindowState.Normal
        ft.Activate()
        If ft.Page IsNot Nothing Then
            SetActivePage(ft.Page)
            ft.Page.RaiseSetFocusToMeEvent()
        End If
    End Sub

    Public Sub SetFocusToFloatingTabs()
        If _floatingTabs.Count > 0 Then
            ' The first detached tab is preferred; a tab window is only activated, and its tab
            ' becomes active through its own focus events.
            ActivateFloatingTab(_floatingTabs(0))
        ElseIf _floatingPanels.Count > 0 Then
            _floatingPanels(0).Activate()
        End If
    End Sub

    Public Sub SetFocusToDockedTabs()
        FindForm()?.Activate()
        ' The main window's pane with the active tab, else its first pane, supplies the tab that
        ' becomes active.
        Dim pg As PageGroup = FindFocusedPageGroup(_rootSplitter)
        If pg IsNot Nothing AndAlso pg.ActivePage IsNot Nothing Then SetActivePage(pg.ActivePage)
        FocusToActivePage()
    End Sub
#End Region

#Region "Commands on the active tab"
    Public Sub FocusToActivePage()
        ' Disposed pages are skipped, as the active page can outlive its tab until a new one is
        ' chosen.
        If _activePage Is Nothing OrElse _activePage.IsDisposed Then Return
        _activePage.Focus()
        _activePage.RaiseSetFocusToMeEvent()
    End Sub

    Public Sub MoveToNextTab()
        ' The page itself steps to its neighbour; nothing happens when no tab is active.
        If _activePage IsNot Nothing Then _activePage.MoveToNextPage()
    End Sub

    Public Sub MoveToPreviousTab()
        If _activePage IsNot Nothing Then _activePage.MoveToPreviousPage()
    End Sub

    Public Sub MoveToNextTabPane()
        If _activePage IsNot Nothing Then _activePage.MoveToNextPageGroup()
    End Sub

    Public Sub MoveToPreviousTabPane()
        If _activePage IsNot Nothing Then _activePage.MoveToPreviousPageGroup()
    End Sub

    Public Sub OpenActiveTabContextMenu()
        If _activePage IsNot Nothing Then _activePage.RaiseOpenContextMenuEvent()
    End Sub

    Public Sub OpenActiveTabPaneContextMenu()
        If _activePage IsNot Nothing Then _activePage.RaiseOpenPaneContextMenuEvent()
    End Sub

    Public Sub CaptureActiveTabScreenToClipboard()
        If _activePage IsNot Nothing AndAlso _activePage.RDPRef IsNot Nothing Then _activePage.RDPRef.CallScreenCapture()
    End Sub

    ''' <summary>
    ''' A wheel turn over a tab strip (p in screen coordinates) steps through that pane's tabs.
    ''' </summary>
    Public Function InformMouseWheel(ByVal delta As Integer, ByVal p As Point) As Boolean
        ' The main window's tab strips are tried first, then each tab window's; the first splitter
        ' that takes the turn ends the search. Detached tabs have no strip and are not asked.
        If _rootSplitter.InformMouseWheel(delta, p) Then Return True
        For Each fp As FloatingPanel In _floatingPanels
            If fp.Splitter.InformMouseWheel(delta, p) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Applies changed options: the new-tab button side and the tab titles.
    ''' </summary>
    Public Sub UpdateOptionsOnAllTabs()
        Dim useLeft As Boolean = AppSettings.Settings.Properties.UseLeftNewTabButton
        ' The option is read once and applied to every splitter.
        _rootSplitter.UseNewTabButtonLeft = useLeft
        For Each fp As FloatingPanel In _floatingPanels
            fp.Splitter.UseNewTabButtonLeft = useLeft
        Next
        For Each p As Page In OpenPages
            If p.RDPRef IsNot Nothing Then
                ' Each tab reloads its server list and recomputes its title, so title style and
                ' length options take effect at once.
                p.RDPRef.UpdateMRU()
                p.RDPRef.RaiseTitleBarChanged()
            End If
        Next
        RefreshAllTabPanels()
    End Sub

    Public Sub RefreshAllTabPanels()
        ' Invalidate(True) repaints the child panes as well.
        _rootSplitter.Invalidate(True)
        For Each fp As FloatingPanel In _floatingPanels
            fp.Splitter.Invalidate(True)
        Next
    End Sub

    ''' <summary>
    ''' Closes every tab in every window, after asking when the options say so.
    ''' </summary>
    Public Sub CloseAllTabs()
        ' The tabs are gathered before any closes, so closing does not change the list being
        ' walked.
        Dim pages As List(Of Page) = OpenPages
        If pages.Count = 0 Then Return
        If AppSettings.Settings.Properties.WarnBeforeClosingAllTabsEverywhere AndAlso
            MessageBox.Show("Are you sure you want to close all tabs in all tab windows?", "Close all tabs", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            Return
        End If
        For Each p As Page In pages
            p.Close(False, True)
        Next
        ' FloatingPanels hands out a new list, so windows can leave _floatingPanels while this
        ' loop runs.
        For Each fp As FloatingPanel In FloatingPanels
            fp.Close()
        Next
    End Sub

    ''' <summary>
    ''' Disposes the kept RDPControls of closed tabs.
    ''' </summary>
    Public Sub ClearTabCache()
        While _tabCache.Count > 0
            Dim rdp As RDPControl = _tabCache.Dequeue()
            ' Unhooked before Dispose so no handler of the manager stays attached to a disposed
            ' control.
            UnhookRDPControl(rdp)
            rdp.Dispose()
        End While
    End Sub

    ''' <summary>
    ''' A closed tab's RDPControl (already disconnected by the page) is taken out of the page and
    ''' kept for the next new tab.
    ''' </summary>
    Private Sub CachePageControl(ByVal p As Page)
        Dim rdp As RDPControl = p.RDPRef
        ' Cleared first; the check at the end then picks a new active tab.
        If _activePage Is p Then _activePage = Nothing
        If rdp Is Nothing Then Return
        ' Removing the control from the page keeps it out of the page's disposal, since a WinForms
        ' control disposes its child controls.
        If p.Controls.Contains(rdp) Then p.Controls.Remove(rdp)
        _tabCache.Enqueue(rdp)
        ' Example: a sixth closed control is enqueued, so the oldest of the six is unhooked and
        ' disposed, leaving five.
        While _tabCache.Count > MaxCachedTabs
            Dim oldest As RDPControl = _tabCache.Dequeue()
            UnhookRDPControl(oldest)
            oldest.Dispose()
        End While
        If _activePage Is Nothing Then
            ' A new active tab comes from the main window's first pane, even when the closed tab
            ' was in another window.
            Dim pg As PageGroup = FindFirstPageGroup()
            If pg IsNot Nothing AndAlso pg.ActivePage IsNot Nothing Then SetActivePage(pg.ActivePage)
        End If
    End Sub
#End Region

#Region "Splitter requests"
    Private Function NewPageGroupOptions() As PageGroupOptions
        Dim pgo As New PageGroupOptions()
        ' Every pane created from these options uses the current new-tab-button side.
        pgo.UseNewTabButtonOnLeft = AppSettings.Settings.Properties.UseLeftNewTabButton
        Return pgo
    End Function

    Friend Sub HookSplitter(ByVal s As PageGroupSplitter)
        ' Only the root and tab-window splitters are hooked here; detached pages use
        ' HookFloatingPage.
        AddHandler s.AddTabRequested, AddressOf Splitter_AddTabRequested
        AddHandler s.CloseTab, AddressOf Splitter_CloseTab
        AddHandler s.CloseAllTabs, AddressOf Splitter_CloseAllTabs
        AddHandler s.CloseAllTabsExceptActive, AddressOf Splitter_CloseAllTabsExceptActive
        AddHandler s.DetachTabRequested, AddressOf Splitter_DetachTabRequested
        AddHandler s.PageReceivedFocus, AddressOf Splitter_PageReceivedFocus
        AddHandler s.SetFocusToThisPage, AddressOf Splitter_SetFocusToThisPage
        AddHandler s.CheckActivePage, AddressOf Splitter_CheckActivePage
        AddHandler s.EnqueueTab, AddressOf Splitter_EnqueueTab
        AddHandler s.RequestUnboundTab, AddressOf Splitter_RequestUnboundTab
        AddHandler s.MayIMiddleClickClose, AddressOf Splitter_MayIMiddleClickClose
        AddHandler s.RequestAppWindowSize, AddressOf Splitter_RequestAppWindowSize
        AddHandler s.RequestPageGroupOptions, AddressOf Splitter_RequestPageGroupOptions
    End Sub

    Friend Sub UnhookSplitter(ByVal s As PageGroupSplitter)
        ' Removes exactly the handlers HookSplitter adds; the two lists must stay in step.
        RemoveHandler s.AddTabRequested, AddressOf Splitter_AddTabRequested
        RemoveHandler s.CloseTab, AddressOf Splitter_CloseTab
        RemoveHandler s.CloseAllTabs, AddressOf Splitter_CloseAllTabs
        RemoveHandler s.CloseAllTabsExceptActive, AddressOf Splitter_CloseAllTabsExceptActive
        RemoveHandler s.DetachTabRequested, AddressOf Splitter_DetachTabRequested
        RemoveHandler s.PageReceivedFocus, AddressOf Splitter_PageReceivedFocus
        RemoveHandler s.SetFocusToThisPage, AddressOf Splitter_SetFocusToThisPage
        RemoveHandler s.CheckActivePage, AddressOf Splitter_CheckActivePage
        RemoveHandler s.EnqueueTab, AddressOf Splitter_EnqueueTab
        RemoveHandler s.RequestUnboundTab, AddressOf Splitter_RequestUnboundTab
        RemoveHandler s.MayIMiddleClickClose, AddressOf Splitter_MayIMiddleClickClose
        RemoveHandler s.RequestAppWindowSize, AddressOf Splitter_RequestAppWindowSize
        RemoveHandler s.RequestPageGroupOptions, AddressOf Splitter_RequestPageGroupOptions
    End Sub

    Private Sub RootSplitter_SplitStatusChanged(ByVal sender As Object, ByVal e As PageGroupSplitStatusChangedEventArgs) Handles _rootSplitter.SplitStatusChanged
        ' The sender is replaced by the manager, so listeners do not depend on which splitter
        ' raised it.
        RaiseEvent SplitStatusChanged(Me, e)
    End Sub

    Private Sub Splitter_AddTabRequested(ByVal sender As Object, ByVal e As EventArgs)
        ' The requesting pane is the sender; if it is not a PageGroup, CreateTab falls back to the
        ' active tab's pane or the first pane.
        CreateTab(TryCast(sender, PageGroup), False, Nothing, False, False, True)
    End Sub

    ''' <summary>
    ''' A tab asks to close: a connected one is confirmed first when the options say so. When the
    ''' closing tab is the active one and focus should go left, its left neighbour is made active
    ''' before the pane picks the right one.
    ''' </summary>
    Private Sub Splitter_CloseTab(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
        Dim p As Page = e.ThisPage
        If p Is Nothing Then Return
        ' Only a connected tab is confirmed, and only with the option on.
        If AppSettings.Settings.Properties.WarnClosingTab AndAlso p.RDPRef IsNot Nothing AndAlso p.RDPRef.IsConnected Then
            If MessageBox.Show("This tab is connected to a remote computer. Are you sure you want to close it?", "Close tab", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                ' Cancel keeps the tab open.
                e.Cancel = True
                Return
            End If
        End If
        Dim pg As PageGroup = p.MyParentPageGroup
        If pg IsNot Nothing AndAlso pg.ActivePage Is p AndAlso Not AppSettings.Settings.Properties.OnTabCloseSwitchFocusToTheRight Then
            ' Example: pane [A, B, C], closing the active C with focus going left makes B active;
            ' closing A, at index 0, leaves the choice to the pane.
            Dim index As Integer = pg.GetRealIndex(p)
            If index > 0 Then pg.ActivePage = pg.Pages(index - 1)
        End If
    End Sub

    Private Sub Splitter_CloseAllTabs(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
        If AppSettings.Settings.Properties.WarnBeforeClosingAllTabsInATabPane AndAlso
            MessageBox.Show("Are you sure you want to close all tabs in this pane?", "Close all tabs in pane", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            ' Cancel keeps every tab of the pane.
            e.Cancel = True
        End If
    End Sub

    Private Sub Splitter_CloseAllTabsExceptActive(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
        If AppSettings.Settings.Properties.WarnBeforeClosingAllTabsExceptActiveTabInATabPane AndAlso
            MessageBox.Show("Are you sure you want to close all other tabs in this pane?", "Close other tabs", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            ' Cancel keeps the other tabs.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Takes the tab into a window of its own; the pane lets go of it afterwards.
    ''' </summary>
    Private Sub Splitter_DetachTabRequested(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
        If e.ThisPage Is Nothing Then Return
        ' The new window is activated, so the detached tab becomes the active page and gets the
        ' focus.
        ShowFloatingTab(e.ThisPage, True)
    End Sub

    Private Sub Splitter_PageReceivedFocus(ByVal sender As Object, ByVal e As EventArgs)
        ' A sender that is not a Page becomes Nothing, which SetActivePage ignores.
        SetActivePage(TryCast(sender, Page))
    End Sub

    Private Sub Splitter_SetFocusToThisPage(ByVal sender As Object, ByVal e As EventArgs)
        Dim p As Page = TryCast(sender, Page)
        If p Is Nothing Then Return
        SetActivePage(p)
        ' The session or its connection fields get the focus only when the control allows it.
        If p.RDPRef IsNot Nothing AndAlso p.RDPRef.AllowedToFocus Then p.RDPRef.FocusToTerminalOrConnectionProperties()
    End Sub

    Private Sub Splitter_CheckActivePage(ByVal sender As Object, ByVal e As CheckActivePageEventArgs)
        ' Panes ask this while painting, to draw the active tab bold; Nothing is never active.
        e.IsActive = e.ThisPage IsNot Nothing AndAlso e.ThisPage Is _activePage
    End Sub

    Private Sub Splitter_EnqueueTab(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
        ' The pane has closed the tab; its session control goes to the cache.
        If e.ThisPage IsNot Nothing Then CachePageControl(e.ThisPage)
    End Sub

    Private Sub Splitter_RequestUnboundTab(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
        ' A new, unnamed, unbound tab is returned through the event arguments for the splitter to
        ' place.
        e.ThisPage = CreateTab(Nothing, False, Nothing, False, True, True)
    End Sub

    Private Sub Splitter_MayIMiddleClickClose(ByVal sender As Object, ByVal e As YesOrNoEventArgs)
        ' The splitter closes a tab on middle click only when the option allows it.
        e.Yes = AppSettings.Settings.Properties.MiddleClickClosesTab
    End Sub

    ''' <summary>
    ''' The size a session that fits the application window takes: the client area of the window
    ''' the tab is in, and the part of it around the tab (menu bar, tab strip), which the session
    ''' leaves free.
    ''' </summary>
    Private Sub Splitter_RequestAppWindowSize(ByVal sender As Object, ByVal e As RDPControlEventArgs_RequestAppWindowSize)
        Dim c As Control = TryCast(sender, Control)
        ' The form the sender is in is used, so a detached or tab-window session measures its own
        ' window; else the main window.
        Dim f As Form = If(c IsNot Nothing, c.FindForm(), Nothing)
        If f Is Nothing Then f = FindForm()
        If f Is Nothing Then Return
        e.AppWindowSize = f.ClientSize
        ' The sender is a Page when it comes from a detached page, else a session control whose
        ' parent is the page.
        Dim p As Page = If(TypeOf sender Is Page, DirectCast(sender, Page), PageOf(sender))
        Dim inner As Control = If(p IsNot Nothing, CType(p, Control), Me)
        ' Example: client area 1280×800, page 1260×720, so OuterTabPanelSize is 20×80. Math.Max
        ' keeps it at 0 when the page is larger than the client area.
        e.OuterTabPanelSize = New Size(Math.Max(0, f.ClientSize.Width - inner.Width), Math.Max(0, f.ClientSize.Height - inner.Height))
    End Sub

    Private Sub Splitter_RequestPageGroupOptions(ByVal sender As Object, ByVal e As PageGroupOptionsEventArgs)
        ' A new options object is handed out for each request, read from the current settings.
        e.Options = NewPageGroupOptions()
    End Sub
#End Region

#Region "RDPControl requests"
    Private Sub HookRDPControl(ByVal rdp As RDPControl)
        ' Unhooking first makes hooking repeatable: a reused control ends up with one handler per
        ' event.
        UnhookRDPControl(rdp)
        AddHandler rdp.SaveToFavoritesClicked, AddressOf RDP_SaveToFavoritesClicked
        AddHandler rdp.ScreenCaptureClicked, AddressOf RDP_ScreenCaptureClicked
        AddHandler rdp.ScreenRegionCaptureClicked, AddressOf RDP_ScreenRegionCaptureClicked
        AddHandler rdp.AddToMRUServers, AddressOf RDP_AddToMRUServers
        AddHandler rdp.RequestCurrentMRUList, AddressOf RDP_RequestCurrentMRUList
        AddHandler rdp.ConnectionMenuChanged, AddressOf RDP_ConnectionMenuChanged
        AddHandler rdp.BadConnection, AddressOf RDP_BadConnection
        AddHandler rdp.CannotInitializeRDP, AddressOf RDP_CannotInitializeRDP
        AddHandler rdp.RequestTitleBarStyles, AddressOf RDP_RequestTitleBarStyles
        AddHandler rdp.RequestMiscApplicationSettings, AddressOf RDP_RequestMiscApplicationSettings
        AddHandler rdp.RequestScriptName, AddressOf RDP_RequestScriptName
        AddHandler rdp.RequestSelectScript, AddressOf RDP_RequestSelectScript
        AddHandler rdp.DoIHaveInputFocus, AddressOf RDP_DoIHaveInputFocus
        AddHandler rdp.TSGatewayDisableWarning, AddressOf RDP_TSGatewayDisableWarning
        AddHandler rdp.TitleBarChanged, AddressOf RDP_TitleBarChanged
    End Sub

    Private Sub UnhookRDPControl(ByVal rdp As RDPControl)
        ' Removes exactly the handlers HookRDPControl adds; the two lists must stay in step.
        RemoveHandler rdp.SaveToFavoritesClicked, AddressOf RDP_SaveToFavoritesClicked
        RemoveHandler rdp.ScreenCaptureClicked, AddressOf RDP_ScreenCaptureClicked
        RemoveHandler rdp.ScreenRegionCaptureClicked, AddressOf RDP_ScreenRegionCaptureClicked
        RemoveHandler rdp.AddToMRUServers, AddressOf RDP_AddToMRUServers
        RemoveHandler rdp.RequestCurrentMRUList, AddressOf RDP_RequestCurrentMRUList
        RemoveHandler rdp.ConnectionMenuChanged, AddressOf RDP_ConnectionMenuChanged
        RemoveHandler rdp.BadConnection, AddressOf RDP_BadConnection
        RemoveHandler rdp.CannotInitializeRDP, AddressOf RDP_CannotInitializeRDP
        RemoveHandler rdp.RequestTitleBarStyles, AddressOf RDP_RequestTitleBarStyles
        RemoveHandler rdp.RequestMiscApplicationSettings, AddressOf RDP_RequestMiscApplicationSettings
        RemoveHandler rdp.RequestScriptName, AddressOf RDP_RequestScriptName
        RemoveHandler rdp.RequestSelectScript, AddressOf RDP_RequestSelectScript
        RemoveHandler rdp.DoIHaveInputFocus, AddressOf RDP_DoIHaveInputFocus
        RemoveHandler rdp.TSGatewayDisableWarning, AddressOf RDP_TSGatewayDisableWarning
        RemoveHandler rdp.TitleBarChanged, AddressOf RDP_TitleBarChanged
    End Sub

    Private Function PageOf(ByVal rdp As Object) As Page
        Dim c As Control = TryCast(rdp, Control)
        ' Nothing when the sender is not a control or its parent is not a Page, e.g. a cached
        ' control already taken out of its page.
        Return If(c IsNot Nothing, TryCast(c.Parent, Page), Nothing)
    End Function

    Private Sub RDP_SaveToFavoritesClicked(ByVal sender As Object, ByVal e As RDPControlEventArgs_SaveToFavorites)
        ' The dialog works on a duplicate of the tab's properties; the password goes along only
        ' when one was given.
        Dim fav As RDPConnectionProperties = e.ConnectionProperties.Duplicate()
        If Not String.IsNullOrEmpty(e.Password) Then fav.SetPassword(e.Password)
        Dim frm As New ManageFavorites(fav)
        ' Modal; the favorites menu is refreshed after it closes, whether or not anything was
        ' saved.
        frm.ShowDialog()
        RaiseEvent UpdateFavoritesMenu(Me, EventArgs.Empty)
    End Sub

    Private Sub RDP_ScreenCaptureClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim p As Page = PageOf(sender)
        ' Copies a snapshot of the tab's page to the clipboard; nothing happens when the sender
        ' has no page.
        If p IsNot Nothing Then QuickView.RDPScreenCap.SnapshotToClipboard(p)
    End Sub

    ''' <summary>
    ''' The region selection overlay shows a snapshot of the tab; the user drags the region on it.
    ''' </summary>
    Private Sub RDP_ScreenRegionCaptureClicked(ByVal sender As Object, ByVal e As RDPControlEventArgs_RegionSelection)
        Dim p As Page = PageOf(sender)
        Dim overlay As RegionSelection = e.RegionSelectionControl
        If p Is Nothing OrElse overlay Is Nothing Then Return
        ' The overlay shows a still image of the tab, taken before it covers the page.
        overlay.BackgroundImage = QuickView.RDPScreenCap.GetSnapshotOfTabPane(p)
        overlay.Dock = DockStyle.Fill
        overlay.Visible = True
        overlay.BringToFront()
        overlay.Focus()
        ' Closing the overlay removes the focused control, so the focus goes back to its tab.
        AddHandler overlay.Disposed, Sub() p.RaiseSetFocusToMeEvent()
    End Sub

    Private Sub RDP_AddToMRUServers(ByVal sender As Object, ByVal e As RDPControlEventArgs_AddToMRUServers)
        If String.IsNullOrEmpty(e.ServerName) Then Return
        ' The server is added to the list and saved, and the new list is pushed to every open tab
        ' in every window.
        AppSettings.MRU.Servers.Add(e.ServerName)
        AppSettings.MRU.Save()
        For Each p As Page In OpenPages
            If p.RDPRef IsNot Nothing Then p.RDPRef.UpdateMRU(AppSettings.MRU.Servers.MRUList)
        Next
    End Sub

    Private Sub RDP_RequestCurrentMRUList(ByVal sender As Object, ByVal e As RDPControlEventArgs_RequestCurrentMRUList)
        ' The current list, as kept by the application settings.
        e.MRUList = AppSettings.MRU.Servers.MRUList
    End Sub

    Private Sub RDP_ConnectionMenuChanged(ByVal sender As Object, ByVal e As RDPControlEventArgs_ConnectionMenuChanged)
        ' Only the active tab decides what the Connection menu offers.
        If _activePage IsNot Nothing AndAlso _activePage.RDPRef Is sender Then RaiseEvent ConnectionMenuChanged(Me, e)
    End Sub

    Private Sub RDP_BadConnection(ByVal sender As Object, ByVal e As RDPControlEventArgs_BadConnection)
        ' A failed server is removed from the list only when the option is on and a name was
        ' reported.
        If AppSettings.Settings.Properties.RemoveServerFromMRUOnFailure AndAlso Not String.IsNullOrEmpty(e.ServerName) Then
            AppSettings.MRU.Servers.Remove(e.ServerName)
            AppSettings.MRU.Save()
        End If
    End Sub

    Private Sub RDP_CannotInitializeRDP(ByVal sender As Object, ByVal e As RDPControlEventArgs_CannotInitializeRDP)
        ' No exception gives an empty message, so only the fixed text is written.
        Dim message As String = If(e.ImmediateException IsNot Nothing, e.ImmediateException.Message, "")
        My.Application.ConsoleWriteLine("The Remote Desktop client could not be initialized. " & message, False)
    End Sub

    Private Sub RDP_RequestTitleBarStyles(ByVal sender As Object, ByVal e As RDPControlEventArgs_RequestTitleBarStyles)
        With AppSettings.Settings.Properties
            e.NewConnection = .DisplayNameNewConnection
            e.Connecting = .DisplayNameConnecting
            e.Connected = .DisplayNameConnected
            e.Disconnected = .DisplayNameDisconnected
            ' A MaxLength of 0 is sent when the option to limit tab title length is off.
            e.MaxLength = If(.LimitLengthOfTabTitle, .TabTitleLength, 0)
        End With
    End Sub

    Private Sub RDP_RequestMiscApplicationSettings(ByVal sender As Object, ByVal e As RDPControlEventArgs_RequestMiscApplicationSettings)
        With AppSettings.Settings.Properties
            e.RedialDelay = .RedialPauseInSeconds
            e.RedialTimes = .RedialRetryMax
            e.ReconnectionDelay = .ReconnectionPauseInSeconds
            e.ReconnectionTimes = .ReconnectionRetryMax
            ' The option picks between the client's own reconnection and the application's
            ' handler.
            e.AutoReconnectMode = If(.UseMicrosoftAutoReconnector, RDPControlEventArgs_RequestMiscApplicationSettings.AutoReconnectionModes.MicrosoftHandler, RDPControlEventArgs_RequestMiscApplicationSettings.AutoReconnectionModes.RDTabsHandler)
            e.AutomaticallyCloseOnDisconnection = .AutomaticallyCloseTabOnDisconnection
            e.MayIStealFocusAfterConnecting = .StealFocusAfterSuccessfullyConnecting
            ' PublicModeDisabled follows the option to cache connection properties.
            e.PublicModeDisabled = .CacheConnectionProperties
        End With
    End Sub

    Private Sub RDP_RequestScriptName(ByVal sender As Object, ByVal e As RDPControlEventArgs_RequestScriptName)
        If String.IsNullOrEmpty(e.ScriptFileName) Then Return
        Dim script As AppSettings.Scripts.ScriptFileItem = AppSettings.Scripts.GetScriptByFileName(e.ScriptFileName)
        ' The script name is left unchanged when the file has no name or no script matches it.
        If script IsNot Nothing Then e.ScriptName = script.Name
    End Sub

    Private Sub RDP_RequestSelectScript(ByVal sender As Object, ByVal e As RDPControlEventArgs_RequestSelectScript)
        Dim dialog As New PowerShell.SelectScriptDialog(True)
        ' Shown without an owner window; the event arguments are left unchanged when no script is
        ' picked.
        dialog.ShowDialog()
        If dialog.ScriptFileName IsNot Nothing Then
            e.ScriptFileName = dialog.ScriptFileName
            e.ScriptName = dialog.ScriptName
        End If
    End Sub

    ''' <summary>
    ''' A session has the input focus when it is the active tab and its window is the active one.
    ''' </summary>
    Private Sub RDP_DoIHaveInputFocus(ByVal sender As Object, ByVal e As RDPControlEventArgs_DoIHaveInputFocus)
        Dim p As Page = PageOf(sender)
        Dim f As Form = If(p IsNot Nothing, p.FindForm(), Nothing)
        ' Both tests are needed: the active tab's window may not be the foreground one, and a
        ' foreground window may show another tab.
        e.DoIHaveInputFocus = p IsNot Nothing AndAlso p Is _activePage AndAlso f IsNot Nothing AndAlso Form.ActiveForm Is f
    End Sub

    Private Sub RDP_TSGatewayDisableWarning(ByVal sender As Object, ByVal e As EventArgs)
        ' Every tab reports it, so the warning is shown once per run; the user may turn it off.
        If AppSettings.Settings.Properties.WarnTSGatewayDisabled AndAlso Not _gatewayWarningShown Then
            ' The flag is set before the message box opens, so any report handled after this
            ' point, even while the box is open, opens no second box.
            _gatewayWarningShown = True
            If MessageBox.Show("The Remote Desktop client on this computer does not support Remote Desktop Gateway, so connections through a gateway are not possible." & vbNewLine & vbNewLine & "Show this warning again?", "Remote Desktop Gateway not supported", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                ' Answering No turns the warning off in the saved settings for later runs.
                AppSettings.Settings.Properties.WarnTSGatewayDisabled = False
                AppSettings.Settings.Save()
            End If
        End If
    End Sub

    Private Sub RDP_TitleBarChanged(ByVal sender As Object, ByVal e As RDPControlEventArgs_TitleBarChanged)
        Dim p As Page = PageOf(sender)
        ' Title changes of tabs that are not active are ignored; RaiseTitleOfMainWindow also skips
        ' tabs outside the main window.
        If p IsNot Nothing AndAlso p Is _activePage Then RaiseTitleOfMainWindow()
    End Sub
#End Region

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Cached controls belong to no page, so disposing the manager's child controls would not
        ' reach them; they are disposed here.
        If disposing Then ClearTabCache()
        MyBase.Dispose(disposing)
    End Sub

End Class
