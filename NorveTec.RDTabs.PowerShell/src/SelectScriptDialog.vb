''' <summary>
''' Script manager: lists the scripts of the Scripts folder and creates (name from InputName),
''' edits (EditRunPowerShellScript, whose Save writes the file), deletes and runs them. Opened with
''' selectScript True it also picks one: ScriptFileName and ScriptName then hold the choice, and
''' stay Nothing when the dialog closes without one.
''' </summary>
Public Class SelectScriptDialog

    Public Property ScriptFileName As String = Nothing
    Public Property ScriptName As String = Nothing

    ''' <summary>
    ''' Set once in the constructor; a double-click selects a script when True and edits it when
    ''' False.
    ''' </summary>
    Private _selectScript As Boolean

    Public Sub New(selectScript As Boolean)
        InitializeComponent()
        Me.Icon = My.Resources.M_PowerShellScriptManager
        _selectScript = selectScript
        ButtonSelect.Visible = selectScript
        If selectScript Then Me.Text = "Select Script - RD Tabs"
        ' FillList ends by running the selection handler, so the buttons start out matching the
        ' empty selection.
        FillList()
    End Sub

    ''' <summary>
    ''' Rebuilds the list sorted by name, with each item's Tag holding its ScriptFileItem. When
    ''' selectPath equals an item's FilePath, that item is selected again, for example the file just
    ''' saved by New or Edit. Unreadable entries are listed under their file name.
    ''' </summary>
    Private Sub FillList(Optional selectPath As String = Nothing)
        ListViewScripts.Items.Clear()
        For Each sfi As AppSettings.Scripts.ScriptFileItem In AppSettings.Scripts.GetScriptList.OrderBy(Function(s) s.Name)
            Dim li As New ListViewItem(If(sfi.IsError, "<Unreadable: " & IO.Path.GetFileName(sfi.FilePath) & ">", sfi.Name))
            li.Tag = sfi
            ListViewScripts.Items.Add(li)
            If sfi.FilePath = selectPath Then li.Selected = True
        Next
        ' Called directly so the button states follow the new selection, including the case where
        ' no item is selected.
        ListViewScripts_SelectedIndexChanged(Me, EventArgs.Empty)
    End Sub

    Private ReadOnly Property SelectedScript As AppSettings.Scripts.ScriptFileItem
        Get
            ' Returns Nothing when no item is selected, which every caller checks before using the
            ' result.
            If ListViewScripts.SelectedItems.Count = 0 Then Return Nothing
            Return DirectCast(ListViewScripts.SelectedItems(0).Tag, AppSettings.Scripts.ScriptFileItem)
        End Get
    End Property

    Private Sub ListViewScripts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewScripts.SelectedIndexChanged
        Dim sfi As AppSettings.Scripts.ScriptFileItem = SelectedScript
        ButtonDelete.Enabled = sfi IsNot Nothing
        ' An unreadable entry can only be deleted. Edit, Run and Select all need a readable
        ' script.
        ButtonEdit.Enabled = sfi IsNot Nothing AndAlso Not sfi.IsError
        ButtonRun.Enabled = ButtonEdit.Enabled
        ButtonSelect.Enabled = ButtonEdit.Enabled
    End Sub

    Private Sub ListViewScripts_DoubleClick(sender As Object, e As EventArgs) Handles ListViewScripts.DoubleClick
        If _selectScript Then ButtonSelect_Click(sender, e) Else ButtonEdit_Click(sender, e)
    End Sub

    Private Sub ButtonNew_Click(sender As Object, e As EventArgs) Handles ButtonNew.Click
        Dim nameDialog As New InputName
        ' Cancelling the name dialog creates nothing.
        If nameDialog.ShowDialog(Me) <> DialogResult.OK Then Return
        Dim f As AppSettings.RDTScriptFile = AppSettings.RDTScriptFile.NewFile()
        f.Name = nameDialog.ScriptName
        ' The list is refilled, with the new script selected, only when EditScript returns True
        ' after saving it.
        If EditScript(f) Then FillList(f.FilePath)
    End Sub

    Private Sub ButtonEdit_Click(sender As Object, e As EventArgs) Handles ButtonEdit.Click
        Dim sfi As AppSettings.Scripts.ScriptFileItem = SelectedScript
        If sfi Is Nothing OrElse sfi.IsError Then Return
        Dim f As AppSettings.RDTScriptFile = sfi.LoadFile()
        ' A Nothing from LoadFile is treated as a failure, and the message shows the item's
        ' Exception.
        If f Is Nothing Then
            MessageBox.Show("Unable to load the script: " & sfi.Exception.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf EditScript(f) Then
            FillList(f.FilePath)
        End If
    End Sub

    ''' <summary>
    ''' The file is written only when the editor closes through Save.
    ''' </summary>
    Private Function EditScript(f As AppSettings.RDTScriptFile) As Boolean
        Using editor As New EditRunPowerShellScript()
            editor.ScriptName = f.Name
            editor.TextBoxScript.Text = f.Source
            ' Returning inside Using still disposes the editor, and f keeps its old Source on
            ' cancel.
            If editor.ShowDialog(Me) <> DialogResult.OK Then Return False
            f.Source = editor.TextBoxScript.Text
        End Using
        ' The text was copied into f before the editor was disposed, so Save writes the edited
        ' source.
        f.Save()
        Return True
    End Function

    Private Sub ButtonDelete_Click(sender As Object, e As EventArgs) Handles ButtonDelete.Click
        Dim sfi As AppSettings.Scripts.ScriptFileItem = SelectedScript
        If sfi Is Nothing Then Return
        ' Button2 makes No the default, so pressing Enter does not delete.
        If MessageBox.Show("Are you sure you want to delete script " & ListViewScripts.SelectedItems(0).Text & "?", "Delete?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' The path is rebuilt the way DeleteFile expects its folder part.
            AppSettings.RDTScriptFile.DeleteFile(AppSettings.Scripts.ScriptNameToFullPath(IO.Path.GetFileName(sfi.FilePath)))
            ' No path is passed, so nothing is selected afterwards and FillList disables the
            ' selection buttons.
            FillList()
        End If
    End Sub

    ''' <summary>
    ''' The run shows in the script task manager, where its output can be viewed.
    ''' </summary>
    Private Sub ButtonRun_Click(sender As Object, e As EventArgs) Handles ButtonRun.Click
        Dim sfi As AppSettings.Scripts.ScriptFileItem = SelectedScript
        If sfi Is Nothing OrElse sfi.IsError Then Return
        ' Only the bare file name is passed, not the full path.
        Engine.ExecuteScriptFile(IO.Path.GetFileName(sfi.FilePath))
    End Sub

    Private Sub ButtonSelect_Click(sender As Object, e As EventArgs) Handles ButtonSelect.Click
        Dim sfi As AppSettings.Scripts.ScriptFileItem = SelectedScript
        If sfi Is Nothing OrElse sfi.IsError Then Return
        ScriptFileName = IO.Path.GetFileName(sfi.FilePath)
        ScriptName = sfi.Name
        ' The OK result lets the caller tell a chosen script from a plain close, which leaves both
        ' properties Nothing.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Close()
    End Sub
End Class
