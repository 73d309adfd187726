Imports System.Windows.Forms
Imports System.Drawing
Imports NorveTec.Controls
Imports System.ComponentModel
Imports NorveTec.RDTabs.ConnectionProperties

''' <summary>
''' Folder entry whose context menu raises Click_LaunchFolder with this folder's encoded path and
''' the chosen place to open its connections.
''' </summary>
Public Class ToolStripMenuItem_Folder : Inherits ToolStripMenuItem
    Private _encodedFolderPath As String = ""
    ''' <summary>
    ''' Context menu used by both the keyboard path and the right-click path; it is created inside
    ''' the components container, and its items' Click handlers are wired through WithEvents.
    ''' </summary>
    Friend WithEvents ContextMenuStripFavorite As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Container that owns ContextMenuStripFavorite, because InitializeComponent passes it to the
    ''' menu's constructor.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Disabled bold first entry of the context menu that works as a heading; both the constructor
    ''' and FolderName write its text with a "Folder: " prefix.
    ''' </summary>
    Friend WithEvents LabelToolStripMenuItem As ToolStripMenuItem_BlackEnabled
    Friend WithEvents OpenInNewTabInActiveTabPaneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents OpenInNewTabPaneToTheRightToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenInNewTabPaneToTheLeftToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenInNewTabPaneAboveToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenInNewTabPaneBelowToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Private _ignoreNextVisibilityChange As Boolean = False
    ''' <summary>
    ''' Raised by the five launch items; the RDPOpenWhere value tells handlers where to open the
    ''' connections, and the last argument is always False here.
    ''' </summary>
    Public Event Click_LaunchFolder(sender As Object, e As EventArgsLaunchFolder)
    ''' <summary>
    ''' Raised just after the context menu is shown, always with NewTabInActivePane; only the last
    ''' argument varies, according to how the menu was opened.
    ''' </summary>
    Public Event Click_ContextMenuOpened(sender As Object, e As EventArgsLaunchFolder)

    ''' <summary>
    ''' Example: New("p", "Servers") sets Text and Name to "Servers", stores "p" as the path, and
    ''' makes the heading read "Folder: Servers".
    ''' </summary>
    Public Sub New(newEncodedFolderPath As String, name As String)
        MyBase.New()
        MyBase.Text = name
        ' Text and Name are set before InitializeComponent, so they come from the name argument
        ' and not from the designer code.
        Me.Name = name
        InitializeComponent()
        _encodedFolderPath = newEncodedFolderPath
        ' Set after InitializeComponent, which creates the label item.
        LabelToolStripMenuItem.Text = "Folder: " & name
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef m As Message, keyData As Keys) As Boolean
        If keyData = Keys.Apps Then
            ' The menu shows at the parent strip's location, or at (20, 20) on screen without a
            ' parent.
            Dim loc As Point = IIf(Me.Parent IsNot Nothing, Me.Parent.Location, New Point(20, 20))
            ' Show with a Point places the menu at that screen location.
            ContextMenuStripFavorite.Show(loc)
            ' Focus sends keyboard input to the context menu, so arrow keys and the ampersand
            ' mnemonics in the item texts act on it.
            ContextMenuStripFavorite.Focus()
            ' Closing the folder's own drop-down leaves the context menu as the only open menu.
            Me.HideDropDown()
            ' The last argument is True here and False on right-click, so handlers can tell
            ' keyboard opening from mouse opening.
            RaiseEvent Click_ContextMenuOpened(Me, New EventArgsLaunchFolder(_encodedFolderPath, EventArgsLaunchFolder.RDPOpenWhere.NewTabInActivePane, True))
            ' Returning True consumes the Apps key so the base class does not handle it too.
            Return True
        Else
            ' Every other key goes to the standard ToolStripMenuItem handling unchanged.
            Return MyBase.ProcessCmdKey(m, keyData)
        End If
    End Function

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        ' The base runs first so normal mouse-up handling still happens before the context menu
        ' opens.
        MyBase.OnMouseUp(e)
        ' Only the right button opens the menu; any other button gets only the base handling.
        If e.Button = MouseButtons.Right Then
            ' Control.MousePosition is in screen coordinates, which is what Show expects, so the
            ' menu opens at the cursor.
            ContextMenuStripFavorite.Show(Control.MousePosition)
            RaiseEvent Click_ContextMenuOpened(Me, New EventArgsLaunchFolder(_encodedFolderPath, EventArgsLaunchFolder.RDPOpenWhere.NewTabInActivePane, False))
        End If
    End Sub

    Private Sub OpenInNewTabInActiveTabPaneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenInNewTabInActiveTabPaneToolStripMenuItem.Click
        ' The menu is hidden before the event is raised, so it is not left open while handlers
        ' run.
        ContextMenuStripFavorite.Hide()
        RaiseEvent Click_LaunchFolder(Me, New EventArgsLaunchFolder(_encodedFolderPath, EventArgsLaunchFolder.RDPOpenWhere.NewTabInActivePane, False))
    End Sub
    ''' <summary>
    ''' Uses the same hide-then-raise order as the handler above; all five launch handlers differ
    ''' only in the RDPOpenWhere value they pass.
    ''' </summary>
    Private Sub OpenInNewTabPaneToTheRightToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenInNewTabPaneToTheRightToolStripMenuItem.Click
        ContextMenuStripFavorite.Hide()
        RaiseEvent Click_LaunchFolder(Me, New EventArgsLaunchFolder(_encodedFolderPath, EventArgsLaunchFolder.RDPOpenWhere.NewPaneToTheRight, False))
    End Sub
    Private Sub OpenInNewTabPaneToTheLeftToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenInNewTabPaneToTheLeftToolStripMenuItem.Click
        ContextMenuStripFavorite.Hide()
        RaiseEvent Click_LaunchFolder(Me, New EventArgsLaunchFolder(_encodedFolderPath, EventArgsLaunchFolder.RDPOpenWhere.NewPaneToTheLeft, False))
    End Sub
    Private Sub OpenInNewTabPaneAboveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenInNewTabPaneAboveToolStripMenuItem.Click
        ContextMenuStripFavorite.Hide()
        RaiseEvent Click_LaunchFolder(Me, New EventArgsLaunchFolder(_encodedFolderPath, EventArgsLaunchFolder.RDPOpenWhere.NewPaneAbove, False))
    End Sub
    Private Sub OpenInNewTabPaneBelowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenInNewTabPaneBelowToolStripMenuItem.Click
        ContextMenuStripFavorite.Hide()
        RaiseEvent Click_LaunchFolder(Me, New EventArgsLaunchFolder(_encodedFolderPath, EventArgsLaunchFolder.RDPOpenWhere.NewPaneBelow, False))
    End Sub

    ''' <summary>
    ''' Every event built after a change carries the new path.
    ''' </summary>
    Public Property EncodedFolderPath As String
        Get
            Return _encodedFolderPath
        End Get
        Set(value As String)
            ' The value is not checked, so Nothing or an empty string is stored and passed on in
            ' later events as it is.
            _encodedFolderPath = value
        End Set
    End Property
    ''' <summary>
    ''' Only the label text changes; Text and Name keep the constructor's name.
    ''' </summary>
    Public WriteOnly Property FolderName As String
        Set(value As String)
            ' Example: setting "Archive" makes the heading read "Folder: Archive".
            LabelToolStripMenuItem.Text = "Folder: " & value
        End Set
    End Property

    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Me.ContextMenuStripFavorite = New System.Windows.Forms.ContextMenuStrip(components)
        Me.LabelToolStripMenuItem = New ToolStripMenuItem_BlackEnabled()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenInNewTabInActiveTabPaneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenInNewTabPaneToTheRightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenInNewTabPaneToTheLeftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenInNewTabPaneAboveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenInNewTabPaneBelowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripFavorite.SuspendLayout()
        '
        'ContextMenuStripFavorite
        '
        Me.ContextMenuStripFavorite.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelToolStripMenuItem, Me.ToolStripSeparator1, Me.OpenInNewTabInActiveTabPaneToolStripMenuItem, Me.ToolStripSeparator7, Me.OpenInNewTabPaneToTheRightToolStripMenuItem, Me.OpenInNewTabPaneToTheLeftToolStripMenuItem, Me.OpenInNewTabPaneAboveToolStripMenuItem, Me.OpenInNewTabPaneBelowToolStripMenuItem})
        Me.ContextMenuStripFavorite.Name = "ContextMenuStripFavorite"
        Me.ContextMenuStripFavorite.ShowImageMargin = False
        Me.ContextMenuStripFavorite.Size = New System.Drawing.Size(343, 148)
        '
        'LabelToolStripMenuItem
        '
        Me.LabelToolStripMenuItem.Enabled = False
        Me.LabelToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelToolStripMenuItem.Name = "LabelToolStripMenuItem"
        Me.LabelToolStripMenuItem.Size = New System.Drawing.Size(342, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(339, 6)
        '
        'OpenInNewTabInActiveTabPaneToolStripMenuItem
        '
        Me.OpenInNewTabInActiveTabPaneToolStripMenuItem.Name = "OpenInNewTabInActiveTabPaneToolStripMenuItem"
        Me.OpenInNewTabInActiveTabPaneToolStripMenuItem.Size = New System.Drawing.Size(342, 22)
        Me.OpenInNewTabInActiveTabPaneToolStripMenuItem.Text = "Open Immediate Children in &New Tab(s) in Active Tab Pane"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(339, 6)
        '
        'OpenInNewTabPaneToTheRightToolStripMenuItem
        '
        Me.OpenInNewTabPaneToTheRightToolStripMenuItem.Name = "OpenInNewTabPaneToTheRightToolStripMenuItem"
        Me.OpenInNewTabPaneToTheRightToolStripMenuItem.Size = New System.Drawing.Size(342, 22)
        Me.OpenInNewTabPaneToTheRightToolStripMenuItem.Text = "Open Immediate Children in New Tab Pane to the &Right"
        '
        'OpenInNewTabPaneToTheLeftToolStripMenuItem
        '
        Me.OpenInNewTabPaneToTheLeftToolStripMenuItem.Name = "OpenInNewTabPaneToTheLeftToolStripMenuItem"
        Me.OpenInNewTabPaneToTheLeftToolStripMenuItem.Size = New System.Drawing.Size(342, 22)
        Me.OpenInNewTabPaneToTheLeftToolStripMenuItem.Text = "Open Immediate Children in New Tab Pane to the &Left"
        '
        'OpenInNewTabPaneAboveToolStripMenuItem
        '
        Me.OpenInNewTabPaneAboveToolStripMenuItem.Name = "OpenInNewTabPaneAboveToolStripMenuItem"
        Me.OpenInNewTabPaneAboveToolStripMenuItem.Size = New System.Drawing.Size(342, 22)
        Me.OpenInNewTabPaneAboveToolStripMenuItem.Text = "Open Immediate Children in New Tab Pane &Above"
        '
        'OpenInNewTabPaneBelowToolStripMenuItem
        '
        Me.OpenInNewTabPaneBelowToolStripMenuItem.Name = "OpenInNewTabPaneBelowToolStripMenuItem"
        Me.OpenInNewTabPaneBelowToolStripMenuItem.Size = New System.Drawing.Size(342, 22)
        Me.OpenInNewTabPaneBelowToolStripMenuItem.Text = "Open Immediate Children in New Tab Pane &Below"
        Me.ContextMenuStripFavorite.ResumeLayout(False)

    End Sub

End Class
