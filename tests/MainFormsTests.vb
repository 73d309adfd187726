Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports NorveTec.RDTabs
Imports NorveTec.RDTabs.ConnectionProperties
Imports Xunit

''' <summary>
''' These are helpers shared by the form tests below. Each test calls ResetFavorites first, so
''' favorites and folders from an earlier test cannot reach its assertions.
''' </summary>
Friend Module MainFormsData
    ''' <summary>
    ''' Empty favorites (a top folder only) in a config folder of the test's home.
    ''' </summary>
    Sub ResetFavorites()
        ' Init points the config path at the application-data folder, which is also where
        ' FavoritesXml reads Favorites.xml from.
        AppSettings.ConfigInit.Init(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "NorveTec\RD Tabs")
        ' Replacing both the folder tree and the collection leaves an empty root named ROOT. Every
        ' encoded folder path used in these tests starts with that segment.
        AppSettings.Favorites.Folders = New Favorites.FavoritesFolder("ROOT", Nothing)
        AppSettings.Favorites.Collection = New Favorites.Favorites
    End Sub

    ''' <summary>
    ''' Builds a favorite without adding it to any collection. folderPath is a backslash-separated
    ''' path from the root, such as ROOT\Work\Data.
    ''' </summary>
    Function NewFavorite(server As String, name As String, Optional folderPath As String = "ROOT") As RDPConnectionProperties
        Dim fav As New RDPConnectionProperties()
        fav.ServerName = server
        fav.FavoriteName = name
        fav.EncodedFavoriteFolderPath = folderPath
        Return fav
    End Function

    Function FavoritesXml() As String
        ' Reads the file the forms save to, so assertions can check what reached disk and not only
        ' the objects in memory.
        Return File.ReadAllText(Path.Combine(AppSettings.ConfigInit.ConfigPath, "Favorites.xml"))
    End Function
End Module

''' <summary>
''' Drives the favorites manager through its methods rather than through mouse input. Each change is
''' expected both in the favorite objects and in Favorites.xml.
''' </summary>
Public Class ManageFavoritesTests
    <Fact>
    Public Sub MovingAFavoriteToAnotherFolderIsSavedToFavoritesXml()
        ResetFavorites()
        Dim fav As RDPConnectionProperties = NewFavorite("web01", "Web")
        Using frm As New ManageFavorites()
            Dim work As TreeNodeFolder = frm.AddFolder(frm.RootNode, "Work")
            frm.AddFolder(frm.RootNode, "Lab")
            ' Adding the favorite to Work rewrites its encoded path, so the favorite itself
            ' records which folder holds it.
            Assert.True(frm.AddFavorite(fav, work.GetFolderReference()))
            Assert.Equal("ROOT\Work", fav.EncodedFavoriteFolderPath)

            ' After AddFavorite the new favorite's node is the selected one, which is why
            ' SelectedNode is what gets moved. The target folder is given as path segments
            ' starting from the root.
            Assert.True(frm.MoveNode(frm.TreeViewFavorites.SelectedNode, {"ROOT", "Lab"}))
            Assert.Equal("ROOT\Lab", fav.EncodedFavoriteFolderPath)
            Assert.Equal("Lab", frm.TreeViewFavorites.SelectedNode.Parent.Text)
        End Using
        ' This is checked after the form is disposed, so the move must already have been written
        ' to disk.
        Assert.Contains("<encodedFavoriteFolderPath>ROOT\Lab</encodedFavoriteFolderPath>", FavoritesXml())
    End Sub

    <Fact>
    Public Sub RenamingAFolderCarriesItsFavoritesAndDeletingItRemovesThem()
        ResetFavorites()
        Dim inner As RDPConnectionProperties = NewFavorite("db01", "DB", "ROOT\Work\Data")
        ' ROOT\Workshop begins with the same letters as ROOT\Work. Renaming Work must therefore
        ' match whole segments, and the unchanged path of other shows that it does.
        Dim other As RDPConnectionProperties = NewFavorite("web01", "Web", "ROOT\Workshop")
        AppSettings.Favorites.Collection.Add(inner)
        AppSettings.Favorites.Collection.Add(other)
        Using frm As New ManageFavorites()
            ' The missing folders of both favorites were created for the tree.
            Dim work As TreeNode = frm.RootNode.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Work")
            ' Renaming rewrites the Work segment of every favorite beneath the folder, including
            ' those in subfolders such as Data.
            Assert.True(frm.RenameNode(work, "Office"))
            Assert.Equal("ROOT\Office\Data", inner.EncodedFavoriteFolderPath)
            Assert.Equal("ROOT\Workshop", other.EncodedFavoriteFolderPath)

            ' Deleting Office removes the favorite nested in its Data subfolder as well. Only
            ' other and its Workshop folder are left.
            frm.DeleteNode(frm.RootNode.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Office"))
            Assert.Equal({other}, AppSettings.Favorites.Collection.FavoritesList.ToArray())
            Assert.Equal({"Workshop"}, AppSettings.Favorites.Folders.Children.Select(Function(f) f.FolderName).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub AFolderCannotMoveIntoItsOwnSubfolderAndNamesStayUniqueInAFolder()
        ResetFavorites()
        AppSettings.Favorites.Collection.Add(NewFavorite("a", "A", "ROOT\Work\Sub"))
        AppSettings.Favorites.Collection.Add(NewFavorite("b", "B", "ROOT\Work"))
        Using frm As New ManageFavorites()
            Dim work As TreeNode = frm.RootNode.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Work")
            ' Moving a folder into its own subfolder is refused with a message box. The queued OK
            ' answers it, and MoveNode returns False.
            ModalAnswer.NextMessageBox(DialogResult.OK)
            Assert.False(frm.MoveNode(work, {"ROOT", "Work", "Sub"}))

            Dim b As TreeNode = work.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "B")
            ' Moving B into Sub is allowed, and B stays selected afterwards. A already lives in
            ' Sub.
            Assert.True(frm.MoveNode(b, {"ROOT", "Work", "Sub"}))
            ModalAnswer.NextMessageBox(DialogResult.OK)
            ' Renaming B to a lower-case a clashes with the existing A in the same folder, so the
            ' name check ignores case. A message box refuses the rename.
            Assert.False(frm.RenameNode(frm.TreeViewFavorites.SelectedNode, "a"))
        End Using
        ' Both favorites end up in Sub. The refused folder move changed neither of them, and B,
        ' second in the collection, kept its name.
        Assert.Equal({"ROOT\Work\Sub", "ROOT\Work\Sub"}, AppSettings.Favorites.Collection.FavoritesList.Select(Function(f) f.EncodedFavoriteFolderPath).ToArray())
        Assert.Equal("B", AppSettings.Favorites.Collection.Item(1).FavoriteName)
    End Sub

    <Fact>
    Public Sub ImportAddsFoldersAndTheOverwriteModeDecidesOnNameClashes()
        ResetFavorites()
        Dim old As RDPConnectionProperties = NewFavorite("old", "Web", "ROOT\Work")
        AppSettings.Favorites.Collection.Add(old)
        Dim imported As New Favorites.Favorites
        ' This favorite's root segment differs from ROOT, yet the results below show it clashes
        ' with the existing Web in Work.
        imported.Add(NewFavorite("new", "Web", "OTHERROOT\Work"))
        imported.Add(NewFavorite("lab01", "Lab1", "ROOT\Lab\Rack"))
        Using frm As New ManageFavorites()
            ' IgnoreNewFavorite drops the clashing Web. lab01 is still added, and its Lab and Rack
            ' folders are created along the way.
            frm.MergeImportedFavorites(imported, Favorites.ImportFavorites.FavoriteOverwriteMode.IgnoreNewFavorite)
            Assert.Equal({"old", "lab01"}, AppSettings.Favorites.Collection.FavoritesList.Select(Function(f) f.ServerName).ToArray())
            ' The added favorite keeps the full path it was imported with.
            Assert.Equal("ROOT\Lab\Rack", AppSettings.Favorites.Collection.Item(1).EncodedFavoriteFolderPath)

            ' Merging the same set again with OverwriteOldFavorite puts new in place of old at
            ' index 0, and lab01 is not added a second time.
            frm.MergeImportedFavorites(imported, Favorites.ImportFavorites.FavoriteOverwriteMode.OverwriteOldFavorite)
            Assert.Equal({"new", "lab01"}, AppSettings.Favorites.Collection.FavoritesList.Select(Function(f) f.ServerName).ToArray())
        End Using
        ' The created Rack folder has reached Favorites.xml by the time the form is disposed.
        Assert.Contains("<FolderName>Rack</FolderName>", FavoritesXml())
    End Sub

    <Fact>
    Public Sub TheFolderPickerAnswersTheFolderPickedBeforeOk()
        ResetFavorites()
        ' The picker reads its folders from the settings tree, so the folder is added there
        ' directly rather than through a form.
        AppSettings.Favorites.Folders.AddChild("Test")
        Using picker As New ManageFavorites_Move()
            ' ShowDialog blocks until the dialog closes, so the selection and the OK click run
            ' from Shown, inside the dialog's own message loop.
            AddHandler picker.Shown, Sub()
                                         picker.SelectPath({"ROOT", "Test"})
                                         picker.ButtonOK.PerformClick()
                                     End Sub
            Assert.Equal(DialogResult.OK, picker.ShowDialog())
            ' GetPathArray still answers after the dialog has closed, giving the path that was
            ' chosen before OK.
            Assert.Equal({"ROOT", "Test"}, picker.GetPathArray())
        End Using
    End Sub

    <Fact>
    Public Sub TheStartUpFavoritePickerListsOnlyTheFavoritesOfItsFolder()
        ResetFavorites()
        AppSettings.Favorites.Collection.Add(NewFavorite("b", "Beta", "ROOT\Work"))
        AppSettings.Favorites.Collection.Add(NewFavorite("a", "Alpha", "ROOT\Work"))
        ' Gamma sits in ROOT rather than Work, so it must not appear in the list.
        AppSettings.Favorites.Collection.Add(NewFavorite("c", "Gamma", "ROOT"))
        ' The folder is given relative to ROOT, with a leading backslash and without the root
        ' segment.
        Using frm As New SelectFavoritesFromFolder("\Work")
            ' The list is sorted by name, not by insertion order, since Beta was added first.
            Assert.Equal({"Alpha", "Beta"}, frm.ListBoxFavorites.Items.Cast(Of String).ToArray())
            frm.ListBoxFavorites.SelectedIndex = 1
            Assert.Equal("Beta", frm.SelectedFavorite)
        End Using
    End Sub
End Class

''' <summary>
''' These tests check that the editor works on a copy: Save hands back the edits through Properties,
''' and both Save and Cancel leave the object passed in unchanged.
''' </summary>
Public Class RDPPropertiesEditorTests
    <Fact>
    Public Sub SavingReturnsAnEditedCopyAndLeavesTheOriginalAlone()
        Dim original As New RDPConnectionProperties()
        original.UserName = "bob"
        Using editor As New RDPPropertiesEditor(original, True, False, False)
            editor.Show()
            ' Edits go through the embedded properties control, not through the object that was
            ' passed in.
            editor.EditorControl.PropertiesControl.Username = "alice"
            editor.EditorControl.ButtonSave.PerformClick()
            Assert.Equal(DialogResult.OK, editor.DialogResult)
            ' Properties returns the edited copy. Its FavID matches the original's, so it still
            ' identifies the same favorite.
            Dim edited As RDPConnectionProperties = editor.Properties(Nothing)
            Assert.Equal("alice", edited.UserName)
            Assert.Equal(original.FavID, edited.FavID)
        End Using
        ' The original keeps bob, so the edit went only to the copy.
        Assert.Equal("bob", original.UserName)
    End Sub

    <Fact>
    Public Sub CancelLeavesTheOriginalDeviceListAlone()
        Dim original As New RDPConnectionProperties()
        original.ResourceDevicesList = New Specialized.StringCollection From {"dev1"}
        Using editor As New RDPPropertiesEditor(original, True, False, False)
            editor.Show()
            ' The device added here must not show up in the original's list after Cancel, as the
            ' check after the Using block confirms.
            editor.EditorControl.PropertiesControl.SelectedRedirectDevices.Add("dev2")
            editor.EditorControl.ButtonCancel.PerformClick()
            Assert.Equal(DialogResult.Cancel, editor.DialogResult)
        End Using
        Assert.Equal({"dev1"}, original.ResourceDevicesList.Cast(Of String)().ToArray())
    End Sub
End Class

Public Class CommandLineTests
    <Fact>
    Public Sub ServersFavoritesAndFoldersBecomeStartConnections()
        ResetFavorites()
        AppSettings.Favorites.Collection.Add(NewFavorite("web01", "Web 1", "ROOT\Work"))
        AppSettings.Favorites.Collection.Add(NewFavorite("lab01", "Lab", "ROOT\Lab"))
        AppSettings.Favorites.Collection.Add(NewFavorite("lab02", "Lab 2", "ROOT\Lab"))
        ' The arguments mix a bare server with a port, a favorite given by folder and name, a
        ' whole folder, and /noconnect. Both / and - work as option prefixes, and folder paths are
        ' relative to ROOT.
        Dim cmd As New CommandLine(New ReadOnlyCollection(Of String)({"srv9:3390", "/favorite:\Work\Web 1", "-folder:\Lab", "/noconnect"}))
        ' False means startup goes on to open the main window. Export and import below return True
        ' instead.
        Assert.False(cmd.ProcessCommandLine())
        ' Connections follow argument order. The folder expands to its favorites in the order they
        ' appear in the collection.
        Assert.Equal({"srv9", "web01", "lab01", "lab02"}, cmd.StartConnections.Select(Function(c) c.ServerName).ToArray())
        ' The port written after the colon becomes the connection's RDP port.
        Assert.Equal(3390, cmd.StartConnections(0).RDPPort)
        ' /noconnect clears AutoStart, so the tabs open without connecting.
        Assert.False(cmd.AutoStart)
    End Sub

    <Fact>
    Public Sub AnRdpFileOpensATabWithItsSettings()
        ResetFavorites()
        Dim rdp As String = Path.Combine(Path.GetTempPath(), "cmdline-test.rdp")
        ' Each .rdp line has the form name:type:value, and full address carries both host and
        ' port.
        File.WriteAllText(rdp, "full address:s:files01:3391" & vbCrLf & "username:s:carol" & vbCrLf)
        Dim cmd As New CommandLine(New ReadOnlyCollection(Of String)({rdp}))
        Assert.False(cmd.ProcessCommandLine())
        Assert.Equal("carol", cmd.StartConnections.Single().UserName)
        ' With no /noconnect, AutoStart stays on, so the tab from the file connects.
        Assert.True(cmd.AutoStart)
    End Sub

    <Fact>
    Public Sub ExportThenImportRestoresTheSettingsAndAsksToExit()
        ResetFavorites()
        Dim file As String = Path.Combine(Path.GetTempPath(), "settings-test.rdtas")
        ' Values are set away from their usual ones so the import can be seen putting them back.
        AppSettings.Settings.Properties.MRULength = 17
        AppSettings.Settings.Properties.SysKey_FirstKey = Keys.Scroll
        ' True from an export asks the caller to exit instead of opening the main window.
        Assert.True(New CommandLine(New ReadOnlyCollection(Of String)({"/export:" & file})).ProcessCommandLine())

        ' These values are changed after the export so the import has to overwrite them.
        AppSettings.Settings.Properties.MRULength = 3
        AppSettings.Settings.Properties.SysKey_FirstKey = Keys.RMenu
        Assert.True(New CommandLine(New ReadOnlyCollection(Of String)({"/import:" & file, "/V"})).ProcessCommandLine())
        Assert.Equal(17, AppSettings.Settings.Properties.MRULength)
        Assert.Equal(Keys.Scroll, AppSettings.Settings.Properties.SysKey_FirstKey)
    End Sub

    <Fact>
    Public Sub ImportReadsPropertiesWrittenWithoutWhitespace()
        ResetFavorites()
        Dim file As String = Path.Combine(Path.GetTempPath(), "settings-compact.rdtas")
        ' The whole file is one line with no whitespace between elements. Each element is named
        ' after its property, records its .NET type in Type, and says in CDATA whether the value
        ' is wrapped in a CDATA section.
        IO.File.WriteAllText(file, "<RDT_Settings Version=""1.0.0.0"" Timestamp=""0"" Computer=""c"" User=""u"">" &
            "<MRULength Type=""System.Int32"" CDATA=""False"">17</MRULength>" &
            "<TabTitleLength Type=""System.Int32"" CDATA=""False"">21</TabTitleLength></RDT_Settings>")
        ' Both values differ from those in the file, so reading either one back proves it was
        ' parsed.
        AppSettings.Settings.Properties.MRULength = 3
        AppSettings.Settings.Properties.TabTitleLength = 5
        Assert.True(New CommandLine(New ReadOnlyCollection(Of String)({"/import:" & file, "/V"})).ProcessCommandLine())
        Assert.Equal(17, AppSettings.Settings.Properties.MRULength)
        Assert.Equal(21, AppSettings.Settings.Properties.TabTitleLength)
    End Sub
End Class

''' <summary>
''' These tests check that Options only writes settings on OK or Apply, and that what it writes
''' survives a reload from disk.
''' </summary>
Public Class OptionsTests
    <Fact>
    Public Sub OkSavesAChangedSettingAndCancelRevertsOne()
        ResetFavorites()
        Dim before As Boolean = AppSettings.Settings.Properties.AutoUpdateCheck
        Using frm As New Options()
            frm.Show()
            ' Apply stays disabled until a control on the form is changed.
            Assert.False(frm.ButtonApply.Enabled)
            frm.CheckBoxAutoUpdate.Checked = Not before
            Assert.True(frm.ButtonApply.Enabled)
            ' After OK, reloading the settings from disk below shows the change was saved and not
            ' just held in memory.
            frm.ButtonOK.PerformClick()
        End Using
        AppSettings.Settings.Load()
        Assert.Equal(Not before, AppSettings.Settings.Properties.AutoUpdateCheck)

        Using frm As New Options()
            frm.Show()
            Dim mru As NumericUpDown = frm.NumericUpDownMRUServers
            ' Step the value down, or up when it is already at the minimum, so it always differs
            ' from the stored value.
            mru.Value = If(mru.Value > mru.Minimum, mru.Value - 1, mru.Value + 1)
            frm.ButtonApply.PerformClick()
            ' This is set behind the form's back after Apply. Cancel must not leave it standing,
            ' so 99 does not survive.
            AppSettings.Settings.Properties.MRULength = 99
            frm.ButtonCancel.PerformClick()
        End Using
        Assert.NotEqual(99, AppSettings.Settings.Properties.MRULength)
    End Sub

    <Fact>
    Public Sub OkTrimsTheServerListToTheMRULengthAndSavesIt()
        ResetFavorites()
        ' ChangeSize(0) empties the list before it is filled with srv1 to srv13.
        AppSettings.MRU.Servers.ChangeSize(0)
        For i As Integer = 1 To 13
            AppSettings.MRU.Servers.Add("srv" & i)
        Next
        Using frm As New Options()
            frm.Show()
            ' Shrinking to 10 of the 13 entries keeps the newest, srv13 down to srv4, and drops
            ' srv1 to srv3.
            frm.NumericUpDownMRUServers.Value = 10
            frm.ButtonOK.PerformClick()
        End Using
        ' Load rereads the list from disk, so both the smaller size and the trimmed list must have
        ' been saved.
        AppSettings.MRU.Load()
        Assert.Equal(10, AppSettings.MRU.Servers.MaxSize)
        Assert.Equal(10, AppSettings.MRU.Servers.MRUList.Count)
        Assert.Equal("srv13", AppSettings.MRU.Servers.MRUList(0))
    End Sub

    <Fact>
    Public Sub OkWithAStoredFirstSysKeyNotInTheListTakesTheFirstListedKey()
        ResetFavorites()
        Dim before As Keys = AppSettings.Settings.Properties.SysKey_FirstKey
        ' F12 is not among the keys the form offers for the first system key.
        AppSettings.Settings.Properties.SysKey_FirstKey = Keys.F12
        Try
            Using frm As New Options()
                frm.Show()
                frm.ButtonOK.PerformClick()
            End Using
            ' OK stores the first key the list offers, RMenu, in place of the unlisted F12.
            Assert.Equal(Keys.RMenu, AppSettings.Settings.Properties.SysKey_FirstKey)
        Finally
            ' Restoring the earlier value and saving it keeps F12 and RMenu out of later tests.
            AppSettings.Settings.Properties.SysKey_FirstKey = before
            AppSettings.Settings.Save()
        End Try
    End Sub
End Class

''' <summary>
''' These tests cover the console window, which shows text written from any thread, and the About
''' form's clear-cache button.
''' </summary>
Public Class ConsoleAndAboutTests
    <Fact>
    Public Sub ConsoleWindowShowsLinesWrittenFromAnotherThread()
        Using console As New ConsoleWindow()
            console.Show()
            ' WriteLine runs on a worker thread, so the text shows up only after the UI thread's
            ' message loop has handled it.
            Dim t As New Thread(Sub() console.WriteLine("from a worker"))
            t.Start()
            t.Join()
            Dim sw As Stopwatch = Stopwatch.StartNew()
            ' Pumps messages for up to five seconds, until the text written by the worker lands in
            ' the box.
            Do Until console.TextBoxOutput.Text.Contains("from a worker") OrElse sw.ElapsedMilliseconds > 5000
                Application.DoEvents()
            Loop
            ' WriteLine ends each line with CRLF.
            Assert.Contains("from a worker" & vbCrLf, console.TextBoxOutput.Text)
            ' A console opened later shows what was written before it.
            Using later As New ConsoleWindow()
                Assert.Contains("from a worker", later.TextBoxOutput.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ClearTabCacheCallsTheCallbackOnce()
        Dim calls As Integer = 0
        ' The 2 is the cached tab count shown in the label. The callback is what Clear tab cache
        ' runs.
        Using frm As New About("Client 9", 2, 5, Sub() calls += 1)
            frm.Show()
            Assert.Equal("Cached tabs: 2", frm.LabelCachedTabs.Text)
            frm.ButtonClearTabCache.PerformClick()
            ' The second click must not run the callback again, so calls stays at 1 and the label
            ' shows 0.
            frm.ButtonClearTabCache.PerformClick()
            Assert.Equal(1, calls)
            Assert.Equal("Cached tabs: 0", frm.LabelCachedTabs.Text)
        End Using
    End Sub
End Class
