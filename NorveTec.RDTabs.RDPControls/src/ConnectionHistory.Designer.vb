<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ConnectionHistory
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConnectionHistory))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ListViewHistory = New System.Windows.Forms.ListView()
        Me.TimeStamp = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Server = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Status = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Details = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TextBoxDetails = New System.Windows.Forms.TextBox()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.ButtonClipboard = New System.Windows.Forms.Button()
        Me.ButtonClose = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(692, 319)
        Me.SplitContainer1.SplitterDistance = 213
        Me.SplitContainer1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.ListViewHistory)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(692, 213)
        Me.Panel1.TabIndex = 0
        '
        'ListViewHistory
        '
        Me.ListViewHistory.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewHistory.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.TimeStamp, Me.Server, Me.Status, Me.Details})
        Me.ListViewHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewHistory.FullRowSelect = True
        Me.ListViewHistory.GridLines = True
        Me.ListViewHistory.HideSelection = False
        Me.ListViewHistory.Location = New System.Drawing.Point(0, 0)
        Me.ListViewHistory.MultiSelect = False
        Me.ListViewHistory.Name = "ListViewHistory"
        Me.ListViewHistory.Size = New System.Drawing.Size(688, 209)
        Me.ListViewHistory.TabIndex = 0
        Me.ListViewHistory.UseCompatibleStateImageBehavior = False
        Me.ListViewHistory.View = System.Windows.Forms.View.Details
        '
        'TimeStamp
        '
        Me.TimeStamp.Text = "Time"
        Me.TimeStamp.Width = 140
        '
        'Server
        '
        Me.Server.Text = "Computer"
        Me.Server.Width = 140
        '
        'Status
        '
        Me.Status.Text = "Status"
        Me.Status.Width = 110
        '
        'Details
        '
        Me.Details.Text = "Details"
        Me.Details.Width = 275
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.TextBoxDetails)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(692, 102)
        Me.Panel2.TabIndex = 2
        '
        'TextBoxDetails
        '
        Me.TextBoxDetails.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxDetails.Location = New System.Drawing.Point(0, 0)
        Me.TextBoxDetails.Multiline = True
        Me.TextBoxDetails.Name = "TextBoxDetails"
        Me.TextBoxDetails.ReadOnly = True
        Me.TextBoxDetails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxDetails.Size = New System.Drawing.Size(688, 98)
        Me.TextBoxDetails.TabIndex = 1
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.ButtonClipboard)
        Me.PanelBottom.Controls.Add(Me.ButtonClose)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(0, 319)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(692, 36)
        Me.PanelBottom.TabIndex = 1
        '
        'ButtonClipboard
        '
        Me.ButtonClipboard.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonClipboard.Enabled = False
        Me.ButtonClipboard.Location = New System.Drawing.Point(6, 7)
        Me.ButtonClipboard.Name = "ButtonClipboard"
        Me.ButtonClipboard.Size = New System.Drawing.Size(155, 23)
        Me.ButtonClipboard.TabIndex = 0
        Me.ButtonClipboard.Text = "C&opy Event to Clipboard"
        Me.ButtonClipboard.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(589, 7)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(97, 23)
        Me.ButtonClose.TabIndex = 0
        Me.ButtonClose.Text = "&Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'ConnectionHistory
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(692, 355)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.PanelBottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(200, 100)
        Me.Name = "ConnectionHistory"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "History - RD Tabs"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.PanelBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents TextBoxDetails As TextBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents ListViewHistory As ListView
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TimeStamp As ColumnHeader
    Friend WithEvents Server As ColumnHeader
    Friend WithEvents Details As ColumnHeader
    Friend WithEvents Status As ColumnHeader
    Friend WithEvents PanelBottom As Panel
    Friend WithEvents ButtonClose As Button
    Friend WithEvents ButtonClipboard As Button
End Class
