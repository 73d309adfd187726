Imports System.Windows.Forms
Imports NorveTec.TabPanel
Imports NorveTec.RDTabs.QuickView
Imports Xunit

Public Class TabPanelTests
    ''' <summary>
    ''' Builds a splitter whose first panel is a page group holding one page per name, in the given
    ''' order.
    ''' </summary>
    Private Shared Function PaneWith(ParamArray names As String()) As PageGroupSplitter
        Dim s As New PageGroupSplitter(New PageGroupOptions())
        For Each n In names
            CType(s.GetPanel1(), PageGroup).AddPage(New Page(n), True)
        Next
        Return s
    End Function

    <Fact>
    Public Sub SplitRequestMakesTwoPanesThatMergeWhenOneEmpties()
        Dim s As PageGroupSplitter = PaneWith("a", "b")
        Dim pg As PageGroup = CType(s.GetPanel1(), PageGroup)
        Dim a As Page = pg.Pages(0), b As Page = pg.Pages(1)

        ' Trace: the splitter splits vertically, and each side becomes a nested splitter holding
        ' one group. Page a stays in the original group pg, and page b moves to a new group on the
        ' right.
        pg.NewTabAndPaneToTheRight(b)

        Assert.True(s.IsSplit)
        Assert.Equal(Orientation.Vertical, s.Orientation)
        Assert.Same(a, CType(CType(s.GetPanel1(), PageGroupSplitter).GetPanel1(), PageGroup).Pages.Single())
        Assert.Same(b, CType(CType(s.GetPanel2(), PageGroupSplitter).GetPanel1(), PageGroup).Pages.Single())
        Assert.Same(pg, a.MyParentPageGroup)

        ' Closing b empties the right pane, so the splitter merges back and pg becomes its first
        ' panel again.
        b.Close()

        Assert.False(s.IsSplit)
        Assert.Same(pg, s.GetPanel1())
        Assert.Equal(New Page() {a}, s.PagesInThisPageGroupSplitter.ToArray())
    End Sub

    <Fact>
    Public Sub SplitWithNoNewTabKeepsTheGroup()
        Dim s As PageGroupSplitter = PaneWith("a", "b")
        Dim pg As PageGroup = CType(s.GetPanel1(), PageGroup)
        Dim a As Page = pg.Pages(0), b As Page = pg.Pages(1)

        ' Passing Nothing causes no split, and both pages stay in pg.
        pg.NewTabAndPaneToTheRight(Nothing)

        Assert.False(s.IsSplit)
        Assert.Same(pg, s.GetPanel1())
        Assert.Equal(New Page() {a, b}, s.PagesInThisPageGroupSplitter.ToArray())
    End Sub

    <Fact>
    Public Sub ClosingEnqueuesTheTabButDetachingDoesNot()
        Dim s As PageGroupSplitter = PaneWith("a", "b")
        Dim pg As PageGroup = CType(s.GetPanel1(), PageGroup)
        Dim a As Page = pg.Pages(0), b As Page = pg.Pages(1)
        Dim enqueued As New List(Of Page)
        Dim detached As Page = Nothing
        AddHandler s.EnqueueTab, Sub(sender, e) enqueued.Add(e.ThisPage)
        AddHandler s.DetachTabRequested, Sub(sender, e) detached = e.ThisPage

        ' Detaching raises only DetachTabRequested, while closing raises EnqueueTab. Between them
        ' both pages leave pg.
        pg.DetachToFloatingWindow(b)
        a.Close()

        Assert.Same(b, detached)
        Assert.Equal(New Page() {a}, enqueued.ToArray())
        Assert.Empty(pg.Pages)
    End Sub

    <Fact>
    Public Sub CancelledCloseTabKeepsThePage()
        Dim s As PageGroupSplitter = PaneWith("a")
        Dim a As Page = s.PagesInThisPageGroupSplitter(0)
        ' The handler cancels every close request.
        AddHandler s.CloseTab, Sub(sender, e) e.Cancel = True

        a.Close()

        ' A cancelled close must reset isClosing and keep the page in the group.
        Assert.False(a.isClosing)
        Assert.Equal(New Page() {a}, s.PagesInThisPageGroupSplitter.ToArray())
    End Sub
End Class

Public Class QuickViewTests
    <Fact>
    Public Sub ChooserShowsAThumbnailPerPageAndReportsTheChosenOne()
        Dim a As New Page("a"), b As New Page("b")
        Dim chooser As New ThumbnailChooser(120, 90)
        ' The True flag marks b as the active page, and the Enter below is expected to pick b.
        chooser.AddThumbnails(New List(Of ThumbnailChooser.QuickViewPage) From {
            New ThumbnailChooser.QuickViewPage(a, False), New ThumbnailChooser.QuickViewPage(b, True)})
        Dim clicked As Object = Nothing
        AddHandler chooser.ThumbnailClicked, Sub(sender, e) clicked = sender

        Assert.Equal(2, chooser.FlowLayoutPanelMain.Controls.OfType(Of ThumbnailItem).Count())
        chooser.SetKeyboardSelectedItemToActiveItem()
        ' &H100 is the Win32 key-down message. Feeding it to PreProcessMessage simulates pressing
        ' Enter without the form having focus.
        Dim enter As Message = Message.Create(chooser.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)
        chooser.PreProcessMessage(enter)

        ' The sender of ThumbnailClicked is the ThumbnailItem, and GetPage leads back to the page
        ' it shows.
        Assert.Same(b, DirectCast(clicked, ThumbnailItem).GetPage())
    End Sub

    <Fact>
    Public Sub EnterAfterAReloadWithNoActiveItemRaisesNoStaleThumbnail()
        Dim pages As New List(Of ThumbnailChooser.QuickViewPage) From {
            New ThumbnailChooser.QuickViewPage(New Page("a"), False), New ThumbnailChooser.QuickViewPage(New Page("b"), False)}
        Dim chooser As New ThumbnailChooser(120, 90)
        chooser.AddThumbnails(pages)
        ' Item 0 is selected before Clear. After reloading with no active page, Enter must not
        ' raise a click for that old selection.
        chooser.SetKeyboardSelectedItemToZerothItem()
        chooser.Clear()
        chooser.AddThumbnails(pages)
        chooser.SetKeyboardSelectedItemToActiveItem()
        Dim clicked As Object = Nothing
        AddHandler chooser.ThumbnailClicked, Sub(sender, e) clicked = sender

        chooser.PreProcessMessage(Message.Create(chooser.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero))

        Assert.Null(clicked)
    End Sub
End Class
