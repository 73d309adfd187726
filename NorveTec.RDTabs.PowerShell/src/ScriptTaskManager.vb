''' <summary>
''' Shows script engine threads in two list views, one for running threads and one for completed
''' threads. The lists are reconciled with the engine's thread lists when the form loads and on
''' every timer tick. Rows are matched by thread ID, so an existing row is reused and its columns
''' are never rewritten. Cancel, from the button or the menu, asks before cancelling each selected
''' running thread and pauses the timer meanwhile. View, from the button, the menu or a
''' double-click, opens the output of the first selected completed thread in a modal viewer.
''' </summary>
Public Class ScriptTaskManager
    Private Sub ScriptTaskManager_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateScripts()
    End Sub

    Private Sub TimerUpdate_Tick(sender As Object, e As EventArgs) Handles TimerUpdate.Tick
        UpdateScripts()
    End Sub

    ''' <summary>
    ''' Each list gets two passes: find or add a row for every thread, then remove any row not
    ''' returned in the first pass. Running threads 1 and 3 against rows 1 and 2 keep row 1, add row
    ''' 3 and drop row 2.
    ''' </summary>
    Private Sub UpdateScripts()
        Dim ViewedRunningScripts As New List(Of ListViewItemEngineThread)
        Dim ViewedStoppedScripts As New List(Of ListViewItemEngineThread)

        For Each et As Engine.EngineThread In Engine.GetRunningThreads
            ViewedRunningScripts.Add(UpdateListView(Me.ListViewRunning, et))
        Next

        For Each li As ListViewItemEngineThread In Me.ListViewRunning.Items
            If Not ViewedRunningScripts.Contains(li) Then ViewedStoppedScripts.Add(li)
        Next

        ' Removals are collected during the scan and applied only afterwards.
        For Each li In ViewedStoppedScripts
            Me.ListViewRunning.Items.Remove(li)
        Next

        ' The same two lists are emptied and reused for the completed view.
        ViewedRunningScripts.Clear()
        ViewedStoppedScripts.Clear()

        For Each et As Engine.EngineThread In Engine.GetCompletedThreads
            ViewedRunningScripts.Add(UpdateListView(Me.ListViewStopped, et))
        Next

        For Each li As ListViewItemEngineThread In Me.ListViewStopped.Items
            If Not ViewedRunningScripts.Contains(li) Then ViewedStoppedScripts.Add(li)
        Next

        For Each li In ViewedStoppedScripts
            Me.ListViewStopped.Items.Remove(li)
        Next
    End Sub

    ''' <summary>
    ''' Linear search by thread ID. A match is returned as it stands, so its start, end and error
    ''' columns keep the values from when the row was created.
    ''' </summary>
    Private Function UpdateListView(lv As ListView, et As Engine.EngineThread) As ListViewItemEngineThread
        For Each item As ListViewItemEngineThread In lv.Items
            If item.Thread.ID = et.ID Then
                Return item
            End If
        Next

        Dim li As New ListViewItemEngineThread(et)
        lv.Items.Add(li)
        Return li
    End Function


    Private Sub ListViewStopped_DoubleClick(sender As Object, e As EventArgs) Handles ListViewStopped.DoubleClick
        ButtonView_Click(sender, e)
    End Sub

    Private Sub ListViewRunning_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewRunning.SelectedIndexChanged
        ' Cancel accepts any number of selected rows, while View below requires exactly one.
        If Me.ListViewRunning.SelectedItems.Count > 0 Then
            Me.ButtonCancel.Enabled = True
            Me.CancelScriptToolStripMenuItem.Enabled = True
        Else
            Me.ButtonCancel.Enabled = False
            Me.CancelScriptToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub ListViewStopped_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewStopped.SelectedIndexChanged
        If Me.ListViewStopped.SelectedItems.Count = 1 Then
            Me.ButtonView.Enabled = True
            Me.ViewOutputToolStripMenuItem.Enabled = True
        Else
            Me.ButtonView.Enabled = False
            Me.ViewOutputToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub CancelScriptToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelScriptToolStripMenuItem.Click
        ButtonCancel_Click(sender, e)
    End Sub

    Private Sub ViewOutputToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewOutputToolStripMenuItem.Click
        ButtonView_Click(sender, e)
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Dim DoUpdate As Boolean = False
        ' While a confirmation box is open, a tick could refresh the list and remove rows from the
        ' selection being walked, so the timer is paused.
        Me.TimerUpdate.Stop()
        For Each li As ListViewItemEngineThread In Me.ListViewRunning.SelectedItems
            If MessageBox.Show("Are you sure you want to cancel running script " & li.Thread.Name & "?", "Cancel?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                li.Thread.Cancel()
                DoUpdate = True
            End If
        Next
        ' Refreshes at once only if at least one thread was cancelled.
        If DoUpdate Then
            UpdateScripts()
        End If
        Me.TimerUpdate.Start()
    End Sub


    Private Sub ButtonView_Click(sender As Object, e As EventArgs) Handles ButtonView.Click
        For Each li As ListViewItemEngineThread In Me.ListViewStopped.SelectedItems
            Dim sov As New ScriptOutputViewer
            Dim ResultText As String = li.Thread.Result
            ' A result that is empty or only whitespace is shown as a placeholder.
            If ResultText.Trim.Length <= 0 Then ResultText = "<No output>"
            sov.TextBoxOutput.Text = ResultText.ToString
            ' Puts the caret at the start with nothing selected.
            sov.TextBoxOutput.SelectionStart = 0
            sov.TextBoxOutput.SelectionLength = 0
            sov.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            sov.Dispose()
            ' Only the first selected row is shown.
            Exit For
        Next
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A list row that keeps its engine thread so handlers can reach it from the selection.
    ''' </summary>
    Public Class ListViewItemEngineThread
        Inherits ListViewItem

        Public Property Thread As Engine.EngineThread

        Public Sub New(et As Engine.EngineThread)
            Me.Thread = et
            Me.Text = et.Name
            ' The subitems fill the start, end and error-flag columns as text, captured once.
            Me.SubItems.Add(et.StartTime.ToString)
            Me.SubItems.Add(et.EndTime.ToString)
            Me.SubItems.Add(et.HadErrors.ToString)
        End Sub

    End Class
End Class
