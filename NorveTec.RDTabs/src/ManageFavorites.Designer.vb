<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManageFavorites
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TreeViewFavorites = New System.Windows.Forms.TreeView()
        Me.PanelButtons = New System.Windows.Forms.Panel()
        Me.ButtonNewFavorite = New System.Windows.Forms.Button()
        Me.ButtonNewFolder = New System.Windows.Forms.Button()
        Me.ButtonEdit = New System.Windows.Forms.Button()
        Me.ButtonRename = New System.Windows.Forms.Button()
        Me.ButtonMove = New System.Windows.Forms.Button()
        Me.ButtonDelete = New System.Windows.Forms.Button()
        Me.ButtonImport = New System.Windows.Forms.Button()
        Me.ButtonExport = New System.Windows.Forms.Button()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.PanelButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreeViewFavorites
        '
        Me.TreeViewFavorites.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewFavorites.HideSelection = False
        Me.TreeViewFavorites.LabelEdit = True
        Me.TreeViewFavorites.Location = New System.Drawing.Point(0, 0)
        Me.TreeViewFavorites.Name = "TreeViewFavorites"
        Me.TreeViewFavorites.Size = New System.Drawing.Size(340, 400)
        Me.TreeViewFavorites.TabIndex = 0
        '
        'PanelButtons
        '
        Me.PanelButtons.Controls.Add(Me.ButtonNewFavorite)
        Me.PanelButtons.Controls.Add(Me.ButtonNewFolder)
        Me.PanelButtons.Controls.Add(Me.ButtonEdit)
        Me.PanelButtons.Controls.Add(Me.ButtonRename)
        Me.PanelButtons.Controls.Add(Me.ButtonMove)
        Me.PanelButtons.Controls.Add(Me.ButtonDelete)
        Me.PanelButtons.Controls.Add(Me.ButtonImport)
        Me.PanelButtons.Controls.Add(Me.ButtonExport)
        Me.PanelButtons.Controls.Add(Me.ButtonClose)
        Me.PanelButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelButtons.Location = New System.Drawing.Point(340, 0)
        Me.PanelButtons.Name = "PanelButtons"
        Me.PanelButtons.Size = New System.Drawing.Size(136, 400)
        Me.PanelButtons.TabIndex = 1
        '
        'ButtonNewFavorite
        '
        Me.ButtonNewFavorite.Location = New System.Drawing.Point(8, 8)
        Me.ButtonNewFavorite.Name = "ButtonNewFavorite"
        Me.ButtonNewFavorite.Size = New System.Drawing.Size(120, 25)
        Me.ButtonNewFavorite.TabIndex = 0
        Me.ButtonNewFavorite.Text = "New &Favorite..."
        '
        'ButtonNewFolder
        '
        Me.ButtonNewFolder.Location = New System.Drawing.Point(8, 39)
        Me.ButtonNewFolder.Name = "ButtonNewFolder"
        Me.ButtonNewFolder.Size = New System.Drawing.Size(120, 25)
        Me.ButtonNewFolder.TabIndex = 1
        Me.ButtonNewFolder.Text = "New F&older"
        '
        'ButtonEdit
        '
        Me.ButtonEdit.Location = New System.Drawing.Point(8, 70)
        Me.ButtonEdit.Name = "ButtonEdit"
        Me.ButtonEdit.Size = New System.Drawing.Size(120, 25)
        Me.ButtonEdit.TabIndex = 2
        Me.ButtonEdit.Text = "&Edit..."
        '
        'ButtonRename
        '
        Me.ButtonRename.Location = New System.Drawing.Point(8, 101)
        Me.ButtonRename.Name = "ButtonRename"
        Me.ButtonRename.Size = New System.Drawing.Size(120, 25)
        Me.ButtonRename.TabIndex = 3
        Me.ButtonRename.Text = "&Rename"
        '
        'ButtonMove
        '
        Me.ButtonMove.Location = New System.Drawing.Point(8, 132)
        Me.ButtonMove.Name = "ButtonMove"
        Me.ButtonMove.Size = New System.Drawing.Size(120, 25)
        Me.ButtonMove.TabIndex = 4
        Me.ButtonMove.Text = "&Move..."
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Location = New System.Drawing.Point(8, 163)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(120, 25)
        Me.ButtonDelete.TabIndex = 5
        Me.ButtonDelete.Text = "&Delete"
        '
        'ButtonImport
        '
        Me.ButtonImport.Location = New System.Drawing.Point(8, 210)
        Me.ButtonImport.Name = "ButtonImport"
        Me.ButtonImport.Size = New System.Drawing.Size(120, 25)
        Me.ButtonImport.TabIndex = 6
        Me.ButtonImport.Text = "&Import..."
        '
        'ButtonExport
        '
        Me.ButtonExport.Location = New System.Drawing.Point(8, 241)
        Me.ButtonExport.Name = "ButtonExport"
        Me.ButtonExport.Size = New System.Drawing.Size(120, 25)
        Me.ButtonExport.TabIndex = 7
        Me.ButtonExport.Text = "E&xport..."
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(8, 367)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(120, 25)
        Me.ButtonClose.TabIndex = 8
        Me.ButtonClose.Text = "&Close"
        '
        'ManageFavorites
        '
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(476, 400)
        Me.Controls.Add(Me.TreeViewFavorites)
        Me.Controls.Add(Me.PanelButtons)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(360, 400)
        Me.Name = "ManageFavorites"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manage Favorites"
        Me.PanelButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TreeViewFavorites As System.Windows.Forms.TreeView
    Friend WithEvents PanelButtons As System.Windows.Forms.Panel
    Friend WithEvents ButtonNewFavorite As System.Windows.Forms.Button
    Friend WithEvents ButtonNewFolder As System.Windows.Forms.Button
    Friend WithEvents ButtonEdit As System.Windows.Forms.Button
    Friend WithEvents ButtonRename As System.Windows.Forms.Button
    Friend WithEvents ButtonMove As System.Windows.Forms.Button
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonImport As System.Windows.Forms.Button
    Friend WithEvents ButtonExport As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
End Class
