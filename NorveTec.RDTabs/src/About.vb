''' <summary>
''' The About box: program version, RDP client version, the number of open and cached tabs, and a
''' button that clears the tab cache through the callback the caller hands in (the tab manager's
''' ClearTabCache), so this form needs no reference to the tab manager.
''' </summary>
Public Class About

    Public Delegate Sub ClearTabCacheCallbackDelegate()

    Private _clearTabCache As ClearTabCacheCallbackDelegate

    Public Sub New(ByVal rdpVersion As String, ByVal cachedTabs As Integer, ByVal openTabs As Integer, ByVal clearTabCacheCallback As ClearTabCacheCallbackDelegate)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _clearTabCache = clearTabCacheCallback
        LabelProduct.Text = My.Application.Info.ProductName
        LabelVersion.Text = "Version " & My.Application.Info.Version.ToString
        LabelCopyright.Text = My.Application.Info.Copyright
        LabelRDPVersion.Text = "Remote Desktop client: " & rdpVersion
        LabelOpenTabs.Text = "Open tabs: " & openTabs.ToString
        ShowCachedTabs(cachedTabs)
    End Sub

    Private Sub ShowCachedTabs(ByVal cachedTabs As Integer)
        LabelCachedTabs.Text = "Cached tabs: " & cachedTabs.ToString
        ButtonClearTabCache.Enabled = cachedTabs > 0 AndAlso _clearTabCache IsNot Nothing
    End Sub

    Private Sub ButtonClearTabCache_Click(sender As Object, e As EventArgs) Handles ButtonClearTabCache.Click
        _clearTabCache.Invoke()
        ShowCachedTabs(0)
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        Close()
    End Sub

End Class
