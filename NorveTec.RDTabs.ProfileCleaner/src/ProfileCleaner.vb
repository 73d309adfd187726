' A Windows Forms dialog that finds the application's saved configuration data under the roaming
' and local application data folders, lists it, and sends the checked entries to the Recycle Bin.
' On load it fills a three-column list view, first with legacy per-version configuration folders
' and then with history and pre-upgrade backup files of the current layout, and sorts it. Each row
' keeps the full path in its third column. The delete handler reads that path back to choose
' between deleting a folder and deleting a file. After a confirmed deletion the whole list is
' rebuilt from disk.
Option Explicit On
Option Infer Off
Option Strict On

#Region " Imports "

Imports Microsoft.VisualBasic.FileIO

#End Region

Public Class ProfileCleaner

#Region " Properties and fields "

    ''' <summary>
    ''' Text shown in the second column of every legacy row, marking the row as a whole version
    ''' folder rather than a single backup file.
    ''' </summary>
    Private Const Legacy_Configuration As String = "Legacy Configuration"

#End Region

    Private Sub ProfileCleaner_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' If this form is wider than the current working area, set its width to the working area width minus a 25-pixel margin
        If My.Computer.Screen.WorkingArea.Width < Me.Width Then
            Me.Width = My.Computer.Screen.WorkingArea.Width - 25
        End If

        ' Fills the list before the form is first shown.
        ReloadAllProfiles()
    End Sub

    ''' <summary>
    ''' Rebuilds the list from disk rather than editing it in place, so any check marks are lost on
    ''' every call; it runs on load and after a confirmed deletion.
    ''' </summary>
    Private Sub ReloadAllProfiles()
        ListViewMain.Items.Clear()

        LoadLegacyRDTabsProfilesFromAllPaths()

        LoadCurrentRDTabsProfilesFromAllPaths()

        ' Sorting compares the first column's text, so rows end up grouped by version string or by
        ' the Current/Previous label instead of by the order they were loaded in.
        ListViewMain.Sorting = SortOrder.Ascending
        ListViewMain.Sort()

    End Sub

    Private Sub LoadCurrentRDTabsProfilesFromAllPaths()
        ' Both the roaming and the local application data locations are scanned; the callee skips
        ' a folder that does not exist.
        LoadCurrentRDTabsSettingsFilesToListView(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\NorveTec\RD Tabs")

        LoadCurrentRDTabsSettingsFilesToListView(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NorveTec\RD Tabs")

    End Sub

    ''' <summary>
    ''' Makes six separate passes over the top level of root, one per name pattern, so rows are
    ''' grouped by pattern in load order. Patterns containing ".history." are labelled "Current" and
    ''' those containing ".old." are labelled "Previous". The second column joins a fixed caption to
    ''' the file's last write date in the current culture's short date format, and the third column
    ''' holds the full path.
    ''' </summary>
    Private Sub LoadCurrentRDTabsSettingsFilesToListView(root As String)
        If My.Computer.FileSystem.DirectoryExists(root) Then
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(root, FileIO.SearchOption.SearchTopLevelOnly, "Settings.history.*")
                Dim myFileInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(foundFile)
                Dim myListItem As New ListViewItem("Current")
                myListItem.SubItems.Add("Settings History - " & myFileInfo.LastWriteTime.ToShortDateString())
                myListItem.SubItems.Add(foundFile)
                ListViewMain.Items.Add(myListItem)
                ' Only clears the local reference; the FileInfo is not disposable and nothing else
                ' is released here.
                myFileInfo = Nothing
            Next
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(root, FileIO.SearchOption.SearchTopLevelOnly, "PersistentStorage.history.*")
                Dim myFileInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(foundFile)
                Dim myListItem As New ListViewItem("Current")
                myListItem.SubItems.Add("Persistent Storage History - " & myFileInfo.LastWriteTime.ToShortDateString())
                myListItem.SubItems.Add(foundFile)
                ListViewMain.Items.Add(myListItem)
                myFileInfo = Nothing
            Next
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(root, FileIO.SearchOption.SearchTopLevelOnly, "Favorites.history.*")
                Dim myFileInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(foundFile)
                Dim myListItem As New ListViewItem("Current")
                myListItem.SubItems.Add("Favorites History - " & myFileInfo.LastWriteTime.ToShortDateString())
                myListItem.SubItems.Add(foundFile)
                ListViewMain.Items.Add(myListItem)
                myFileInfo = Nothing
            Next
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(root, FileIO.SearchOption.SearchTopLevelOnly, "Settings.old.*")
                Dim myFileInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(foundFile)
                Dim myListItem As New ListViewItem("Previous")
                myListItem.SubItems.Add("Settings Pre-Upgrade - " & myFileInfo.LastWriteTime.ToShortDateString())
                myListItem.SubItems.Add(foundFile)
                ListViewMain.Items.Add(myListItem)
                myFileInfo = Nothing
            Next
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(root, FileIO.SearchOption.SearchTopLevelOnly, "PersistentStorage.old.*")
                Dim myFileInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(foundFile)
                Dim myListItem As New ListViewItem("Previous")
                myListItem.SubItems.Add("Persistent Storage Pre-Upgrade - " & myFileInfo.LastWriteTime.ToShortDateString())
                myListItem.SubItems.Add(foundFile)
                ListViewMain.Items.Add(myListItem)
                myFileInfo = Nothing
            Next
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(root, FileIO.SearchOption.SearchTopLevelOnly, "Favorites.old.*")
                Dim myFileInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(foundFile)
                Dim myListItem As New ListViewItem("Previous")
                myListItem.SubItems.Add("Favorites Pre-Upgrade - " & myFileInfo.LastWriteTime.ToShortDateString())
                myListItem.SubItems.Add(foundFile)
                ListViewMain.Items.Add(myListItem)
                myFileInfo = Nothing
            Next
        End If
    End Sub

    ''' <summary>
    ''' The legacy layout sits one level higher than the current one, directly under the vendor
    ''' folder instead of its per-product subfolder.
    ''' </summary>
    Private Sub LoadLegacyRDTabsProfilesFromAllPaths()
        LoadLegacyRDTabsProfiles(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\NorveTec")

        LoadLegacyRDTabsProfiles(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NorveTec")

    End Sub

    Private Sub LoadLegacyRDTabsProfiles(root As String)
        If My.Computer.FileSystem.DirectoryExists(root) Then
            ' Populate the versions list with just upgradeable versions
            Dim ProductName As String
            For Each foundpath As String In My.Computer.FileSystem.GetDirectories(root)
                ' The last part of the path, e.g. "RDTabs.exe_X" for "C:\Z\RDTabs.exe_X", whichever
                ' separator the system returns.
                ProductName = IO.Path.GetFileName(foundpath)
                ' Case-insensitive prefix test against the two literal folder-name prefixes.
                ' Strings.Left returns the whole string when it is shorter than the count, so a
                ' shorter name never equals a prefix. For example, any name whose first ten
                ' characters upper-case to the first literal matches, whatever follows the prefix.
                If Strings.Left(ProductName, 10).ToUpper = "RDTABS.EXE" OrElse Strings.Left(ProductName, 17).ToUpper = "RDTABS.VSHOST.EXE" Then
                    AddLegacyVersionsToListView(foundpath)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each subfolder of a matching product folder becomes one row, with the folder name, possibly
    ''' shortened, shown as the version.
    ''' </summary>
    Private Sub AddLegacyVersionsToListView(root As String)
        For Each foundpath As String In My.Computer.FileSystem.GetDirectories(root)
            ' Add an entry to the versions list
            Dim ProductVersion As String = IO.Path.GetFileName(foundpath)
            If ProductVersion.Split("."c).Length >= 4 Then ProductVersion = Strings.Left(ProductVersion, ProductVersion.LastIndexOf("."))
            ' Add the item
            Dim myListItem As New ListViewItem(ProductVersion)
            myListItem.SubItems.Add(Legacy_Configuration)
            ' The full folder path is read back by the delete handler, which looks up this third
            ' column by index 2.
            myListItem.SubItems.Add(foundpath)
            ListViewMain.Items.Add(myListItem)
        Next

    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Private Sub LinkLabelSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelSelectAll.LinkClicked
        For Each myItem As ListViewItem In ListViewMain.Items
            myItem.Checked = True
        Next
    End Sub

    Private Sub LinkLabelSelectNone_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelSelectNone.LinkClicked
        For Each myItem As ListViewItem In ListViewMain.Items
            myItem.Checked = False
        Next
    End Sub

    Private Sub LinkLabelInvert_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelInvert.LinkClicked
        For Each myItem As ListViewItem In ListViewMain.Items
            ' Flips each row's check state independently, so checked rows become unchecked and the
            ' others become checked.
            myItem.Checked = Not myItem.Checked
        Next
    End Sub

    ''' <summary>
    ''' Counts the checked rows and asks for confirmation. It then shows a wait label, moves each
    ''' checked path to the Recycle Bin and reloads the list.
    ''' </summary>
    Private Sub ButtonDelete_Click(sender As Object, e As EventArgs) Handles ButtonDelete.Click
        Try
            ' First, check to see if at least one configuration path was selected
            Dim loopexportcounter As Integer = 0
            For Each myItem As ListViewItem In ListViewMain.Items
                If myItem.Checked Then loopexportcounter += 1
            Next
            ' With nothing checked it exits early; the Finally block still runs and hides a label
            ' that was never shown.
            If loopexportcounter <= 0 Then
                MessageBox.Show("No configuration paths were selected for deletion.", "Cannot delete", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Convert loopexportcounter to a string
            Dim ExportCount As String = loopexportcounter.ToString()

            If (MessageBox.Show("Are you sure you want to delete the " & ExportCount & " selected RD Tabs configuration folder(s)/file(s)?", "Are you sure?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes) Then
                LabelWait.Enabled = True
                LabelWait.Visible = True
                LabelWait.BringToFront()
                ' Refresh and DoEvents let the wait label paint before the deletions, which run on
                ' the UI thread and block it until they finish.
                Me.Refresh()
                Application.DoEvents()
                ' Loop through the checked items and delete them
                For Each myItem As ListViewItem In ListViewMain.Items
                    If myItem.Checked Then
                        Try
                            Dim fileToDelete As String = myItem.SubItems.Item(2).Text.ToString
                            ' A path that is not an existing folder is treated as a file. If the
                            ' file is gone too, DeleteFile throws, and that exception is not the
                            ' cancel case caught below.
                            If My.Computer.FileSystem.DirectoryExists(fileToDelete) Then
                                ' OnlyErrorDialogs shows shell dialogs only when a deletion fails.
                                ' With ThrowException, cancelling such a dialog raises
                                ' OperationCanceledException, which is caught for this item so the
                                ' loop goes on to the remaining checked rows.
                                My.Computer.FileSystem.DeleteDirectory(myItem.SubItems.Item(2).Text.ToString, UIOption.OnlyErrorDialogs, RecycleOption.SendToRecycleBin, UICancelOption.ThrowException)
                            Else
                                My.Computer.FileSystem.DeleteFile(myItem.SubItems.Item(2).Text.ToString, UIOption.OnlyErrorDialogs, RecycleOption.SendToRecycleBin, UICancelOption.ThrowException)
                            End If
                        Catch ex As OperationCanceledException
                            ' Do nothing
                        End Try
                    End If
                Next
                ' Any exception other than a cancel leaves the outer Try before this reload, so
                ' the list can still show rows that were already deleted; the Finally block still
                ' hides the wait label.
                ReloadAllProfiles()
            End If
        Finally
            LabelWait.SendToBack()
            LabelWait.Enabled = False
            LabelWait.Visible = False
        End Try
    End Sub

End Class
