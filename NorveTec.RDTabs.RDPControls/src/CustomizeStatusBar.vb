''' <summary>
''' Hosts two list views in a split container, each with its own insert-marker panel and up/down
''' buttons, and keeps their layout in step. Resizing the container or moving the splitter makes
''' each list's first column as wide as the list and keeps its marker panel in step. When a list
''' reports an insert visualization, the matching panel is shown at the reported height or hidden
''' again. Selection changes in either list start a shared timer whose tick enables or disables both
''' button pairs together.
''' </summary>
Public Class CustomizeStatusBar
    Private Sub LabelTitleLeft_Paint(sender As Object, e As PaintEventArgs) Handles LabelTitleLeft.Paint
        ' Bottom is one past the last row, so subtracting 1 keeps the rule inside the label.
        e.Graphics.DrawLine(SystemPens.ControlDark, LabelTitleLeft.Left, LabelTitleLeft.Bottom - 1, LabelTitleLeft.Right, LabelTitleLeft.Bottom - 1)
    End Sub

    Private Sub LabelTitleRight_Paint(sender As Object, e As PaintEventArgs) Handles LabelTitleRight.Paint
        e.Graphics.DrawLine(SystemPens.ControlDark, LabelTitleRight.Left, LabelTitleRight.Bottom - 1, LabelTitleRight.Right, LabelTitleRight.Bottom - 1)
    End Sub

    Private Sub LabelBottomLeft_Paint(sender As Object, e As PaintEventArgs) Handles LabelBottomLeft.Paint
        ' The bottom labels get their rule along the top edge instead of the bottom.
        e.Graphics.DrawLine(SystemPens.ControlDark, LabelBottomLeft.Left, LabelBottomLeft.Top, LabelBottomLeft.Right, LabelBottomLeft.Top)
    End Sub

    Private Sub LabelBottomright_Paint(sender As Object, e As PaintEventArgs) Handles LabelBottomRight.Paint
        e.Graphics.DrawLine(SystemPens.ControlDark, LabelBottomRight.Left, LabelBottomRight.Top, LabelBottomRight.Right, LabelBottomRight.Top)
    End Sub

    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        ' Moving the splitter resizes the panes without changing the container's own size, so the
        ' size logic is run by hand.
        SplitContainer1_SizeChanged(sender, EventArgs.Empty)
    End Sub
    Private Sub SplitContainer1_SizeChanged(sender As Object, e As EventArgs) Handles SplitContainer1.SizeChanged
        ' The column guard avoids indexing Columns(0) on a list that has no columns yet.
        If ListViewLeft.Columns.Count > 0 Then
            ListViewLeft.Columns(0).Width = ListViewLeft.Width
            ' The marker panel is 10 pixels wider than its list, e.g. a 200-pixel list gives a
            ' 210-pixel panel.
            PanelInsertLeft.Width = ListViewLeft.Width + 10
        End If

        If ListViewRight.Columns.Count > 0 Then
            ListViewRight.Columns(0).Width = ListViewRight.Width
            PanelInsertRight.Width = ListViewRight.Width + 10
        End If
    End Sub

    Private Sub CustomizeStatusBar_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Each pane keeps at least 170 pixels, so the splitter cannot squeeze either list away.
        SplitContainer1.Panel1MinSize = 170
        SplitContainer1.Panel2MinSize = 170
    End Sub

    Private Sub ListViewRight_InsertVisualizationChanged(sender As Object, e As NorveTec.Controls.InsertVisualizationEventArgs) Handles ListViewRight.InsertVisualizationChanged
        If e.Visible Then
            PanelInsertRight.Left = 0
            ' e.Y is converted from screen to this form's client coordinates, then lifted one
            ' pixel.
            PanelInsertRight.Top = Me.PointToClient(New Point(0, e.Y)).Y - 1
            PanelInsertRight.Visible = True
            PanelInsertRight.BringToFront()
        Else
            ' Hiding and sending back keeps the panel from covering the list while no insert is
            ' shown.
            PanelInsertRight.Visible = False
            PanelInsertRight.SendToBack()
        End If
    End Sub

    Private Sub ListViewLeft_InsertVisualizationChanged(sender As Object, e As NorveTec.Controls.InsertVisualizationEventArgs) Handles ListViewLeft.InsertVisualizationChanged
        If e.Visible Then
            PanelInsertLeft.Left = 0
            PanelInsertLeft.Top = Me.PointToClient(New Point(0, e.Y)).Y - 1
            PanelInsertLeft.Visible = True
            PanelInsertLeft.BringToFront()
        Else
            PanelInsertLeft.Visible = False
            PanelInsertLeft.SendToBack()
        End If
    End Sub


    Private Sub ListViewLeft_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ListViewLeft.ItemSelectionChanged
        ' One click can raise several selection events; the timer gathers them into one button
        ' update.
        TimerSetUpDownArrowsEnabled.Start()
    End Sub

    Private Sub ListViewRight_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ListViewRight.ItemSelectionChanged
        TimerSetUpDownArrowsEnabled.Start()
    End Sub

    Private Sub TimerSetUpDownArrowsEnabled_Tick(sender As Object, e As EventArgs) Handles TimerSetUpDownArrowsEnabled.Tick
        ' Stopping first makes each start give a single tick.
        TimerSetUpDownArrowsEnabled.Stop()
        If ListViewLeft.SelectedItems.Count > 0 Then
            ButtonLeftDown.Enabled = True
            ButtonLeftUp.Enabled = True
        Else
            ButtonLeftDown.Enabled = False
            ButtonLeftUp.Enabled = False
        End If
        If ListViewRight.SelectedItems.Count > 0 Then
            ButtonRightDown.Enabled = True
            ButtonRightUp.Enabled = True
        Else
            ButtonRightDown.Enabled = False
            ButtonRightUp.Enabled = False
        End If
    End Sub
End Class
