''' <summary>
''' Menu item carrying a TabPanel page reference in a private field, read and written through
''' PageRef.
''' </summary>
Public Class ToolStripMenuItemWithPageRef
    Inherits ToolStripMenuItem

    'Page Reference
    Private _pageRef As TabPanel.Page = Nothing

    Public Property PageRef As TabPanel.Page
        Get
            Return _pageRef
        End Get

        Set(ByVal value As TabPanel.Page)
            _pageRef = value
        End Set
    End Property
End Class
