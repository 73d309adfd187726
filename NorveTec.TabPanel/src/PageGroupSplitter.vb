' Arranges tab page groups into a binary tree of split panes: each splitter wraps one split
' container whose Panel1 and Panel2 hold either a PageGroup or a nested splitter, and a split
' gives each group its own child splitter. When a group asks to split, its unsplit splitter
' replaces its content with two new child splitters. When a group loses its last page, its
' splitter reports itself empty and the parent hoists the surviving side up one level. Tab events
' from any depth are re-raised unchanged by each level until they reach the root's listeners. A
' per-level flag records which side last held focus: focus requests climb to the root through the
' parent chain, then descend along those flags, and next/previous moves force sides to reach the
' neighbouring group.
Option Strict On
Option Explicit On

''' <summary>
''' Instances nest inside one another through TabPanelSplitContainerMain; the parent-chain walks
''' below assume that container is a direct child of this control.
''' </summary>
Public Class PageGroupSplitter

#Region "Constructors, Destructors, and Related Methods"

    ''' <summary>
    ''' Starts unsplit with a fresh group built from the given options in Panel1; IsSplit keeps its
    ''' default False without running the setter, so Panel2Collapsed is not touched here.
    ''' </summary>
    Public Sub New(pgo As PageGroupOptions)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetPanel1(New PageGroup(pgo))
        ' Centres on the size InitializeComponent left, as the control is not yet in any parent.
        CenterSplitter()
    End Sub

    ''' <summary>
    ''' Wraps an existing group, and SetPanel1 subscribes this splitter to its events; Nothing makes
    ''' SetPanel1 fall back to promoting Panel2's content, so Panel1 ends up without a group unless
    ''' Panel2 held one.
    ''' </summary>
    Public Sub New(p1 As PageGroup)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetPanel1(p1)
        CenterSplitter()
    End Sub

    ''' <summary>
    ''' Builds a split node directly from two child splitters. Setting IsSplit first changes it from
    ''' False to True, so Panel2 is uncollapsed before the panels are filled. Orientation is set
    ''' after filling, and the bar is centred last so the distance is taken along the final axis.
    ''' </summary>
    Public Sub New(ps1 As PageGroupSplitter, ps2 As PageGroupSplitter, Optional dir As Orientation = Orientation.Vertical)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        IsSplit = True
        SetPanel1(ps1)
        SetPanel2(ps2)
        TabPanelSplitContainerMain.Orientation = dir
        CenterSplitter()
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Puts the bar at the middle of the axis the panels divide: height when Horizontal (panels
    ''' stacked), width when Vertical (side by side). Half is rounded away from zero, then 2 is
    ''' subtracted: width 801 gives 400.5, rounded to 401, distance 399; width 800 gives 398. It
    ''' reads the current size, so calling it before the control has its final size centres on the
    ''' old size.
    ''' </summary>
    Public Sub CenterSplitter()
        If TabPanelSplitContainerMain.Orientation = Orientation.Horizontal Then
            TabPanelSplitContainerMain.SplitterDistance = CInt((Math.Round((TabPanelSplitContainerMain.Height / 2), 0, MidpointRounding.AwayFromZero))) - 2
        Else
            TabPanelSplitContainerMain.SplitterDistance = CInt((Math.Round((TabPanelSplitContainerMain.Width / 2), 0, MidpointRounding.AwayFromZero))) - 2
        End If
    End Sub
    Public Property Orientation As System.Windows.Forms.Orientation
        Get
            Return TabPanelSplitContainerMain.Orientation
        End Get
        Set(value As System.Windows.Forms.Orientation)
            TabPanelSplitContainerMain.Orientation = value
        End Set
    End Property
    ''' <summary>
    ''' Only a real change does anything: it shows or collapses Panel2 and raises
    ''' SplitStatusChanged. Collapsing does not remove Panel2's controls; SetPanel1() and
    ''' SetPanel2() clear them before setting this False.
    ''' </summary>
    Public Property IsSplit As Boolean
        Get
            Return _isSplit
        End Get
        Set(value As Boolean)
            If value <> _isSplit Then
                _isSplit = value
                If _isSplit = True Then
                    Me.TabPanelSplitContainerMain.Panel2Collapsed = False
                Else
                    Me.TabPanelSplitContainerMain.Panel2Collapsed = True
                End If
                RaiseEvent SplitStatusChanged(Me, New PageGroupSplitStatusChangedEventArgs(Me._isSplit))
            End If
        End Set
    End Property
    ''' <summary>
    ''' Collapses to one side by keeping Panel2's content. Panel1 is unsubscribed and cleared, the
    ''' first PageGroup or splitter in Panel2 is moved across, then whatever is left in Panel2 is
    ''' unsubscribed and cleared. The moved control keeps the handlers it already had, because it
    ''' has left Panel2 before Panel2's handlers are removed. If Panel2 held neither type, Panel1
    ''' ends empty.
    ''' </summary>
    Public Sub SetPanel1()
        RemoveHandlersFromControlCollection(Me.TabPanelSplitContainerMain.Panel1.Controls)
        Me.TabPanelSplitContainerMain.Panel1.Controls.Clear()

        For Each c In Me.TabPanelSplitContainerMain.Panel2.Controls
            ' Type tests here and throughout are exact, so a subclass of PageGroup or of this
            ' class is neither matched nor moved.
            If c.GetType Is GetType(PageGroup) Then
                Me.TabPanelSplitContainerMain.Panel2.Controls.Remove(CType(c, PageGroup))
                Me.TabPanelSplitContainerMain.Panel1.Controls.Add(CType(c, PageGroup))
                ' Exit For stops after one move, so at most one control crosses over and the loop
                ' does not go on over the collection it just changed.
                Exit For
            End If
            If c.GetType Is GetType(PageGroupSplitter) Then
                Me.TabPanelSplitContainerMain.Panel2.Controls.Remove(CType(c, PageGroupSplitter))
                Me.TabPanelSplitContainerMain.Panel1.Controls.Add(CType(c, PageGroupSplitter))
                Exit For
            End If
        Next

        RemoveHandlersFromControlCollection(Me.TabPanelSplitContainerMain.Panel2.Controls)
        Me.TabPanelSplitContainerMain.Panel2.Controls.Clear()
        IsSplit = False
    End Sub
    ''' <summary>
    ''' Drops Panel2's content, unsubscribing it first, and collapses; Panel1 is left as it is.
    ''' </summary>
    Public Sub SetPanel2()
        RemoveHandlersFromControlCollection(Me.TabPanelSplitContainerMain.Panel2.Controls)
        Me.TabPanelSplitContainerMain.Panel2.Controls.Clear()
        IsSplit = False
    End Sub
    ''' <summary>
    ''' Replaces Panel1's content with a group: the old content is unsubscribed, cleared, and the
    ''' group is docked to fill and subscribed. Removing handlers comes first because Clear alone
    ''' would leave the old control's events still calling into this splitter. Nothing falls back to
    ''' SetPanel1(), which promotes Panel2's content.
    ''' </summary>
    Public Sub SetPanel1(ByVal p1 As PageGroup)
        If p1 IsNot Nothing Then
            RemoveHandlersFromControlCollection(Me.TabPanelSplitContainerMain.Panel1.Controls)
            Me.TabPanelSplitContainerMain.Panel1.Controls.Clear()
            Me.TabPanelSplitContainerMain.Panel1.Controls.Add(p1)
            p1.Dock = DockStyle.Fill
            AddHandlersToPanel(p1)
        Else
            SetPanel1()
        End If
    End Sub
    ''' <summary>
    ''' Panel2 counterpart of the PageGroup overload above. It does not touch IsSplit, so callers
    ''' set IsSplit = True after filling Panel2; Nothing clears and collapses Panel2.
    ''' </summary>
    Public Sub SetPanel2(ByVal p2 As PageGroup)
        If p2 IsNot Nothing Then
            RemoveHandlersFromControlCollection(Me.TabPanelSplitContainerMain.Panel2.Controls)
            Me.TabPanelSplitContainerMain.Panel2.Controls.Clear()
            Me.TabPanelSplitContainerMain.Panel2.Controls.Add(p2)
            p2.Dock = DockStyle.Fill
            AddHandlersToPanel(p2)
        Else
            SetPanel2()
        End If
    End Sub
    ''' <summary>
    ''' Same replace-and-subscribe sequence for a nested splitter, which gets the splitter set of
    ''' handlers from AddHandlersToPanel.
    ''' </summary>
    Public Sub SetPanel1(ByVal ps1 As PageGroupSplitter)
        If ps1 IsNot Nothing Then
            RemoveHandlersFromControlCollection(Me.TabPanelSplitContainerMain.Panel1.Controls)
            Me.TabPanelSplitContainerMain.Panel1.Controls.Clear()
            Me.TabPanelSplitContainerMain.Panel1.Controls.Add(ps1)
            ps1.Dock = DockStyle.Fill
            AddHandlersToPanel(ps1)
        Else
            SetPanel1()
        End If
    End Sub
    ''' <summary>
    ''' Panel2 counterpart for a nested splitter; Nothing clears and collapses Panel2.
    ''' </summary>
    Public Sub SetPanel2(ByVal ps2 As PageGroupSplitter)
        If ps2 IsNot Nothing Then
            RemoveHandlersFromControlCollection(Me.TabPanelSplitContainerMain.Panel2.Controls)
            Me.TabPanelSplitContainerMain.Panel2.Controls.Clear()
            Me.TabPanelSplitContainerMain.Panel2.Controls.Add(ps2)
            ps2.Dock = DockStyle.Fill
            AddHandlersToPanel(ps2)
        Else
            SetPanel2()
        End If
    End Sub
    ''' <summary>
    ''' Returns the first control in Panel1 whose exact type is PageGroup or this class, or Nothing.
    ''' The result is typed Object, so callers test its type again before casting.
    ''' </summary>
    Public Function GetPanel1() As Object

        For Each c In Me.TabPanelSplitContainerMain.Panel1.Controls
            If c.GetType Is GetType(PageGroup) Then
                Return c
            End If
            If c.GetType Is GetType(PageGroupSplitter) Then
                Return c
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Panel2 counterpart of GetPanel1; after SetPanel2() or SetPanel1() Panel2 is empty and this
    ''' returns Nothing.
    ''' </summary>
    Public Function GetPanel2() As Object

        For Each c In Me.TabPanelSplitContainerMain.Panel2.Controls
            If c.GetType Is GetType(PageGroup) Then
                Return c
            End If
            If c.GetType Is GetType(PageGroupSplitter) Then
                Return c
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Each Pass_ method re-raises a child's event with the child's own sender and arguments
    ''' unchanged. A listener on the root therefore sees the PageGroup that raised it, not the
    ''' intermediate splitters.
    ''' </summary>
    Public Sub Pass_AddTabRequested(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent AddTabRequested(sender, e)
    End Sub
    Public Sub Pass_CloseTab(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
        RaiseEvent CloseTab(sender, e)
    End Sub
    Public Sub Pass_CloseAllTabs(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
        RaiseEvent CloseAllTabs(sender, e)
    End Sub
    Public Sub Pass_CloseAllTabsExceptActive(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
        RaiseEvent CloseAllTabsExceptActive(sender, e)
    End Sub
    Public Sub Pass_DetachTabRequested(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
        RaiseEvent DetachTabRequested(sender, e)
    End Sub
    Public Sub Pass_PageReceivedFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent PageReceivedFocus(sender, e)
    End Sub
    Public Sub Pass_SetFocusToThisPage(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent SetFocusToThisPage(sender, e)
    End Sub
    Public Sub Pass_CheckActivePage(ByVal sender As Object, ByVal e As CheckActivePageEventArgs)
        RaiseEvent CheckActivePage(sender, e)
    End Sub
    Public Sub Pass_EnqueueTab(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
        RaiseEvent EnqueueTab(sender, e)
    End Sub
    Public Sub Pass_MayIMiddleClickClose(ByVal sender As Object, ByVal e As YesOrNoEventArgs)
        RaiseEvent MayIMiddleClickClose(sender, e)
    End Sub
    Public Sub Pass_RequestAppWindowSize(ByVal sender As Object, ByVal e As RDTabs.RDPControls.RDPControlEventArgs_RequestAppWindowSize)
        RaiseEvent RequestAppWindowSize(sender, e)
    End Sub
    ''' <summary>
    ''' Subscribes this splitter to a child about to sit in one of its panels. A PageGroup gets
    ''' handlers for its structural events (last page gone, split, focus, next/previous) plus the
    ''' pass-through set. A nested splitter gets focus, empty, unbound-tab and options handlers plus
    ''' the same pass-through set, and any other type is ignored. Each call adds another
    ''' subscription, so calling it twice for one child makes its events arrive twice.
    ''' </summary>
    Public Sub AddHandlersToPanel(ByVal p As Object)
        If p.GetType Is GetType(PageGroup) Then
            AddHandler CType(p, TabPanel.PageGroup).LastPageRemoved, AddressOf PageGroup_LastPageRemoved
            AddHandler CType(p, TabPanel.PageGroup).SplitPageGroupRequested, AddressOf PageGroup_SplitPageGroupRequested
            AddHandler CType(p, TabPanel.PageGroup).SetPageGroupFocus, AddressOf PageGroup_SetFocus
            AddHandler CType(p, TabPanel.PageGroup).RequestMoveToNextPageGroup, AddressOf PageGroup_RequestMoveToNextPageGroup
            AddHandler CType(p, TabPanel.PageGroup).RequestMoveToPreviousPageGroup, AddressOf PageGroup_RequestMoveToPreviousPageGroup

            ' The pass-through set is identical for both child kinds, so tab commands climb level
            ' by level at any depth.
            AddHandler CType(p, PageGroup).EnqueueTab, AddressOf Pass_EnqueueTab
            AddHandler CType(p, PageGroup).AddTabRequested, AddressOf Pass_AddTabRequested
            AddHandler CType(p, PageGroup).CloseTab, AddressOf Pass_CloseTab
            AddHandler CType(p, PageGroup).CloseAllTabs, AddressOf Pass_CloseAllTabs
            AddHandler CType(p, PageGroup).CloseAllTabsExceptActive, AddressOf Pass_CloseAllTabsExceptActive
            AddHandler CType(p, PageGroup).DetachTabRequested, AddressOf Pass_DetachTabRequested
            AddHandler CType(p, PageGroup).PageReceivedFocus, AddressOf Pass_PageReceivedFocus
            AddHandler CType(p, PageGroup).SetFocusToThisPage, AddressOf Pass_SetFocusToThisPage
            AddHandler CType(p, PageGroup).CheckActivePage, AddressOf Pass_CheckActivePage
            AddHandler CType(p, PageGroup).MayIMiddleClickClose, AddressOf Pass_MayIMiddleClickClose
            AddHandler CType(p, PageGroup).RequestAppWindowSize, AddressOf Pass_RequestAppWindowSize
        Else
            If p.GetType Is GetType(PageGroupSplitter) Then
                AddHandler CType(p, PageGroupSplitter).SetPageGroupSplitterFocus, AddressOf PageGroupSplitter_SetFocus
                AddHandler CType(p, PageGroupSplitter).PageGroupSplitterIsEmpty, AddressOf PageGroupSplitter_PageGroupSplitterIsEmpty
                AddHandler CType(p, PageGroupSplitter).RequestUnboundTab, AddressOf PageGroupSplitter_RequestUnboundTab
                AddHandler CType(p, PageGroupSplitter).RequestPageGroupOptions, AddressOf PageGroupSplitter_RequestPageGroupOptions
                AddHandler CType(p, PageGroupSplitter).EnqueueTab, AddressOf Pass_EnqueueTab
                AddHandler CType(p, PageGroupSplitter).AddTabRequested, AddressOf Pass_AddTabRequested
                AddHandler CType(p, PageGroupSplitter).CloseTab, AddressOf Pass_CloseTab
                AddHandler CType(p, PageGroupSplitter).CloseAllTabs, AddressOf Pass_CloseAllTabs
                AddHandler CType(p, PageGroupSplitter).CloseAllTabsExceptActive, AddressOf Pass_CloseAllTabsExceptActive
                AddHandler CType(p, PageGroupSplitter).DetachTabRequested, AddressOf Pass_DetachTabRequested
                AddHandler CType(p, PageGroupSplitter).PageReceivedFocus, AddressOf Pass_PageReceivedFocus
                AddHandler CType(p, PageGroupSplitter).SetFocusToThisPage, AddressOf Pass_SetFocusToThisPage
                AddHandler CType(p, PageGroupSplitter).CheckActivePage, AddressOf Pass_CheckActivePage
                AddHandler CType(p, PageGroupSplitter).MayIMiddleClickClose, AddressOf Pass_MayIMiddleClickClose
                AddHandler CType(p, PageGroupSplitter).RequestAppWindowSize, AddressOf Pass_RequestAppWindowSize
            End If
        End If
    End Sub
    ''' <summary>
    ''' Undoes AddHandlersToPanel for every control in a panel's collection; the panel setters call
    ''' it just before Clear. On Error Resume Next skips any failing statement and lets the loop go
    ''' on.
    ''' </summary>
    Public Sub RemoveHandlersFromControlCollection(ByVal controlsToProcess As System.Windows.Forms.Control.ControlCollection)
        On Error Resume Next
        For Each c In controlsToProcess
            If c.GetType Is GetType(PageGroup) Then
                RemoveHandler CType(c, TabPanel.PageGroup).LastPageRemoved, AddressOf PageGroup_LastPageRemoved
                RemoveHandler CType(c, TabPanel.PageGroup).SplitPageGroupRequested, AddressOf PageGroup_SplitPageGroupRequested
                RemoveHandler CType(c, TabPanel.PageGroup).SetPageGroupFocus, AddressOf PageGroup_SetFocus
                RemoveHandler CType(c, TabPanel.PageGroup).RequestMoveToNextPageGroup, AddressOf PageGroup_RequestMoveToNextPageGroup
                RemoveHandler CType(c, TabPanel.PageGroup).RequestMoveToPreviousPageGroup, AddressOf PageGroup_RequestMoveToPreviousPageGroup

                RemoveHandler CType(c, PageGroup).EnqueueTab, AddressOf Pass_EnqueueTab
                RemoveHandler CType(c, PageGroup).AddTabRequested, AddressOf Pass_AddTabRequested
                RemoveHandler CType(c, PageGroup).CloseTab, AddressOf Pass_CloseTab
                RemoveHandler CType(c, PageGroup).CloseAllTabs, AddressOf Pass_CloseAllTabs
                RemoveHandler CType(c, PageGroup).CloseAllTabsExceptActive, AddressOf Pass_CloseAllTabsExceptActive
                RemoveHandler CType(c, PageGroup).DetachTabRequested, AddressOf Pass_DetachTabRequested
                RemoveHandler CType(c, PageGroup).PageReceivedFocus, AddressOf Pass_PageReceivedFocus
                RemoveHandler CType(c, PageGroup).SetFocusToThisPage, AddressOf Pass_SetFocusToThisPage
                RemoveHandler CType(c, PageGroup).CheckActivePage, AddressOf Pass_CheckActivePage
                RemoveHandler CType(c, PageGroup).MayIMiddleClickClose, AddressOf Pass_MayIMiddleClickClose
                RemoveHandler CType(c, PageGroup).RequestAppWindowSize, AddressOf Pass_RequestAppWindowSize

            End If
            ' A separate If rather than ElseIf; with exact type tests a control can match only one
            ' of the two branches.
            If c.GetType Is GetType(PageGroupSplitter) Then
                RemoveHandler CType(c, PageGroupSplitter).SetPageGroupSplitterFocus, AddressOf PageGroupSplitter_SetFocus
                RemoveHandler CType(c, PageGroupSplitter).PageGroupSplitterIsEmpty, AddressOf PageGroupSplitter_PageGroupSplitterIsEmpty
                RemoveHandler CType(c, PageGroupSplitter).RequestUnboundTab, AddressOf PageGroupSplitter_RequestUnboundTab
                RemoveHandler CType(c, PageGroupSplitter).RequestPageGroupOptions, AddressOf PageGroupSplitter_RequestPageGroupOptions
                RemoveHandler CType(c, PageGroupSplitter).EnqueueTab, AddressOf Pass_EnqueueTab
                RemoveHandler CType(c, PageGroupSplitter).AddTabRequested, AddressOf Pass_AddTabRequested
                RemoveHandler CType(c, PageGroupSplitter).CloseTab, AddressOf Pass_CloseTab
                RemoveHandler CType(c, PageGroupSplitter).CloseAllTabs, AddressOf Pass_CloseAllTabs
                RemoveHandler CType(c, PageGroupSplitter).CloseAllTabsExceptActive, AddressOf Pass_CloseAllTabsExceptActive
                RemoveHandler CType(c, PageGroupSplitter).DetachTabRequested, AddressOf Pass_DetachTabRequested
                RemoveHandler CType(c, PageGroupSplitter).PageReceivedFocus, AddressOf Pass_PageReceivedFocus
                RemoveHandler CType(c, PageGroupSplitter).SetFocusToThisPage, AddressOf Pass_SetFocusToThisPage
                RemoveHandler CType(c, PageGroupSplitter).CheckActivePage, AddressOf Pass_CheckActivePage
                RemoveHandler CType(c, PageGroupSplitter).MayIMiddleClickClose, AddressOf Pass_MayIMiddleClickClose
                RemoveHandler CType(c, PageGroupSplitter).RequestAppWindowSize, AddressOf Pass_RequestAppWindowSize
            End If
        Next
    End Sub
    ''' <summary>
    ''' Pushes the setting down both sides, recursing through nested splitters to every group in the
    ''' subtree; an empty side is skipped.
    ''' </summary>
    Public WriteOnly Property UseNewTabButtonLeft As Boolean
        Set(value As Boolean)
            If GetPanel1() IsNot Nothing Then
                If GetPanel1.GetType Is GetType(PageGroup) Then
                    CType(GetPanel1(), PageGroup).UseNewTabButtonLeft = value
                ElseIf GetPanel1.GetType Is GetType(PageGroupSplitter) Then
                    CType(GetPanel1(), PageGroupSplitter).UseNewTabButtonLeft = value
                End If
            End If
            If GetPanel2() IsNot Nothing Then
                If GetPanel2.GetType Is GetType(PageGroup) Then
                    CType(GetPanel2(), PageGroup).UseNewTabButtonLeft = value
                ElseIf GetPanel2.GetType Is GetType(PageGroupSplitter) Then
                    CType(GetPanel2(), PageGroupSplitter).UseNewTabButtonLeft = value
                End If
            End If
        End Set
    End Property

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Runs in the parent when a child splitter reports its single group empty, and collapses this
    ''' level. It acts only when this level is split with splitters on both sides, the shape made by
    ''' the split handler and the two-splitter constructor. If the empty child is in Panel1,
    ''' Panel2's child is moved into Panel1 first, so from there on the survivor is Panel1's child.
    ''' The survivor's contents are then hoisted into this splitter and focus is re-routed from the
    ''' root.
    ''' </summary>
    Public Sub PageGroupSplitter_PageGroupSplitterIsEmpty(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.IsSplit Then
            ' Default only; the real value is read from the survivor below when the survivor is
            ' itself split.
            Dim previousOrientation As Orientation = Orientation.Vertical

            If GetPanel1.GetType Is GetType(PageGroupSplitter) AndAlso GetPanel2.GetType Is GetType(PageGroupSplitter) Then
                If CType(Me.GetPanel1(), PageGroupSplitter) Is CType(sender, PageGroupSplitter) Then
                    Dim newPanel As PageGroupSplitter = CType(Me.GetPanel2(), PageGroupSplitter)
                    ' SetPanel2() unsubscribes and removes newPanel and sets IsSplit False, but
                    ' the local keeps it, so SetPanel1 can reattach and resubscribe it in place of
                    ' the empty child.
                    Me.SetPanel2()
                    Me.SetPanel1(newPanel)
                End If
                ' Survivor split: its two children are taken into this splitter with the
                ' survivor's orientation, IsSplit is set back to True, and the bar is recentred.
                If CType(GetPanel1, PageGroupSplitter).IsSplit Then
                    ' Both children are read before the survivor's panels are emptied; afterwards
                    ' they are no longer where GetPanel1 and GetPanel2 found them.
                    Dim p1 As PageGroupSplitter = CType(CType(GetPanel1, PageGroupSplitter).GetPanel1, PageGroupSplitter)
                    Dim p2 As PageGroupSplitter = CType(CType(GetPanel1, PageGroupSplitter).GetPanel2, PageGroupSplitter)
                    previousOrientation = CType(GetPanel1, PageGroupSplitter).Orientation
                    ' SetPanel1() on the survivor moves its Panel2 child into its Panel1, and
                    ' SetPanel2() then clears an already empty Panel2; Me.SetPanel2(p2) below
                    ' reparents p2 into this splitter.
                    CType(GetPanel1, PageGroupSplitter).SetPanel1()
                    CType(GetPanel1, PageGroupSplitter).SetPanel2()
                    Me.Orientation = previousOrientation
                    Me.SetPanel1(p1)
                    Me.SetPanel2(p2)
                    ' Needed when SetPanel2() above set IsSplit False; when the empty child was in
                    ' Panel2 it is still True and the setter does nothing.
                    Me.IsSplit = True
                    Me.CenterSplitter()
                Else
                    ' Survivor unsplit: its group in Panel1 becomes this splitter's Panel1
                    ' content, and this level becomes unsplit.
                    Dim p1 As PageGroup = CType(CType(GetPanel1, PageGroupSplitter).GetPanel1, PageGroup)
                    CType(GetPanel1, PageGroupSplitter).SetPanel1()
                    CType(GetPanel1, PageGroupSplitter).SetPanel2()
                    Me.SetPanel1(p1)
                    Me.IsSplit = False
                End If
                ' Focus is re-routed from the root along the recorded sides after the tree has
                ' changed shape.
                Me.SetFocusFromTopControl()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Only an unsplit splitter whose Panel1 holds the sender reacts: it raises
    ''' PageGroupSplitterIsEmpty so its parent collapses it, or so the host hears of it at the root.
    ''' </summary>
    Public Sub PageGroup_LastPageRemoved(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.IsSplit = False Then
            If Me.GetPanel1().GetType Is GetType(PageGroup) AndAlso Me.GetPanel1() Is CType(sender, PageGroup) Then
                RaiseEvent PageGroupSplitterIsEmpty(Me, System.EventArgs.Empty)
            Else
                Console.WriteLine("Received focus from PG that PGS is not owner of.")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns an unsplit splitter holding one group into a split node with two child splitters, one
    ''' wrapping the current group and one a new group. The host is asked for the new group's
    ''' options before anything changes. Then both panels are emptied, the page for the new group is
    ''' obtained, and only then are the child splitters built and placed by direction.
    ''' </summary>
    Public Sub PageGroup_SplitPageGroupRequested(ByVal sender As Object, ByVal e As SplitPageGroupEventArgs)
        If Me.IsSplit = False Then
            If Me.GetPanel1().GetType Is GetType(PageGroup) Then
                Dim currentPageGroup As PageGroup
                currentPageGroup = CType(Me.GetPanel1(), PageGroup)

                Dim page As PageGroupOptionsEventArgs = New PageGroupOptionsEventArgs
                ' The new group is built from page.Options as the listeners leave it.
                RaiseEvent RequestPageGroupOptions(Me, page)

                Dim newPageGroup As PageGroup
                newPageGroup = New PageGroup(page.Options)

                ' Both panels are emptied and unsubscribed; currentPageGroup stays alive in the
                ' local and is wrapped again below.
                Me.SetPanel1()
                Me.SetPanel2()

                ' With no page given, the host is asked for a new unbound tab. Without one the
                ' split is abandoned: the original group goes back into Panel1 and the new group
                ' is discarded.
                If e.ThisPage Is Nothing Then
                    Dim te As TabCloseDetachEventArgs : te = New TabCloseDetachEventArgs(Nothing, False)
                    RaiseEvent RequestUnboundTab(Me, te)
                    If te.ThisPage IsNot Nothing Then
                        newPageGroup.AddPage(te.ThisPage, True)
                    Else
                        Console.Error.WriteLine("Unable to create new tab in new pane.")
                        Me.SetPanel1(currentPageGroup)
                        Exit Sub
                    End If
                Else
                    ' An existing page is moved rather than copied: Close runs first, then the
                    ' same page object is added to the new group, then UnClosePage, in that order.
                    e.ThisPage.Close(False, False)
                    newPageGroup.AddPage(e.ThisPage, True)
                    e.ThisPage.UnClosePage()
                End If

                ' Each group gets its own child splitter, so a later split of either group happens
                ' one level down, inside that child.
                Dim newPageGroupSplitter1, newPageGroupSplitter2 As PageGroupSplitter
                newPageGroupSplitter1 = New TabPanel.PageGroupSplitter(currentPageGroup)
                newPageGroupSplitter2 = New TabPanel.PageGroupSplitter(newPageGroup)

                ' Vertical puts the panels side by side and Horizontal stacks them, with Panel1 on
                ' the left or top. ToTheRight keeps the current group first; ToTheLeft and Above
                ' put the new group first. Any other direction stacks them with the current group
                ' on top and the new one below.
                If e.NewPageGroupDirection = SplitPageGroupEventArgs.Direction.ToTheRight Then
                    Me.Orientation = Orientation.Vertical
                    ' Centred right after the orientation changes, since the distance is measured
                    ' along the new axis.
                    Me.CenterSplitter()
                    Me.SetPanel1(newPageGroupSplitter1)
                    Me.SetPanel2(newPageGroupSplitter2)
                    Me.IsSplit = True
                ElseIf e.NewPageGroupDirection = SplitPageGroupEventArgs.Direction.ToTheLeft Then
                    Me.Orientation = Orientation.Vertical
                    Me.CenterSplitter()
                    Me.SetPanel1(newPageGroupSplitter2)
                    Me.SetPanel2(newPageGroupSplitter1)
                    Me.IsSplit = True
                ElseIf e.NewPageGroupDirection = SplitPageGroupEventArgs.Direction.Above Then
                    Me.Orientation = Orientation.Horizontal
                    Me.CenterSplitter()
                    Me.SetPanel1(newPageGroupSplitter2)
                    Me.SetPanel2(newPageGroupSplitter1)
                    Me.IsSplit = True
                Else
                    Me.Orientation = Orientation.Horizontal
                    Me.CenterSplitter()
                    Me.SetPanel1(newPageGroupSplitter1)
                    Me.SetPanel2(newPageGroupSplitter2)
                    Me.IsSplit = True
                End If

                ' The tab in the new pane is the one asked for: it takes the focus and is active.
                newPageGroup.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Records which side holds the group that took focus and tells the parent, which does the same
    ''' in turn. The chain of _panel1HasFocus flags from the root then leads down to that group. A
    ''' sender in neither panel is ignored.
    ''' </summary>
    Public Sub PageGroup_SetFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.GetType Is GetType(PageGroup) Then
            If Me.TabPanelSplitContainerMain.Panel1.Controls.Contains(CType(sender, PageGroup)) Then
                Me._panel1HasFocus = True
                RaiseEvent SetPageGroupSplitterFocus(Me, System.EventArgs.Empty)
            ElseIf Me.TabPanelSplitContainerMain.Panel2.Controls.Contains(CType(sender, PageGroup)) Then
                Me._panel1HasFocus = False
                RaiseEvent SetPageGroupSplitterFocus(Me, System.EventArgs.Empty)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Parent-level step of the same chain: a child splitter's focus report sets this level's flag
    ''' and is passed further up.
    ''' </summary>
    Public Sub PageGroupSplitter_SetFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.GetType Is GetType(PageGroupSplitter) Then
            If Me.TabPanelSplitContainerMain.Panel1.Controls.Contains(CType(sender, PageGroupSplitter)) Then
                Me._panel1HasFocus = True
                RaiseEvent SetPageGroupSplitterFocus(Me, System.EventArgs.Empty)
            ElseIf Me.TabPanelSplitContainerMain.Panel2.Controls.Contains(CType(sender, PageGroupSplitter)) Then
                Me._panel1HasFocus = False
                RaiseEvent SetPageGroupSplitterFocus(Me, System.EventArgs.Empty)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Forwarded with the original sender and arguments, so the page the root's listener puts in e
    ''' is seen by the splitter that asked.
    ''' </summary>
    Public Sub PageGroupSplitter_RequestUnboundTab(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
        RaiseEvent RequestUnboundTab(sender, e)
    End Sub
    ''' <summary>
    ''' After the bar is dragged, focus goes back to the recorded group through the root.
    ''' </summary>
    Public Sub SplitContainer_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles TabPanelSplitContainerMain.SplitterMoved
        Me.SetFocusFromTopControl()
    End Sub
    ''' <summary>
    ''' Under Mono the window hands the focus back to a splitter after a dialog or a screen
    ''' capture; once that is done, it goes on to the group last focused, unless it has moved on
    ''' meanwhile (to a region selection, say).
    ''' </summary>
    Private Sub PageGroupSplitter_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus, TabPanelSplitContainerMain.GotFocus
        ' sender is this control or its split container; the cast lets the deferred check test
        ' whichever one received focus.
        Dim c As Control = DirectCast(sender, Control)
        ' BeginInvoke runs the lambda later from the UI thread's message loop, after the current
        ' focus change completes. The Focused test then skips the refocus if focus has gone
        ' elsewhere in between.
        Me.BeginInvoke(New MethodInvoker(Sub() If c.Focused Then SetFocusFromTopControl()))
    End Sub
    ''' <summary>
    ''' Forwarded upward with the original sender, so the root's listener fills the options for the
    ''' splitter that asked.
    ''' </summary>
    Public Sub PageGroupSplitter_RequestPageGroupOptions(ByVal sender As Object, ByVal e As PageGroupOptionsEventArgs)
        RaiseEvent RequestPageGroupOptions(sender, e)
    End Sub
    ''' <summary>
    ''' Climbs to the outermost splitter and focuses from there, so every level's flag is applied
    ''' from the top down. A parent splitter is recognised only by the exact chain SplitterPanel,
    ''' SplitContainer3DBar, PageGroupSplitter above this control; any other parent ends the climb
    ''' and makes this splitter the root.
    ''' </summary>
    Public Sub SetFocusFromTopControl()
        If Me.Parent IsNot Nothing _
            AndAlso Me.Parent.GetType Is GetType(SplitterPanel) _
            AndAlso Me.Parent.Parent IsNot Nothing _
            AndAlso Me.Parent.Parent.GetType Is GetType(SplitContainer3DBar) _
            AndAlso Me.Parent.Parent.Parent IsNot Nothing _
            AndAlso Me.Parent.Parent.Parent.GetType Is GetType(PageGroupSplitter) Then
            CType(Me.Parent.Parent.Parent, PageGroupSplitter).SetFocusFromTopControl()
        Else
            Me.DoFocusNow()
        End If
    End Sub
    ''' <summary>
    ''' Focuses a group in this subtree and records the side taken. forcedPanel 1 or 2 picks the
    ''' side here; 0 follows _panel1HasFocus, and an unsplit splitter takes Panel1 whatever is
    ''' forced. A nested splitter receives nextForcedPanel for both arguments, so every lower level
    ''' is forced the same way. For example, DoFocusNow(2, 1) takes Panel2 here and Panel1 at each
    ''' level below, reaching the first group of Panel2's subtree.
    ''' </summary>
    Public Sub DoFocusNow(Optional forcedPanel As Integer = 0, Optional nextForcedPanel As Integer = 0)
        '0 = no forced panel, use 1 = Panel1, 2 = Panel2
        If Me._isSplit = False OrElse forcedPanel = 1 _
            OrElse (forcedPanel <> 2 AndAlso Me._panel1HasFocus = True) Then
            Me._panel1HasFocus = True
            For Each c In Me.TabPanelSplitContainerMain.Panel1.Controls
                If c.GetType Is GetType(PageGroup) Then
                    CType(c, PageGroup).Focus()
                    Exit For
                End If
                If c.GetType Is GetType(PageGroupSplitter) Then
                    CType(c, PageGroupSplitter).DoFocusNow(nextForcedPanel, nextForcedPanel)
                    Exit For
                End If
            Next
        Else
            Me._panel1HasFocus = False

            For Each c In Me.TabPanelSplitContainerMain.Panel2.Controls
                If c.GetType Is GetType(PageGroup) Then
                    CType(c, PageGroup).Focus()
                    Exit For
                End If
                If c.GetType Is GetType(PageGroupSplitter) Then
                    CType(c, PageGroupSplitter).DoFocusNow(nextForcedPanel, nextForcedPanel)
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' A left double-click on the bar itself recentres it; double-clicks elsewhere in the container
    ''' are ignored.
    ''' </summary>
    Public Sub TabPanelSplitContainerMain_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabPanelSplitContainerMain.MouseDoubleClick
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            If Me.TabPanelSplitContainerMain.SplitterRectangle.Contains(e.X, e.Y) Then
                Me.CenterSplitter()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves focus to the group after the current one in panel order, Panel1 before Panel2, depth
    ''' first. If focus is in this level's Panel1 and the level is split, the next group is the
    ''' first of Panel2's subtree. Otherwise the request climbs to the parent splitter, whose flag
    ''' already points at the side holding this one. At the root it wraps to the first group of the
    ''' whole tree.
    ''' </summary>
    Private Sub PageGroup_RequestMoveToNextPageGroup(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me._panel1HasFocus = True AndAlso Me._isSplit = True Then
            Me.DoFocusNow(2, 1)
        ElseIf Me.Parent IsNot Nothing _
            AndAlso Me.Parent.GetType Is GetType(SplitterPanel) _
            AndAlso Me.Parent.Parent IsNot Nothing _
            AndAlso Me.Parent.Parent.GetType Is GetType(SplitContainer3DBar) _
            AndAlso Me.Parent.Parent.Parent IsNot Nothing _
            AndAlso Me.Parent.Parent.Parent.GetType Is GetType(PageGroupSplitter) Then
            CType(Me.Parent.Parent.Parent, PageGroupSplitter) _
                .PageGroup_RequestMoveToNextPageGroup(sender, e)
        Else
            Me.DoFocusNow(1, 1)
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the move to the next group. From Panel2, the previous group is the last one of
    ''' Panel1's subtree: DoFocusNow(1, 2) forces Panel2 at every lower level. From Panel1 the
    ''' request climbs, and at the root it wraps to the last group in the tree.
    ''' </summary>
    Private Sub PageGroup_RequestMoveToPreviousPageGroup(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me._panel1HasFocus = False Then
            Me.DoFocusNow(1, 2)
        ElseIf Me.Parent IsNot Nothing _
            AndAlso Me.Parent.GetType Is GetType(SplitterPanel) _
            AndAlso Me.Parent.Parent IsNot Nothing _
            AndAlso Me.Parent.Parent.GetType Is GetType(SplitContainer3DBar) _
            AndAlso Me.Parent.Parent.Parent IsNot Nothing _
            AndAlso Me.Parent.Parent.Parent.GetType Is GetType(PageGroupSplitter) Then
            CType(Me.Parent.Parent.Parent, PageGroupSplitter) _
                .PageGroup_RequestMoveToPreviousPageGroup(sender, e)
        Else
            Me.DoFocusNow(2, 2)
        End If
    End Sub
    ''' <summary>
    ''' Offers a wheel movement to each group in the subtree, Panel2 only when split, and returns
    ''' True if any of them returned True. Or, unlike OrElse, evaluates both sides, so later groups
    ''' are still offered the wheel after one has taken it.
    ''' </summary>
    Public Function InformMouseWheel(delta As Integer, p As Point) As Boolean
        Dim result As Boolean = False

        Dim obj As Object = GetPanel1()
        If obj.GetType Is GetType(PageGroup) Then
            result = result Or CType(obj, PageGroup).InformMouseWheel(delta, p)
        Else
            If obj.GetType Is GetType(PageGroupSplitter) Then
                result = result Or CType(obj, PageGroupSplitter).InformMouseWheel(delta, p)
            End If
        End If

        If Me.IsSplit Then
            obj = GetPanel2()
            If obj.GetType Is GetType(PageGroup) Then
                result = result Or CType(obj, PageGroup).InformMouseWheel(delta, p)
            Else
                If obj.GetType Is GetType(PageGroupSplitter) Then
                    result = result Or CType(obj, PageGroupSplitter).InformMouseWheel(delta, p)
                End If
            End If
        End If

        Return result
    End Function
    ''' <summary>
    ''' Sorts the fresh list built by PagesInThisPageGroupSplitter with Page's default comparison,
    ''' so no group's own page order changes. List.Sort without a comparer throws
    ''' InvalidOperationException if Page offers no default comparison.
    ''' </summary>
    Public ReadOnly Property PagesInThisPageGroupSplitterSortred() As List(Of Page)
        Get
            Dim L As List(Of Page) : L = Me.PagesInThisPageGroupSplitter : L.Sort()
            Return L
        End Get
    End Property
    ''' <summary>
    ''' Builds a new list on each read, depth first with Panel1 before Panel2 and each group's pages
    ''' in its Pages order; for a side-by-side split, the left group's pages come first.
    ''' </summary>
    Public ReadOnly Property PagesInThisPageGroupSplitter() As List(Of Page)
        Get
            Dim AddedPages As New List(Of Page)
            PagesInThisPageGroupSplitter_Recurse(AddedPages, Me)
            Return AddedPages
        End Get
    End Property
    ''' <summary>
    ''' Panel2 is visited whether or not this level is split; a Panel2 emptied by SetPanel2() or
    ''' SetPanel1() returns Nothing and adds nothing.
    ''' </summary>
    Private Sub PagesInThisPageGroupSplitter_Recurse(ByVal pages As List(Of Page), pgs As PageGroupSplitter)
        If pgs.GetPanel1() IsNot Nothing Then
            If pgs.GetPanel1.GetType Is GetType(PageGroupSplitter) Then
                PagesInThisPageGroupSplitter_Recurse(pages, CType(pgs.GetPanel1, PageGroupSplitter))
            Else
                If pgs.GetPanel1.GetType Is GetType(PageGroup) Then
                    For Each p In CType(pgs.GetPanel1, PageGroup).Pages
                        pages.Add(p)
                    Next
                End If
            End If
        End If
        If pgs.GetPanel2() IsNot Nothing Then
            If pgs.GetPanel2.GetType Is GetType(PageGroupSplitter) Then
                PagesInThisPageGroupSplitter_Recurse(pages, CType(pgs.GetPanel2, PageGroupSplitter))
            Else
                If pgs.GetPanel2.GetType Is GetType(PageGroup) Then
                    For Each p In CType(pgs.GetPanel2, PageGroup).Pages
                        pages.Add(p)
                    Next
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets TabsVisible on every group in the subtree, using the same Panel1-then-Panel2 recursion
    ''' as the page listing.
    ''' </summary>
    Public Sub SetAllPageGroupTabsVisibility(ByVal visible As Boolean)
        If Me.GetPanel1() IsNot Nothing Then
            If Me.GetPanel1.GetType Is GetType(PageGroupSplitter) Then
                CType(Me.GetPanel1(), PageGroupSplitter).SetAllPageGroupTabsVisibility(visible)
            Else
                If Me.GetPanel1.GetType Is GetType(PageGroup) Then
                    CType(Me.GetPanel1(), PageGroup).TabsVisible = visible
                End If
            End If
        End If
        If Me.GetPanel2() IsNot Nothing Then
            If Me.GetPanel2.GetType Is GetType(PageGroupSplitter) Then
                CType(Me.GetPanel2(), PageGroupSplitter).SetAllPageGroupTabsVisibility(visible)
            Else
                If Me.GetPanel2.GetType Is GetType(PageGroup) Then
                    CType(Me.GetPanel2(), PageGroup).TabsVisible = visible
                End If
            End If
        End If
    End Sub
#End Region

#Region "Private Variables and Controls"
    ''' <summary>
    ''' Matches whether Panel2 is shown; change it through IsSplit so Panel2Collapsed and
    ''' SplitStatusChanged follow. DoFocusNow and the move handlers read the field directly.
    ''' </summary>
    Private _isSplit As Boolean = False
    ''' <summary>
    ''' True when Panel1 is the side last focused at this level. The focus handlers and DoFocusNow
    ''' keep it up to date, and DoFocusNow follows it when no side is forced.
    ''' </summary>
    Private _panel1HasFocus As Boolean = True
#End Region

#Region "Events"
    Public Event AddTabRequested(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event CloseTab(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
    Public Event CloseAllTabs(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
    Public Event CloseAllTabsExceptActive(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
    Public Event DetachTabRequested(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
    ''' <summary>
    ''' Raised by an unsplit splitter whose only group lost its last page; a parent splitter handles
    ''' it by collapsing, and at the root it goes to the host.
    ''' </summary>
    Public Event PageGroupSplitterIsEmpty(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event SetFocusToThisPage(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PageReceivedFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event CheckActivePage(ByVal sender As Object, ByVal e As CheckActivePageEventArgs)
    Public Event EnqueueTab(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
    ''' <summary>
    ''' Listeners set e.ThisPage to a new page; if it stays Nothing, a split requested without a
    ''' page is abandoned.
    ''' </summary>
    Public Event RequestUnboundTab(ByVal sender As Object, ByVal e As TabCloseDetachEventArgs)
    Public Event MayIMiddleClickClose(ByVal sender As Object, ByVal e As YesOrNoEventArgs)
    Public Event RequestAppWindowSize(ByVal sender As Object, ByVal e As RDTabs.RDPControls.RDPControlEventArgs_RequestAppWindowSize)
    ''' <summary>
    ''' Raised by the IsSplit setter only when the value actually changes.
    ''' </summary>
    Public Event SplitStatusChanged(ByVal sender As Object, ByVal e As PageGroupSplitStatusChangedEventArgs)
    ''' <summary>
    ''' Raised upward after this level records the focused side, so each ancestor records its own.
    ''' </summary>
    Public Event SetPageGroupSplitterFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Listeners fill e.Options for a group about to be created by a split; nested requests arrive
    ''' with the asking splitter as sender.
    ''' </summary>
    Public Event RequestPageGroupOptions(ByVal sender As Object, ByVal e As PageGroupOptionsEventArgs)
#End Region
End Class
