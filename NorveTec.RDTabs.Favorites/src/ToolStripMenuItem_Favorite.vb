''' <summary>
''' Represents one saved connection favorite as a menu item whose text comes from the favorite's
''' name. A normal click raises Click_LaunchFavorite with the Default placement. A right mouse-up or
''' the Apps key opens ContextMenuStripFavorite and raises Click_ContextMenuOpened. Each
''' context-menu entry closes that menu, then raises Click_LaunchFavorite with its own placement
''' value. Every event carries the current FavoriteProperties, so listeners decide how to open the
''' connection.
''' </summary>
Public Class ToolStripMenuItem_Favorite
	Inherits ToolStripMenuItem

	Private _favoriteProperties As ConnectionProperties.RDPConnectionProperties = Nothing

	Public Event Click_LaunchFavorite(ByVal sender As Object, ByVal e As EventArgsLaunchFavorite)
	Public Event Click_ContextMenuOpened(ByVal sender As Object, ByVal e As EventArgsLaunchFavorite)

	Private _ignoreNextVisibilityChange As Boolean = False

	Public Sub New(ByVal newProp As ConnectionProperties.RDPConnectionProperties)
		MyBase.New()

		' This call is required by the designer.
		InitializeComponent()

		' The property setter also sets Me.Text from FavoriteName, so newProp must not be Nothing.
		Me.FavoriteProperties = newProp
		' Labels the context menu with the favorite's name, while the item itself shows only the
		' bare name.
		LabelToolStripMenuItem.Text = "Favorite: " + newProp.FavoriteName

		' Add any initialization after the InitializeComponent() call.

	End Sub

	Protected Overrides Sub OnClick(e As EventArgs)
		MyBase.OnClick(e)
		' The base handler runs first, then the launch event always uses the Default placement.
		RaiseEvent Click_LaunchFavorite(Me, New EventArgsLaunchFavorite(Me.FavoriteProperties, EventArgsLaunchFavorite.RDPOpenWhere.Default, False))
	End Sub

	Protected Overrides Function ProcessCmdKey(ByRef m As Message, keyData As Keys) As Boolean
		If keyData = Keys.Apps Then
			' IIf evaluates both branches and returns Object, which is converted to Point here.
			' Without a parent, the menu opens at the fixed point (20,20).
			Dim mnuPosition As Point = IIf(Me.Parent IsNot Nothing, Me.Parent.Location, New Point(20, 20))
			Me.ContextMenuStripFavorite.Show(mnuPosition)
			Me.ContextMenuStripFavorite.Focus()
			' Closes this item's own dropdown so that only the context menu stays open and
			' focused.
			Me.HideDropDown()
			' The third argument is True only on this keyboard path. The mouse path passes False,
			' which lets listeners tell the two apart.
			RaiseEvent Click_ContextMenuOpened(Me, New EventArgsLaunchFavorite(Me.FavoriteProperties, EventArgsLaunchFavorite.RDPOpenWhere.Default, True))
			' Returning True marks the Apps key as handled, so the base class does not process it.
			Return True
		End If
		Return MyBase.ProcessCmdKey(m, keyData)
	End Function

	Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
		MyBase.OnMouseUp(e)

		' Only the right button opens the context menu, and it appears at the current screen
		' cursor position.
		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			Me.ContextMenuStripFavorite.Show(Control.MousePosition)
			RaiseEvent Click_ContextMenuOpened(Me, New EventArgsLaunchFavorite(Me.FavoriteProperties, EventArgsLaunchFavorite.RDPOpenWhere.Default, False))
		End If
	End Sub

	Private Sub OpenInActiveTabToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenInActiveTabToolStripMenuItem.Click
		' The menu is hidden before the event is raised, so it is already closed when launch
		' handlers run. The other placement handlers below follow the same order.
		Me.ContextMenuStripFavorite.Hide()
		RaiseEvent Click_LaunchFavorite(Me, New EventArgsLaunchFavorite(Me.FavoriteProperties, EventArgsLaunchFavorite.RDPOpenWhere.ActiveTab, False))
	End Sub

	Private Sub OpenInNewTabInActiveTabPaneToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenInNewTabInActiveTabPaneToolStripMenuItem.Click
		Me.ContextMenuStripFavorite.Hide()
		RaiseEvent Click_LaunchFavorite(Me, New EventArgsLaunchFavorite(Me.FavoriteProperties, EventArgsLaunchFavorite.RDPOpenWhere.NewTabInActivePane, False))
	End Sub

	Private Sub OpenInNewTabPaneToTheRightToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenInNewTabPaneToTheRightToolStripMenuItem.Click
		Me.ContextMenuStripFavorite.Hide()
		RaiseEvent Click_LaunchFavorite(Me, New EventArgsLaunchFavorite(Me.FavoriteProperties, EventArgsLaunchFavorite.RDPOpenWhere.NewPaneToTheRight, False))
	End Sub

	Private Sub OpenInNewTabPaneToTheLeftToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenInNewTabPaneToTheLeftToolStripMenuItem.Click
		Me.ContextMenuStripFavorite.Hide()
		RaiseEvent Click_LaunchFavorite(Me, New EventArgsLaunchFavorite(Me.FavoriteProperties, EventArgsLaunchFavorite.RDPOpenWhere.NewPaneToTheLeft, False))
	End Sub

	Private Sub OpenInNewTabPaneAboveToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenInNewTabPaneAboveToolStripMenuItem.Click
		Me.ContextMenuStripFavorite.Hide()
		RaiseEvent Click_LaunchFavorite(Me, New EventArgsLaunchFavorite(Me.FavoriteProperties, EventArgsLaunchFavorite.RDPOpenWhere.NewPaneAbove, False))
	End Sub

	Private Sub OpenInNewTabPaneBelowToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenInNewTabPaneBelowToolStripMenuItem.Click
		Me.ContextMenuStripFavorite.Hide()
		RaiseEvent Click_LaunchFavorite(Me, New EventArgsLaunchFavorite(Me.FavoriteProperties, EventArgsLaunchFavorite.RDPOpenWhere.NewPaneBelow, False))
	End Sub

	Private Sub OpenInADetachedFloatingWindowToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenInADetachedFloatingWindowToolStripMenuItem.Click
		Me.ContextMenuStripFavorite.Hide()
		RaiseEvent Click_LaunchFavorite(Me, New EventArgsLaunchFavorite(Me.FavoriteProperties, EventArgsLaunchFavorite.RDPOpenWhere.Detached, False))
	End Sub

	Public Property FavoriteProperties() As ConnectionProperties.RDPConnectionProperties
		Get
			Return Me._favoriteProperties
		End Get
		Set(v As ConnectionProperties.RDPConnectionProperties)
			Me._favoriteProperties = v
			' The displayed text follows each assignment, so replacing the favorite updates the
			' item's caption.
			Me.Text = Me._favoriteProperties.FavoriteName
		End Set
	End Property

End Class
