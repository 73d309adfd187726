Imports NorveTec.TabPanel

''' <summary>
''' A detached tab: one Page in a window of its own. Closing the window closes the tab (through
''' the page, so a connected session is confirmed first); docking takes the page back out first.
''' </summary>
Public Class FloatingTab
    Inherits Form

    Private ReadOnly _manager As RDTabPanelManager
    Private _page As Page
    Private _isActivated As Boolean = False

    Public Sub New(ByVal manager As RDTabPanelManager, ByVal page As Page)
        _manager = manager
        _page = page
        Me.StartPosition = FormStartPosition.WindowsDefaultLocation
        Me.Icon = My.Resources.ApplicationLogo
        page.Dock = DockStyle.Fill
        Me.Controls.Add(page)
        manager.HookFloatingPage(page)
        AddHandler page.RedrawTabPanel, AddressOf Page_RedrawTabPanel
        UpdateTitle()
    End Sub

    Public ReadOnly Property Page As Page
        Get
            Return _page
        End Get
    End Property

    Public ReadOnly Property IsThisTabActivated As Boolean
        Get
            Return _isActivated
        End Get
    End Property

    ''' <summary>
    ''' Lets go of the page (to dock it or after it closed), so closing the window leaves it alone.
    ''' </summary>
    Public Sub ReleasePage()
        If _page Is Nothing Then Return
        RemoveHandler _page.RedrawTabPanel, AddressOf Page_RedrawTabPanel
        If Me.Controls.Contains(_page) Then Me.Controls.Remove(_page)
        _page = Nothing
    End Sub

    Private Sub UpdateTitle()
        If _page IsNot Nothing Then Me.Text = _page.Name & " - RD Tabs"
    End Sub

    Private Sub Page_RedrawTabPanel(ByVal sender As Object, ByVal e As EventArgs)
        UpdateTitle()
    End Sub

    Protected Overrides Sub OnActivated(ByVal e As EventArgs)
        MyBase.OnActivated(e)
        _isActivated = True
        If _page IsNot Nothing Then
            _page.SetMeAsActivePage()
            _page.RaiseSetFocusToMeEvent()
        End If
    End Sub

    Protected Overrides Sub OnDeactivate(ByVal e As EventArgs)
        MyBase.OnDeactivate(e)
        _isActivated = False
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        If e.Cancel Then Return
        If _page IsNot Nothing AndAlso e.CloseReason <> CloseReason.ApplicationExitCall AndAlso e.CloseReason <> CloseReason.WindowsShutDown Then
            ' The page closes itself and then closes this window.
            e.Cancel = True
            Dim p As Page = _page
            BeginInvoke(New Action(Sub() p.Close()))
        End If
    End Sub
End Class
