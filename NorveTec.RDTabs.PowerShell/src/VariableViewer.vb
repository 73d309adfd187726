''' <summary>
''' Shows every entry of a dictionary as a key and value row in a list view, and lets the user
''' delete the selected entries. Each deletion removes the entry from both the list and the
''' dictionary the caller passed in. The public constructor fills the list only once, so later
''' changes made to the dictionary elsewhere do not appear. The remove button is enabled only while
''' at least one row is selected; the selection handler keeps it in step, and the constructor calls
''' that handler once after filling the list.
''' </summary>
Public Class VariableViewer

    ''' <summary>
    ''' Holds the caller's own dictionary, so removals here change the caller's collection.
    ''' </summary>
    Private _variables As IDictionary = Nothing

    Private Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal variables As IDictionary, ByVal Title As String)
        ' Runs the private constructor first so the controls exist before the list is filled.
        Me.New()
        _variables = variables
        Me.Text = Title

        Dim Enumerator As IDictionaryEnumerator = _variables.GetEnumerator

        Do While Enumerator.MoveNext

            Dim item As Object = Enumerator.Current

            ' Key and Value are resolved late-bound from the boxed DictionaryEntry; a Nothing
            ' value is shown as an empty string.
            Me.ListView1.Items.Add(New ListViewItemVariable(item.Key, If(item.Value Is Nothing, String.Empty, item.Value.ToString)))

        Loop

        ' Update the remove button
        Me.ListView1_SelectedIndexChanged(Me, EventArgs.Empty)

    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Private Sub ButtonRemoveVariable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRemove.Click

        If MessageBox.Show("Are you sure you want to remove the selected variables from the collection?", "Remove Selected Variables?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then

            Dim SelectedItems As New List(Of ListViewItemVariable)

            ' The selected rows are copied first because removing rows from the list view while
            ' looping over its SelectedItems would change that collection mid-loop.
            For Each item In Me.ListView1.SelectedItems
                SelectedItems.Add(DirectCast(item, ListViewItemVariable))
            Next

            For Each item In SelectedItems
                ' Remove variable from collection
                _variables.Remove(item.Text)
                ' Remove listviewitem
                Me.ListView1.Items.Remove(item)
            Next

        End If

    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

        If Me.ListView1.SelectedItems.Count > 0 Then
            Me.ButtonRemove.Enabled = True
        Else
            Me.ButtonRemove.Enabled = False
        End If

    End Sub

    Private Class ListViewItemVariable
        Inherits ListViewItem
        Public Sub New(ByVal key As String, ByVal obj As Object)
            Me.Text = key
            ' The caller already passes a string, which becomes the value column.
            Me.SubItems.Add(obj.ToString)
        End Sub
    End Class

End Class
