Imports NorveTec.RDTabs.RDPControls
Imports NorveTec.RDTabs.Display

''' <summary>
''' One tab pane. The tab strip is painted along the top from each Page's tab data; below it an
''' inner Panel holds the pane's pages, all docked to fill it, only the active one shown.
''' </summary>
Public Class PageGroup
    Inherits UserControl

    ''' <summary>
    ''' Art the host sets once for every pane. Until then the close button draws Crossout and the
    ''' new-tab button draws a plus sign.
    ''' </summary>
    Public Shared TD_CloseIcon As Icon = Nothing
    Public Shared TD_AddIcon As Icon = Nothing

    ''' <summary>
    ''' Raised by RemovePage whenever the pane's last page leaves it, whether by a close or a
    ''' detach. For a close it comes after EnqueueTab.
    ''' </summary>
    Public Event LastPageRemoved(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' The page is the tab to move into the new pane. The pane menu's "New tab in new pane" items
    ''' pass Nothing instead, since no existing page is involved.
    ''' </summary>
    Public Event SplitPageGroupRequested(ByVal sender As Object, ByVal e As SplitPageGroupEventArgs)
    Public Event SetPageGroupFocus(ByVal sender As Object, ByVal e As EventArgs)
    Public Event RequestMoveToNextPageGroup(ByVal sender As Object, ByVal e As EventArgs)
    Public Event RequestMoveToPreviousPageGroup(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised by RemovePage only for a real close, after the page is already out of _pages and
    ''' PanelPages.
    ''' </summary>
    Public Event EnqueueTab(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
    Public Event AddTabRequested(ByVal sender As Object, ByVal e As EventArgs)
    Public Event CloseTab(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
    Public Event CloseAllTabs(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
    Public Event CloseAllTabsExceptActive(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
    Public Event DetachTabRequested(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
    Public Event PageReceivedFocus(ByVal sender As Object, ByVal e As EventArgs)
    Public Event SetFocusToThisPage(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised on every paint while a tab is active. The handler's IsActive decides whether the
    ''' active tab's title is drawn bold.
    ''' </summary>
    Public Event CheckActivePage(ByVal sender As Object, ByVal e As CheckActivePageEventArgs)
    ''' <summary>
    ''' A middle-click on a tab closes it only if the handler sets Yes.
    ''' </summary>
    Public Event MayIMiddleClickClose(ByVal sender As Object, ByVal e As YesOrNoEventArgs)
    Public Event RequestAppWindowSize(ByVal sender As Object, ByVal e As RDPControlEventArgs_RequestAppWindowSize)

    ''' <summary>
    ''' Owns both context menus, so disposing the pane disposes them too.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ' Page.MyParentPageGroup requires the pages' parent to be exactly a Panel inside a PageGroup.
    Private PanelPages As Panel
    Private WithEvents ContextMenuTab As ContextMenuStrip
    Private WithEvents ContextMenuPane As ContextMenuStrip

    ''' <summary>
    ''' The only record of tab order. PanelPages.Controls order plays no part; which page shows is
    ''' set through Visible and BringToFront in ActivePage.
    ''' </summary>
    Private ReadOnly _pages As New List(Of Page)
    ''' <summary>
    ''' Nothing when the pane is empty, or when ActivePage was set to Nothing to show every page.
    ''' </summary>
    Private _activePage As Page = Nothing
    Private _tabsVisible As Boolean = True
    ''' <summary>
    ''' Replaced in the constructor by PageGroupOptions.UseNewTabButtonOnLeft when options are
    ''' given.
    ''' </summary>
    Private _useNewTabButtonLeft As Boolean = True

    ' Tab strip layout, rebuilt by LayoutTabs before each paint and hit test.
    Private _firstVisibleTab As Integer = 0
    Private _tabsOverflow As Boolean = False
    Private _newTabRect As Rectangle = Rectangle.Empty
    Private _scrollLeftRect As Rectangle = Rectangle.Empty
    Private _scrollRightRect As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' Holds entries only for tabs that got a rectangle in the last LayoutTabs. OnPaint looks up
    ''' every visible tab here, so the two must come from the same layout pass.
    ''' </summary>
    Private ReadOnly _closeRects As New Dictionary(Of Page, Rectangle)

    ''' <summary>
    ''' (-1, -1) means the mouse is not over the strip, so no tab or button is drawn hovered.
    ''' </summary>
    Private _hoverPoint As New Point(-1, -1)
    ''' <summary>
    ''' Armed by a left press on a tab body. It is cleared on mouse up, when the page is removed, or
    ''' just before a drag starts, so one press starts at most one drag.
    ''' </summary>
    Private _mouseDownPage As Page = Nothing
    ''' <summary>
    ''' Set when the close button is pressed. The tab closes only if the release lands on the same
    ''' tab's close button.
    ''' </summary>
    Private _closeDownPage As Page = Nothing
    ''' <summary>
    ''' The tab the tab menu acts on. It is set by a right-click on a tab or by a keyboard request
    ''' for the active tab's menu.
    ''' </summary>
    Private _contextPage As Page = Nothing
    ''' <summary>
    ''' Insertion index into _pages under a tab being dragged over the strip, or -1 when no drop
    ''' marker is drawn.
    ''' </summary>
    Private _dropIndex As Integer = -1
    ''' <summary>
    ''' Shared by every pane and built on first use from the Dragging resource.
    ''' </summary>
    Private Shared _dragCursor As Cursor = Nothing

    ''' <summary>
    ''' Caps the measured title width. OnPaint cuts longer titles with an ellipsis.
    ''' </summary>
    Private Const TabMaxTextWidth As Integer = 180
    Private Const TabGap As Integer = 1

    ''' <summary>
    ''' pgo may be Nothing; the new-tab button then stays in the left corner.
    ''' </summary>
    Public Sub New(pgo As PageGroupOptions)
        components = New System.ComponentModel.Container()
        PanelPages = New Panel()
        PanelPages.Dock = DockStyle.Fill
        PanelPages.Name = "PanelPages"
        ContextMenuTab = New ContextMenuStrip(components)
        ' The item order matters: ContextMenuTab_Opening enables items by index, with 1 for "close
        ' others" and 6 to 9 for the four moves. The separators at 3 and 5 count as items.
        ContextMenuTab.Items.Add("&Close tab", Nothing, AddressOf MenuCloseTab_Click)
        ContextMenuTab.Items.Add("Close all &other tabs in this pane", Nothing, AddressOf MenuCloseOthers_Click)
        ContextMenuTab.Items.Add("Close &all tabs in this pane", Nothing, AddressOf MenuCloseAll_Click)
        ContextMenuTab.Items.Add(New ToolStripSeparator())
        ContextMenuTab.Items.Add("&Detach to floating window", Nothing, AddressOf MenuDetach_Click)
        ContextMenuTab.Items.Add(New ToolStripSeparator())
        ContextMenuTab.Items.Add("Move to new pane on the &right", Nothing, AddressOf MenuMoveRight_Click)
        ContextMenuTab.Items.Add("Move to new pane on the &left", Nothing, AddressOf MenuMoveLeft_Click)
        ContextMenuTab.Items.Add("Move to new pane a&bove", Nothing, AddressOf MenuMoveAbove_Click)
        ContextMenuTab.Items.Add("Move to new pane belo&w", Nothing, AddressOf MenuMoveBelow_Click)
        ContextMenuPane = New ContextMenuStrip(components)
        ContextMenuPane.Items.Add("&New tab", Nothing, AddressOf MenuNewTab_Click)
        ContextMenuPane.Items.Add(New ToolStripSeparator())
        ContextMenuPane.Items.Add("New tab in new pane on the &right", Nothing, AddressOf MenuNewRight_Click)
        ContextMenuPane.Items.Add("New tab in new pane on the &left", Nothing, AddressOf MenuNewLeft_Click)
        ContextMenuPane.Items.Add("New tab in new pane a&bove", Nothing, AddressOf MenuNewAbove_Click)
        ContextMenuPane.Items.Add("New tab in new pane belo&w", Nothing, AddressOf MenuNewBelow_Click)
        ContextMenuPane.Items.Add(New ToolStripSeparator())
        ContextMenuPane.Items.Add("Close &all tabs in this pane", Nothing, AddressOf MenuCloseAll_Click)

        Me.SuspendLayout()
        ' The strip is painted by hand. Double buffering avoids flicker, and ResizeRedraw repaints
        ' the whole control on resize so the strip is laid out again for the new width.
        Me.DoubleBuffered = True
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        ' Lets a tab dragged from this pane or another one be dropped on the strip.
        Me.AllowDrop = True
        Me.Name = "PageGroup"
        Me.Size = New Size(300, 200)
        Me.Controls.Add(PanelPages)
        If pgo IsNot Nothing Then _useNewTabButtonLeft = pgo.UseNewTabButtonOnLeft
        ' The top padding pushes the docked PanelPages below the painted strip. With no pages yet,
        ' this is the font height or 16, whichever is larger, plus 10.
        Me.Padding = New Padding(0, StripHeight, 0, 0)
        Me.ResumeLayout(False)
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#Region "Properties"
    ''' <summary>
    ''' The pages in tab order. A new list, so callers may close pages while walking it.
    ''' </summary>
    Public ReadOnly Property Pages As List(Of Page)
        Get
            Return New List(Of Page)(_pages)
        End Get
    End Property

    ''' <summary>
    ''' Shows only this page, in front of the pane, so the focus Mono hands back to the pane (after
    ''' a dialog or a snapshot) cannot reach a page behind it. Nothing shows every page and leaves
    ''' no tab active (the quick view does this before it takes its snapshots); a page of another
    ''' pane is ignored.
    ''' </summary>
    Public Property ActivePage As Page
        Get
            Return _activePage
        End Get
        Set(value As Page)
            ' Only pages of this pane can become active; any other value leaves everything
            ' unchanged.
            If value IsNot Nothing AndAlso Not _pages.Contains(value) Then Return
            _activePage = value
            For Each p In _pages
                ' With value Nothing, every page ends up visible.
                p.Visible = (value Is Nothing OrElse p Is value)
            Next
            If value IsNot Nothing Then
                value.BringToFront()
                ' Scrolls the strip so the newly active tab has a rectangle.
                EnsureTabVisible(value)
            End If
            InvalidateStrip()
        End Set
    End Property

    Public Property TabsVisible As Boolean
        Get
            Return _tabsVisible
        End Get
        Set(value As Boolean)
            _tabsVisible = value
            ' With the strip hidden, the padding drops to 0 so the pages fill the whole control.
            ' The full Invalidate repaints the area the strip used.
            Me.Padding = New Padding(0, If(value, StripHeight, 0), 0, 0)
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' True: the new-tab button sits in the strip's left corner (PageGroupOptions.UseNewTabButtonOnLeft,
    ''' the UseLeftNewTabButton setting). False: it is a small tab after the last tab.
    ''' </summary>
    Public Property UseNewTabButtonLeft As Boolean
        Get
            Return _useNewTabButtonLeft
        End Get
        Set(value As Boolean)
            _useNewTabButtonLeft = value
            InvalidateStrip()
        End Set
    End Property

    Private ReadOnly Property StripHeight As Integer
        Get
            ' Example: a font height of 13 with no page taller than 16 gives Max(16, 13) + 10 =
            ' 26. CloseSize is then 14, and LayoutTabs' buttons are 20 pixels.
            Return Math.Max(IconSize, Me.Font.Height) + 10
        End Get
    End Property

    Private ReadOnly Property IconSize As Integer
        Get
            ' Starts at 16 and grows to the largest MinTabHeight of any page. Adding a page can
            ' therefore make the strip taller.
            Dim h As Integer = 16
            For Each p In _pages
                h = Math.Max(h, p.MinTabHeight)
            Next
            Return h
        End Get
    End Property
#End Region

#Region "Adding, removing and moving pages"
    Public Sub AddPage(p As Page, activate As Boolean)
        InsertPage(p, _pages.Count, activate)
    End Sub

    Private Sub InsertPage(p As Page, index As Integer, activate As Boolean)
        ' A Nothing page, or one already in this pane, is ignored.
        If p Is Nothing OrElse _pages.Contains(p) Then Return
        ' An index past either end is clamped, so any value inserts somewhere valid.
        _pages.Insert(Math.Max(0, Math.Min(index, _pages.Count)), p)
        p.Dock = DockStyle.Fill
        PanelPages.Controls.Add(p)
        HookPage(p)
        ' The new page may raise IconSize and so StripHeight, which is why the padding is worked
        ' out again here.
        Me.Padding = New Padding(0, If(_tabsVisible, StripHeight, 0), 0, 0)
        ' A pane's first page always becomes active, even when activate is False.
        If activate OrElse _activePage Is Nothing Then
            ActivePage = p
        Else
            ' A background page stays hidden until its tab is chosen.
            p.Visible = False
            InvalidateStrip()
        End If
    End Sub

    ''' <summary>
    ''' Takes the page out of this pane. A closed page (not a detach) is handed to the host through
    ''' EnqueueTab before LastPageRemoved, which may make the splitter drop this pane.
    ''' </summary>
    Private Sub RemovePage(p As Page, e As TabCloseDetachEventArgs)
        Dim index As Integer = _pages.IndexOf(p)
        If index < 0 Then Return
        UnhookPage(p)
        _pages.RemoveAt(index)
        _closeRects.Remove(p)
        ' The page is removed from PanelPages only if it is still there, in case something else
        ' has already given it another parent.
        If p.Parent Is PanelPages Then PanelPages.Controls.Remove(p)
        If _mouseDownPage Is p Then _mouseDownPage = Nothing

        Dim wasActive As Boolean = (p Is _activePage)
        If wasActive Then
            _activePage = Nothing
            ' The tab that slides into the removed slot becomes active, or the new last tab if the
            ' last one was removed. Example: with A, B, C and active C (index 2) closed, Min(2, 1)
            ' = 1 selects B.
            If _pages.Count > 0 Then ActivePage = _pages(Math.Min(index, _pages.Count - 1))
        End If
        InvalidateStrip()

        If Not e.IsDetach Then
            RaiseEvent EnqueueTab(Me, e)
            ' Focus is handed on only after a real close of the active tab, not after a detach.
            If wasActive AndAlso _activePage IsNot Nothing Then RaiseEvent SetFocusToThisPage(_activePage, EventArgs.Empty)
        End If
        ' This can end the pane's life, so nothing that touches the pane follows it.
        If _pages.Count = 0 Then RaiseEvent LastPageRemoved(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Moves a page to position index of this pane, from this pane or another one.
    ''' </summary>
    Private Sub MovePage(p As Page, oldOwner As PageGroup, index As Integer)
        ' Reordering within the pane. Removing first shifts later indexes down by one, hence the
        ' adjustment below.
        If oldOwner Is Me Then
            Dim oldIndex As Integer = _pages.IndexOf(p)
            If oldIndex < 0 Then Return
            _pages.RemoveAt(oldIndex)
            ' Example: dragging A from A, B, C, D onto drop index 3 (before D) leaves B, C, D. The
            ' index becomes 2, giving B, C, A, D.
            If index > oldIndex Then index -= 1
            _pages.Insert(Math.Max(0, Math.Min(index, _pages.Count)), p)
            ActivePage = p
        Else
            ' A detach close takes the page out of its old pane without enqueueing its session.
            p.Close(False, False)
            ' The close has to come first. Once the page is hooked to this pane, its Closed event
            ' would also reach Page_Closed here and take it out again.
            InsertPage(p, index, True)
            p.UnClosePage()
        End If
        ' The pane focus is announced before the page focus, in the same order as Focus and
        ' StepActivePage.
        RaiseEvent SetPageGroupFocus(Me, EventArgs.Empty)
        RaiseEvent SetFocusToThisPage(p, EventArgs.Empty)
    End Sub

    Public Function GetRealIndex(p As Page) As Integer
        ' Returns -1 for a page that is not in this pane.
        Return _pages.IndexOf(p)
    End Function

    Public Sub NewTabAndPaneToTheRight(p As Page)
        ' Only raises the request; the handler creates and fills the new pane.
        RaiseEvent SplitPageGroupRequested(Me, New SplitPageGroupEventArgs(p, SplitPageGroupEventArgs.Direction.ToTheRight))
    End Sub

    Public Sub NewTabAndPaneToTheLeft(p As Page)
        RaiseEvent SplitPageGroupRequested(Me, New SplitPageGroupEventArgs(p, SplitPageGroupEventArgs.Direction.ToTheLeft))
    End Sub

    Public Sub NewTabAndPaneAbove(p As Page)
        RaiseEvent SplitPageGroupRequested(Me, New SplitPageGroupEventArgs(p, SplitPageGroupEventArgs.Direction.Above))
    End Sub

    Public Sub NewTabAndPaneBelow(p As Page)
        RaiseEvent SplitPageGroupRequested(Me, New SplitPageGroupEventArgs(p, SplitPageGroupEventArgs.Direction.Below))
    End Sub

    ''' <summary>
    ''' The host takes e.ThisPage into a floating window (or cancels) before the page leaves this
    ''' pane, while this pane's events still reach it.
    ''' </summary>
    Public Sub DetachToFloatingWindow(p As Page)
        If p Is Nothing OrElse Not _pages.Contains(p) Then Return
        Dim e As New TabCloseDetachEventArgs(p, True)
        ' The page is made visible before the host sees it, even if it was a background tab.
        p.Visible = True
        RaiseEvent DetachTabRequested(Me, e)
        If e.Cancel Then Return
        ' This is the same detach close MovePage uses. Through Page_Closed it reaches RemovePage,
        ' which then removes the page and raises LastPageRemoved if it was the only one.
        p.Close(False, False)
        p.UnClosePage()
    End Sub

    ''' <summary>
    ''' askFirst raises CloseAllTabs, whose handler may cancel. The pages then close without their
    ''' own Closing prompts.
    ''' </summary>
    Public Sub CloseAllTabsInThisPane(askFirst As Boolean)
        If askFirst Then
            ' The event carries the active page, which may be Nothing if the pane has no active
            ' tab.
            Dim e As New TabCloseDetachEventArgs(_activePage, False)
            RaiseEvent CloseAllTabs(Me, e)
            If e.Cancel Then Return
        End If
        ' Each Close reaches RemovePage through Page_Closed and shrinks _pages. Looping over a
        ' copy keeps the loop from walking a list that changes under it.
        For Each p In _pages.ToArray()
            p.Close(False, True)
        Next
    End Sub

    Public Sub CloseAllOtherTabsExceptActiveTabInThisPane()
        Dim e As New TabCloseDetachEventArgs(_activePage, False)
        RaiseEvent CloseAllTabsExceptActive(Me, e)
        If e.Cancel Then Return
        ' The same copy-first loop. The active page is compared by reference, so it survives even
        ' if others close around it.
        For Each p In _pages.ToArray()
            If p IsNot _activePage Then p.Close(False, True)
        Next
    End Sub
#End Region

#Region "Focus and navigation"
    ''' <summary>
    ''' Focuses the active page and tells the splitters and the host that this pane has the focus.
    ''' </summary>
    Public Overloads Sub Focus()
        RaiseEvent SetPageGroupFocus(Me, EventArgs.Empty)
        If _activePage IsNot Nothing Then
            _activePage.Focus()
            RaiseEvent SetFocusToThisPage(_activePage, EventArgs.Empty)
        Else
            ' With no pages, the pane control itself takes the focus.
            MyBase.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A wheel turn over this pane's tab strip (p in screen coordinates) steps through its tabs.
    ''' </summary>
    Public Function InformMouseWheel(delta As Integer, p As Point) As Boolean
        ' False tells the caller the wheel was not used here, so it can pass it on elsewhere.
        If Not _tabsVisible OrElse _pages.Count = 0 OrElse Not Me.Visible Then Return False
        ' The strip's rectangle is turned into screen coordinates because p is a screen point.
        If Not Me.RectangleToScreen(New Rectangle(0, 0, Me.Width, StripHeight)).Contains(p) Then Return False
        ' Wheel away from the user (positive delta) moves one tab left, toward the user one tab
        ' right; a zero delta changes nothing but still counts as handled.
        If delta > 0 Then
            StepActivePage(-1)
        ElseIf delta < 0 Then
            StepActivePage(1)
        End If
        Return True
    End Function

    Private Sub StepActivePage(direction As Integer)
        If _pages.Count = 0 Then Return
        Dim index As Integer = _pages.IndexOf(_activePage)
        ' Steps wrap around. Example: with 3 pages, active index 0 and direction -1, (0 - 1 + 3)
        ' Mod 3 = 2 selects the last tab. If the active page is not found, the first tab is
        ' chosen.
        If index < 0 Then index = 0 Else index = (index + direction + _pages.Count) Mod _pages.Count
        ActivePage = _pages(index)
        RaiseEvent SetPageGroupFocus(Me, EventArgs.Empty)
        RaiseEvent SetFocusToThisPage(_activePage, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The path for a click on a tab: it activates the page, then raises both focus events.
    ''' </summary>
    Private Sub ActivateFromUser(p As Page)
        ActivePage = p
        RaiseEvent SetPageGroupFocus(Me, EventArgs.Empty)
        RaiseEvent SetFocusToThisPage(p, EventArgs.Empty)
    End Sub
#End Region

#Region "Page events"
    ''' <summary>
    ''' Every handler added here must have a matching one in UnhookPage. Otherwise a page that left
    ''' this pane would keep driving it.
    ''' </summary>
    Private Sub HookPage(p As Page)
        AddHandler p.Closing, AddressOf Page_Closing
        AddHandler p.Closed, AddressOf Page_Closed
        AddHandler p.FocusToThisPage, AddressOf Page_FocusToThisPage
        AddHandler p.SetThisPageAsActive, AddressOf Page_SetThisPageAsActive
        AddHandler p.PageReceivedFocus, AddressOf Page_PageReceivedFocus
        AddHandler p.RedrawTabPanel, AddressOf Page_RedrawTabPanel
        AddHandler p.RequestMoveToNextPage, AddressOf Page_RequestMoveToNextPage
        AddHandler p.RequestMoveToPreviousPage, AddressOf Page_RequestMoveToPreviousPage
        AddHandler p.RequestMoveToNextPageGroup, AddressOf Page_RequestMoveToNextPageGroup
        AddHandler p.RequestMoveToPreviousPageGroup, AddressOf Page_RequestMoveToPreviousPageGroup
        AddHandler p.RequestOpenActiveTabContextMenu, AddressOf Page_RequestOpenActiveTabContextMenu
        AddHandler p.RequestOpenActiveTabPaneContextMenu, AddressOf Page_RequestOpenActiveTabPaneContextMenu
        AddHandler p.RequestAppWindowSize, AddressOf Page_RequestAppWindowSize
    End Sub

    Private Sub UnhookPage(p As Page)
        RemoveHandler p.Closing, AddressOf Page_Closing
        RemoveHandler p.Closed, AddressOf Page_Closed
        RemoveHandler p.FocusToThisPage, AddressOf Page_FocusToThisPage
        RemoveHandler p.SetThisPageAsActive, AddressOf Page_SetThisPageAsActive
        RemoveHandler p.PageReceivedFocus, AddressOf Page_PageReceivedFocus
        RemoveHandler p.RedrawTabPanel, AddressOf Page_RedrawTabPanel
        RemoveHandler p.RequestMoveToNextPage, AddressOf Page_RequestMoveToNextPage
        RemoveHandler p.RequestMoveToPreviousPage, AddressOf Page_RequestMoveToPreviousPage
        RemoveHandler p.RequestMoveToNextPageGroup, AddressOf Page_RequestMoveToNextPageGroup
        RemoveHandler p.RequestMoveToPreviousPageGroup, AddressOf Page_RequestMoveToPreviousPageGroup
        RemoveHandler p.RequestOpenActiveTabContextMenu, AddressOf Page_RequestOpenActiveTabContextMenu
        RemoveHandler p.RequestOpenActiveTabPaneContextMenu, AddressOf Page_RequestOpenActiveTabPaneContextMenu
        RemoveHandler p.RequestAppWindowSize, AddressOf Page_RequestAppWindowSize
    End Sub

    ''' <summary>
    ''' A page asking to close is passed to the host as CloseTab, whose handler may cancel.
    ''' </summary>
    Private Sub Page_Closing(sender As Object, e As TabCloseDetachEventArgs)
        RaiseEvent CloseTab(Me, e)
    End Sub

    Private Sub Page_Closed(sender As Object, e As TabCloseDetachEventArgs)
        ' Every close or detach of a page, including the bulk closes, removes it from the pane
        ' through this handler.
        RemovePage(DirectCast(sender, Page), e)
    End Sub

    Private Sub Page_FocusToThisPage(sender As Object, e As EventArgs)
        ActivePage = DirectCast(sender, Page)
        RaiseEvent SetPageGroupFocus(Me, EventArgs.Empty)
        RaiseEvent SetFocusToThisPage(sender, e)
    End Sub

    Private Sub Page_SetThisPageAsActive(sender As Object, e As EventArgs)
        ' Activates the page without raising any focus events.
        ActivePage = DirectCast(sender, Page)
    End Sub

    Private Sub Page_PageReceivedFocus(sender As Object, e As EventArgs)
        ' The guard skips a repeat ActivePage set, with its relayout and repaint, when focus lands
        ' on the tab that is already active.
        If sender IsNot _activePage Then ActivePage = DirectCast(sender, Page)
        RaiseEvent SetPageGroupFocus(Me, EventArgs.Empty)
        ' Forwarded with the page, not the pane, as sender.
        RaiseEvent PageReceivedFocus(sender, e)
    End Sub

    Private Sub Page_RedrawTabPanel(sender As Object, e As EventArgs)
        InvalidateStrip()
    End Sub

    Private Sub Page_RequestMoveToNextPage(sender As Object, e As EventArgs)
        StepActivePage(1)
    End Sub

    Private Sub Page_RequestMoveToPreviousPage(sender As Object, e As EventArgs)
        StepActivePage(-1)
    End Sub

    Private Sub Page_RequestMoveToNextPageGroup(sender As Object, e As EventArgs)
        ' Re-raised with the pane as sender, so the handler knows which pane to move away from.
        RaiseEvent RequestMoveToNextPageGroup(Me, e)
    End Sub

    Private Sub Page_RequestMoveToPreviousPageGroup(sender As Object, e As EventArgs)
        RaiseEvent RequestMoveToPreviousPageGroup(Me, e)
    End Sub

    Private Sub Page_RequestOpenActiveTabContextMenu(sender As Object, e As EventArgs)
        If _activePage Is Nothing Then Return
        _contextPage = _activePage
        ' Keyboard requests arrive without a paint, so the layout is refreshed to give the active
        ' tab a current TabHitRectangle.
        LayoutTabs()
        Dim r As Rectangle = _activePage.TabHitRectangle
        ' The menu opens under the active tab. It falls back to the control's corner when the
        ' strip is hidden or the tab is scrolled out of view.
        ContextMenuTab.Show(Me, If(_tabsVisible AndAlso Not r.IsEmpty, New Point(r.Left, r.Bottom), New Point(0, 0)))
    End Sub

    Private Sub Page_RequestOpenActiveTabPaneContextMenu(sender As Object, e As EventArgs)
        ' Opens just below the strip, or at the top when the strip is hidden.
        ContextMenuPane.Show(Me, New Point(0, If(_tabsVisible, StripHeight, 0)))
    End Sub

    Private Sub Page_RequestAppWindowSize(sender As Object, e As RDPControlEventArgs_RequestAppWindowSize)
        ' Passed on with the page as sender.
        RaiseEvent RequestAppWindowSize(sender, e)
    End Sub
#End Region

#Region "Context menus"
    Private Sub ContextMenuTab_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuTab.Opening
        ' Moving a pane's only tab to a new pane would leave this pane empty.
        For i As Integer = 6 To 9
            ContextMenuTab.Items(i).Enabled = _pages.Count > 1
        Next
        ' "Close all other tabs" has nothing to close when the pane holds one tab.
        ContextMenuTab.Items(1).Enabled = _pages.Count > 1
    End Sub

    Private Sub MenuCloseTab_Click(sender As Object, e As EventArgs)
        If _contextPage IsNot Nothing Then _contextPage.Close()
    End Sub

    Private Sub MenuCloseOthers_Click(sender As Object, e As EventArgs)
        ' The right-clicked tab is made active first, because the bulk close keeps only the active
        ' page.
        If _contextPage IsNot Nothing Then ActivePage = _contextPage
        CloseAllOtherTabsExceptActiveTabInThisPane()
    End Sub

    Private Sub MenuCloseAll_Click(sender As Object, e As EventArgs)
        CloseAllTabsInThisPane(True)
    End Sub

    Private Sub MenuDetach_Click(sender As Object, e As EventArgs)
        ' DetachToFloatingWindow returns at once when _contextPage is Nothing.
        DetachToFloatingWindow(_contextPage)
    End Sub

    Private Sub MenuMoveRight_Click(sender As Object, e As EventArgs)
        If _contextPage IsNot Nothing Then NewTabAndPaneToTheRight(_contextPage)
    End Sub

    Private Sub MenuMoveLeft_Click(sender As Object, e As EventArgs)
        If _contextPage IsNot Nothing Then NewTabAndPaneToTheLeft(_contextPage)
    End Sub

    Private Sub MenuMoveAbove_Click(sender As Object, e As EventArgs)
        If _contextPage IsNot Nothing Then NewTabAndPaneAbove(_contextPage)
    End Sub

    Private Sub MenuMoveBelow_Click(sender As Object, e As EventArgs)
        If _contextPage IsNot Nothing Then NewTabAndPaneBelow(_contextPage)
    End Sub

    Private Sub MenuNewTab_Click(sender As Object, e As EventArgs)
        RaiseEvent AddTabRequested(Me, EventArgs.Empty)
    End Sub

    Private Sub MenuNewRight_Click(sender As Object, e As EventArgs)
        ' Nothing as the page asks for a new tab rather than a move.
        NewTabAndPaneToTheRight(Nothing)
    End Sub

    Private Sub MenuNewLeft_Click(sender As Object, e As EventArgs)
        NewTabAndPaneToTheLeft(Nothing)
    End Sub

    Private Sub MenuNewAbove_Click(sender As Object, e As EventArgs)
        NewTabAndPaneAbove(Nothing)
    End Sub

    Private Sub MenuNewBelow_Click(sender As Object, e As EventArgs)
        NewTabAndPaneBelow(Nothing)
    End Sub
#End Region

#Region "Tab strip layout and painting"
    Private Sub InvalidateStrip()
        ' Repaints only the strip band, and nothing at all while the strip is hidden.
        If _tabsVisible Then Invalidate(New Rectangle(0, 0, Me.Width, StripHeight))
    End Sub

    Private Function TabWidth(p As Page) As Integer
        ' Example: a 16-pixel icon, a title measuring 100 and a 14-pixel close button give 6 + 16
        ' + 4 + 100 + 4 + 14 + 6 = 150.
        Dim textWidth As Integer = Math.Min(TabMaxTextWidth, TextRenderer.MeasureText(p.Name, Me.Font).Width)
        Return 6 + IconSize + 4 + textWidth + 4 + CloseSize + 6
    End Function

    Private ReadOnly Property CloseSize As Integer
        Get
            ' Example: a strip of 26 gives a 14-pixel close button.
            Return StripHeight - 12
        End Get
    End Property

    ''' <summary>
    ''' Sets each page's TabHitRectangle (empty for a tab scrolled out of view) and the button
    ''' rectangles. Scroll buttons appear only when the tabs do not fit.
    ''' </summary>
    Private Sub LayoutTabs()
        Dim h As Integer = StripHeight
        Dim buttonSize As Integer = h - 6
        Dim left As Integer = 2
        Dim right As Integer = Me.Width - 2
        _newTabRect = Rectangle.Empty
        _scrollLeftRect = Rectangle.Empty
        _scrollRightRect = Rectangle.Empty
        _closeRects.Clear()

        If _useNewTabButtonLeft Then
            ' A left-corner new-tab button takes the first buttonSize pixels plus a 4-pixel gap
            ' before the tabs.
            _newTabRect = New Rectangle(left, 3, buttonSize, buttonSize)
            left += buttonSize + 4
        End If

        Dim total As Integer = 0
        For Each p In _pages
            total += TabWidth(p) + TabGap
        Next
        ' A trailing new-tab button is counted as if it were one more tab.
        If Not _useNewTabButtonLeft Then total += buttonSize + 6
        ' Example: Width 400 with a left button gives left = 26 and right = 398. Three 150-pixel
        ' tabs need 453, which is more than 372, so the strip overflows.
        _tabsOverflow = total > right - left
        If _tabsOverflow Then
            _scrollRightRect = New Rectangle(right - buttonSize, 3, buttonSize, buttonSize)
            ' The scroll buttons sit at the right edge, in that example at 378 (right) and 356
            ' (left), and the tab area ends 4 pixels before them, at 352.
            _scrollLeftRect = New Rectangle(right - 2 * buttonSize - 2, 3, buttonSize, buttonSize)
            right = _scrollLeftRect.Left - 4
            If Not _useNewTabButtonLeft Then
                ' When the strip overflows, the trailing new-tab button is pinned just left of the
                ' scroll buttons instead of following the last tab.
                _newTabRect = New Rectangle(right - buttonSize - 4, 3, buttonSize + 4, h - 3)
                right = _newTabRect.Left - 2
            End If
        Else
            ' When everything fits, the strip cannot stay scrolled.
            _firstVisibleTab = 0
        End If
        ' Also keeps the value 0 for an empty pane, where Count - 1 is -1.
        _firstVisibleTab = Math.Max(0, Math.Min(_firstVisibleTab, _pages.Count - 1))

        Dim x As Integer = left
        Dim full As Boolean = False
        For i As Integer = 0 To _pages.Count - 1
            Dim p As Page = _pages(i)
            Dim w As Integer = TabWidth(p)
            ' Tabs before _firstVisibleTab are hidden. The first visible tab is always placed,
            ' clipped to the space left. Once a later tab does not fit, it and every tab after it
            ' are hidden. In the example, tab 0 covers 26 to 176, tab 1 covers 177 to 327, and tab
            ' 2 would end at 478, past 352, so it is hidden.
            If i < _firstVisibleTab OrElse full OrElse (x + w > right AndAlso i > _firstVisibleTab) Then
                p.TabHitRectangle = Rectangle.Empty
                If i >= _firstVisibleTab Then full = True
                Continue For
            End If
            p.TabHitRectangle = New Rectangle(x, 3, Math.Min(w, right - x), h - 3)
            Dim cs As Integer = CloseSize
            ' The close button is right-aligned 6 pixels inside the tab and centered in the tab's
            ' h - 3 height.
            _closeRects(p) = New Rectangle(p.TabHitRectangle.Right - 6 - cs, 3 + (h - 3 - cs) \ 2, cs, cs)
            x += w + TabGap
        Next
        If Not _useNewTabButtonLeft AndAlso Not _tabsOverflow Then
            ' Without overflow, the new-tab button follows the last tab directly.
            _newTabRect = New Rectangle(x, 3, buttonSize + 4, h - 3)
        End If
    End Sub

    Private Sub EnsureTabVisible(p As Page)
        Dim index As Integer = _pages.IndexOf(p)
        If index < 0 Then Return
        ' A tab to the left of the view becomes the first visible one.
        If index < _firstVisibleTab Then _firstVisibleTab = index
        LayoutTabs()
        ' A tab to the right is reached by scrolling one tab at a time. This ends at the latest
        ' when it is the first visible tab, which always gets a rectangle.
        While p.TabHitRectangle.IsEmpty AndAlso _firstVisibleTab < index
            _firstVisibleTab += 1
            LayoutTabs()
        End While
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        If Not _tabsVisible Then Return
        ' Painting works from a fresh layout, because the width, the pages or their titles may
        ' have changed since the last one.
        LayoutTabs()
        Dim g As Graphics = e.Graphics
        Dim h As Integer = StripHeight
        Using stripBrush As New SolidBrush(Themes.Control)
            g.FillRectangle(stripBrush, 0, 0, Me.Width, h)
        End Using
        g.DrawLine(SystemPens.ControlDark, 0, h - 1, Me.Width, h - 1)

        Dim activeInApp As Boolean = False
        If _activePage IsNot Nothing Then
            Dim ce As New CheckActivePageEventArgs(_activePage)
            RaiseEvent CheckActivePage(Me, ce)
            activeInApp = ce.IsActive
        End If

        For Each p In _pages
            Dim r As Rectangle = p.TabHitRectangle
            If r.IsEmpty Then Continue For
            Dim isActive As Boolean = p Is _activePage
            ' Active tabs use their own brush whatever the hover state; other tabs switch brush
            ' under the mouse.
            Dim brush As Brush = If(isActive, p.TabBrushActive, If(r.Contains(_hoverPoint), p.TabBrushHover, p.TabBrushNormal))
            ' The active tab is one pixel taller, so it covers the strip's bottom line and joins
            ' the page below. Inactive tabs stop above that line.
            Dim tabRect As New Rectangle(r.X, r.Y, r.Width, If(isActive, r.Height, r.Height - 1))
            g.FillRectangle(brush, tabRect)
            g.DrawLine(SystemPens.ControlDark, tabRect.Left, tabRect.Top, tabRect.Right - 1, tabRect.Top)
            g.DrawLine(SystemPens.ControlDark, tabRect.Left, tabRect.Top, tabRect.Left, r.Bottom - 1)
            g.DrawLine(SystemPens.ControlDark, tabRect.Right - 1, tabRect.Top, tabRect.Right - 1, r.Bottom - 1)

            Dim iconSz As Integer = IconSize
            Dim iconRect As New Rectangle(r.X + 6, r.Y + (r.Height - iconSz) \ 2, iconSz, iconSz)
            Dim icon As Icon = p.PageIcon
            If icon IsNot Nothing Then g.DrawIcon(icon, iconRect)

            ' Each tab that gets a rectangle from LayoutTabs has an entry here, so this lookup
            ' finds one for every tab drawn.
            Dim closeRect As Rectangle = _closeRects(p)
            ' The title gets the space between the icon and the close button.
            Dim textRect As New Rectangle(iconRect.Right + 4, r.Y, closeRect.Left - 4 - (iconRect.Right + 4), r.Height)
            Using f As New Font(Me.Font, If(isActive AndAlso activeInApp, FontStyle.Bold, FontStyle.Regular))
                TextRenderer.DrawText(g, p.Name, f, textRect, Themes.WindowText,
                    TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine)
            End Using

            ' The host's close icon is drawn only when the mouse is not over the button. Hovering,
            ' or having no icon set, shows the Crossout bitmap.
            If TD_CloseIcon IsNot Nothing AndAlso Not closeRect.Contains(_hoverPoint) Then
                g.DrawIcon(TD_CloseIcon, closeRect)
            Else
                Using crossout As Bitmap = My.Resources.Crossout
                    g.DrawImage(crossout, closeRect)
                End Using
            End If
        Next

        If Not _newTabRect.IsEmpty Then
            ' Only the trailing new-tab button gets its own tab background and border; the
            ' left-corner button is just its plus sign or icon.
            If Not _useNewTabButtonLeft Then
                g.FillRectangle(If(_newTabRect.Contains(_hoverPoint), SystemBrushes.ControlLight, SystemBrushes.Control), _newTabRect.X, _newTabRect.Y, _newTabRect.Width, _newTabRect.Height - 1)
                g.DrawRectangle(SystemPens.ControlDark, _newTabRect.X, _newTabRect.Y, _newTabRect.Width - 1, _newTabRect.Height - 1)
            End If
            ' Example: a trailing button of 24 by 23 gives a 19-pixel square plus, centered in it.
            Dim sz As Integer = Math.Min(_newTabRect.Width, _newTabRect.Height) - 4
            Dim plusRect As New Rectangle(_newTabRect.X + (_newTabRect.Width - sz) \ 2, _newTabRect.Y + (_newTabRect.Height - sz) \ 2, sz, sz)
            If TD_AddIcon IsNot Nothing Then
                g.DrawIcon(TD_AddIcon, plusRect)
            Else
                Using pen As New Pen(Themes.WindowText, 2)
                    g.DrawLine(pen, plusRect.Left + 2, plusRect.Top + sz \ 2, plusRect.Right - 2, plusRect.Top + sz \ 2)
                    g.DrawLine(pen, plusRect.Left + sz \ 2, plusRect.Top + 2, plusRect.Left + sz \ 2, plusRect.Bottom - 2)
                End Using
            End If
        End If

        If _tabsOverflow Then
            ' Each scroll button swaps to its _Open art while hovered.
            g.DrawIcon(If(_scrollLeftRect.Contains(_hoverPoint), My.Resources.ScrollLeft_Open, My.Resources.ScrollLeft), _scrollLeftRect)
            g.DrawIcon(If(_scrollRightRect.Contains(_hoverPoint), My.Resources.ScrollRight_Open, My.Resources.ScrollRight), _scrollRightRect)
        End If

        If _dropIndex >= 0 Then
            ' The drop marker is a vertical line at the edge where the dragged tab would land.
            Dim x As Integer = DropMarkerX(_dropIndex)
            Using pen As New Pen(Themes.WindowText, 2)
                g.DrawLine(pen, x, 2, x, h - 2)
            End Using
        End If
    End Sub

    Private Function TabIndexAt(pt As Point) As Page
        For Each p In _pages
            ' Hidden tabs have an empty rectangle, which contains no point, so only visible tabs
            ' can match.
            If p.TabHitRectangle.Contains(pt) Then Return p
        Next
        Return Nothing
    End Function
#End Region

#Region "Mouse"
    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Clicks below the strip belong to the pages and are ignored here.
        If Not _tabsVisible OrElse e.Y >= StripHeight Then Return
        LayoutTabs()
        Dim p As Page = TabIndexAt(e.Location)
        Select Case e.Button
            Case MouseButtons.Left
                If _tabsOverflow AndAlso _scrollLeftRect.Contains(e.Location) Then
                    ' Each click on the left scroll button reveals one more tab on the left,
                    ' stopping at the first.
                    _firstVisibleTab = Math.Max(0, _firstVisibleTab - 1)
                    InvalidateStrip()
                ElseIf _tabsOverflow AndAlso _scrollRightRect.Contains(e.Location) Then
                    ' Scroll on only while the last tab is still out of view.
                    If _pages.Count > 0 AndAlso _pages(_pages.Count - 1).TabHitRectangle.IsEmpty Then _firstVisibleTab += 1
                    InvalidateStrip()
                ElseIf _newTabRect.Contains(e.Location) Then
                    RaiseEvent AddTabRequested(Me, EventArgs.Empty)
                ElseIf p IsNot Nothing Then
                    If _closeRects.ContainsKey(p) AndAlso _closeRects(p).Contains(e.Location) Then
                        ' A press on the close button only arms it; OnMouseUp closes the tab.
                        _closeDownPage = p
                    Else
                        Dim dragSize As Size = SystemInformation.DragSize
                        ' The drag threshold is the system drag size, centered on the press point.
                        p.TabDragRectangle = New Rectangle(New Point(e.X - dragSize.Width \ 2, e.Y - dragSize.Height \ 2), dragSize)
                        _mouseDownPage = p
                        ' A tab activates on press, not on release.
                        ActivateFromUser(p)
                    End If
                End If
            Case MouseButtons.Right
                If p IsNot Nothing Then
                    _contextPage = p
                    ' A right-click opens the tab menu for that tab without activating it.
                    ContextMenuTab.Show(Me, e.Location)
                Else
                    ContextMenuPane.Show(Me, e.Location)
                End If
        End Select
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim oldHover As Point = _hoverPoint
        ' Hover is tracked only inside the strip, so moving over the pages clears it.
        _hoverPoint = If(e.Y < StripHeight, e.Location, New Point(-1, -1))
        If oldHover <> _hoverPoint Then InvalidateStrip()

        ' Dragging begins once the left button carries the mouse out of the threshold. The page is
        ' cleared first, so the same press cannot start a second drag.
        If e.Button = MouseButtons.Left AndAlso _mouseDownPage IsNot Nothing AndAlso Not _mouseDownPage.TabDragRectangle.Contains(e.Location) Then
            Dim p As Page = _mouseDownPage
            _mouseDownPage = Nothing
            Me.DoDragDrop(New PageDragDrop(p, Me), DragDropEffects.Move)
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        _mouseDownPage = Nothing
        ' Releasing below the strip (or with it hidden) cancels a pending close-button press.
        If Not _tabsVisible OrElse e.Y >= StripHeight Then
            _closeDownPage = Nothing
            Return
        End If
        LayoutTabs()
        Dim p As Page = TabIndexAt(e.Location)
        If e.Button = MouseButtons.Left Then
            ' The close button acts when pressed and released on the same tab's button.
            If p IsNot Nothing AndAlso p Is _closeDownPage AndAlso _closeRects(p).Contains(e.Location) Then p.Close()
            _closeDownPage = Nothing
        ElseIf e.Button = MouseButtons.Middle AndAlso p IsNot Nothing Then
            ' Middle-click closing needs the handler's Yes; with no handler, Yes stays at its
            ' default.
            Dim ask As New YesOrNoEventArgs()
            RaiseEvent MayIMiddleClickClose(Me, ask)
            If ask.Yes Then p.Close()
        End If
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        _hoverPoint = New Point(-1, -1)
        InvalidateStrip()
    End Sub
#End Region

#Region "Drag and drop of tabs"
    ''' <summary>
    ''' Returns the index of the first visible tab whose middle lies right of x. Hidden tabs are
    ''' skipped. Example: with tabs at 26 to 176 and 177 to 327, x = 100 gives 0, x = 200 gives 1
    ''' and x = 340 gives 2. With no visible tab, it returns Count.
    ''' </summary>
    Private Function DropIndexAt(x As Integer) As Integer
        Dim lastVisible As Integer = -1
        For i As Integer = 0 To _pages.Count - 1
            Dim r As Rectangle = _pages(i).TabHitRectangle
            If r.IsEmpty Then Continue For
            If x < r.Left + r.Width \ 2 Then Return i
            lastVisible = i
        Next
        Return If(lastVisible < 0, _pages.Count, lastVisible + 1)
    End Function

    Private Function DropMarkerX(index As Integer) As Integer
        ' Prefers the left edge of the tab at the index. Otherwise it uses the right edge of the
        ' nearest visible tab before it, and falls back to x = 2 when there is none.
        If index < _pages.Count AndAlso Not _pages(index).TabHitRectangle.IsEmpty Then Return _pages(index).TabHitRectangle.Left
        For i As Integer = Math.Min(index, _pages.Count) - 1 To 0 Step -1
            If Not _pages(i).TabHitRectangle.IsEmpty Then Return _pages(i).TabHitRectangle.Right
        Next
        Return 2
    End Function

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        Dim pt As Point = Me.PointToClient(New Point(e.X, e.Y))
        ' Only a PageDragDrop over the strip is accepted. Anything else, or a point below the
        ' strip, shows no effect and removes the marker.
        If _tabsVisible AndAlso pt.Y < StripHeight AndAlso e.Data.GetDataPresent(GetType(PageDragDrop)) Then
            e.Effect = DragDropEffects.Move
            LayoutTabs()
            Dim index As Integer = DropIndexAt(pt.X)
            ' The strip is repainted only when the insertion point changes, not on every mouse
            ' move.
            If index <> _dropIndex Then
                _dropIndex = index
                InvalidateStrip()
            End If
        Else
            e.Effect = DragDropEffects.None
            If _dropIndex >= 0 Then
                _dropIndex = -1
                InvalidateStrip()
            End If
        End If
    End Sub

    Protected Overrides Sub OnDragLeave(e As EventArgs)
        MyBase.OnDragLeave(e)
        _dropIndex = -1
        InvalidateStrip()
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' The index from the last OnDragOver is read before the marker is cleared. It is -1 when
        ' the drop did not land over the strip.
        Dim index As Integer = _dropIndex
        _dropIndex = -1
        InvalidateStrip()
        Dim data As PageDragDrop = TryCast(e.Data.GetData(GetType(PageDragDrop)), PageDragDrop)
        If data Is Nothing OrElse data.PageDragging Is Nothing OrElse index < 0 Then Return
        ' MovePage handles both a reorder within this pane and a move from another pane.
        MovePage(data.PageDragging, data.OldPageGroupOwner, index)
    End Sub

    ''' <summary>
    ''' While a tab is carried to a place that takes it, the cursor is the Dragging cursor.
    ''' </summary>
    Protected Overrides Sub OnGiveFeedback(e As GiveFeedbackEventArgs)
        MyBase.OnGiveFeedback(e)
        If e.Effect = DragDropEffects.Move Then
            ' Built once and shared by every pane.
            If _dragCursor Is Nothing Then _dragCursor = New Cursor(New IO.MemoryStream(My.Resources.Dragging))
            e.UseDefaultCursors = False
            Cursor.Current = _dragCursor
        Else
            ' Any other effect shows the system's usual no-drop cursors.
            e.UseDefaultCursors = True
        End If
    End Sub
#End Region

End Class
