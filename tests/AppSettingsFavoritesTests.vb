Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports NorveTec.RDTabs.AppSettings
Imports NorveTec.RDTabs.ConnectionProperties
Imports Xunit
Imports Fav = NorveTec.RDTabs.Favorites

''' <summary>
''' The AppSettings part (config files in the user's config folder) and the Favorites part (favorites export / import dialogs).
''' </summary>
Public Class AppSettingsFavoritesTests

    ''' <summary>
    ''' Gives ConfigInit the user's roaming application-data folder and a relative subfolder, then
    ''' returns the config path it reports. Most tests call this first, so Save, Load and the file
    ''' checks all use that folder.
    ''' </summary>
    Private Shared Function ConfigFolder() As String
        ConfigInit.Init(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "NorveTec\RD Tabs")
        Return ConfigInit.ConfigPath
    End Function

    ''' <summary>
    ''' The pattern is the name plus a dot, so "Settings" removes Settings.xml and every
    ''' Settings.history.N.xml. The test then starts with none of its own files in the folder.
    ''' </summary>
    Private Shared Sub DeleteConfigFiles(name As String)
        For Each f As String In Directory.GetFiles(ConfigFolder(), name & ".*")
            File.Delete(f)
        Next
    End Sub

    ''' <summary>Does to the next window of the given type what the user would, once it is shown.</summary>
    Private Shared Sub Answer(typeName As String, act As Action(Of Form))
        ' A Windows Forms timer ticks on the UI thread and keeps ticking while a modal dialog runs
        ' its own message loop. That is how a window opened by a blocking call still gets
        ' answered.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                ' The window is matched by the short name of its runtime type and must be Visible,
                ' so a form that exists but isn't shown yet is passed over until a later tick.
                Dim found As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = typeName AndAlso f.Visible)
                If found IsNot Nothing Then
                    ' The timer is stopped before act runs, so each Answer acts on one window
                    ' once, even if act takes longer than the next tick.
                    t.Stop()
                    act(found)
                End If
            End Sub
        t.Start()
    End Sub

    ''' <summary>The file dialogs: the name is set before they open, so the user only clicks Open / Save.</summary>
    Private Shared Sub AnswerFileDialog()
        ' Ampersands are removed before the button text is compared, so a mnemonic such as "&Open"
        ' still matches. First throws if the dialog has neither an Open nor a Save button.
        Answer("DialogForm", Sub(f) Descendants(f).OfType(Of Button).First(Function(b) {"Open", "Save"}.Contains(b.Text.Replace("&", ""))).PerformClick())
    End Sub

    ''' <summary>
    ''' Recursive and lazy: each control comes before its own children, and the whole tree below c
    ''' is walked.
    ''' </summary>
    Private Shared Function Descendants(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    ''' <summary>
    ''' The user name is fixed. The password goes through SetPassword, and the tests read it back
    ''' only through GetDecryptedPassword.
    ''' </summary>
    Private Shared Function Favorite(name As String, server As String, folder As String, password As String) As RDPConnectionProperties
        Dim p As New RDPConnectionProperties With {.FavoriteName = name, .ServerName = server, .UserName = "admin", .EncodedFavoriteFolderPath = folder}
        p.SetPassword(password)
        Return p
    End Function

    Private Shared Sub Export(favs As Fav.Favorites, file As String, Optional password As String = Nothing)
        ' The file name is set and the file-dialog answer is queued before Show, because showing
        ' the export form brings up the save dialog.
        Dim export As New Fav.ExportFavorites(favs, True)
        export.SaveFileDialogExport.FileName = file
        AnswerFileDialog()
        export.Show()
        ' Pumps messages until the text box holds a file name, which shows the save dialog has
        ' been answered. If the box is never filled, this loop does not end.
        While export.TextBoxExportFile.Text = ""
            Application.DoEvents()
        End While
        If password IsNot Nothing Then
            ' The same password goes into both boxes, so the confirmation matches and OK is
            ' accepted.
            Answer("EnterPasswordx2", Sub(f)
                                          Dim ep = DirectCast(f, NorveTec.Controls.EnterPasswordx2)
                                          ep.TextBoxPassword.Text = password
                                          ep.TextBoxConfirm.Text = password
                                          ep.ButtonOK.PerformClick()
                                      End Sub)
        End If
        ' The message box is answered in advance because the click handler runs synchronously and
        ' would wait on any box it shows.
        ModalAnswer.NextMessageBox(DialogResult.OK)
        export.ButtonExport.PerformClick()
    End Sub

    ''' <summary>Opens the import dialog as the program does; it asks for the file (and password) on Load.</summary>
    Private Shared Function OpenImport(file As String, Optional password As String = Nothing) As Fav.ImportFavorites
        Dim dialog As New Fav.ImportFavorites()
        ' Both answers are queued before Show. The Load handler opens the file dialog and the
        ' password prompt during Show, so answers queued afterwards would come too late.
        dialog.OpenFileDialogImport.FileName = file
        AnswerFileDialog()
        If password IsNot Nothing Then
            Answer("EnterPassword", Sub(f)
                                        DirectCast(f, NorveTec.Controls.EnterPassword).TextBoxPassword.Text = password
                                        DirectCast(f, NorveTec.Controls.EnterPassword).ButtonOK.PerformClick()
                                    End Sub)
        End If
        dialog.Show()
        Return dialog
    End Function

    <Fact>
    Public Sub SettingsAreSavedAndLoadedBack()
        ConfigFolder()
        DeleteConfigFiles("Settings")
        Settings.Properties.TabTitleLength = 33
        Settings.Save()
        ' The value is changed after Save, so the value of 33 read after Load can only have come
        ' from the file.
        Settings.Properties.TabTitleLength = 5

        Settings.Load()

        ' Normal means the main file was read. The corrupt-file test expects History instead.
        Assert.Equal(RDTConfigFileBase.SettingsLoadedFrom.Normal, Settings.Properties.LoadedFrom)
        Assert.False(Settings.InitialErrorLoading)
        Assert.Equal(33, Settings.Properties.TabTitleLength)
    End Sub

    <Fact>
    Public Sub FavoritesAreSavedAndLoadedBack()
        ConfigFolder()
        DeleteConfigFiles("Favorites")
        Favorites.Collection.Clear()
        Favorites.Collection.Add(Favorite("Web", "web01", "", "s3cret"))
        ' Also covers a StringCollection property, which must come back with the same single
        ' entry.
        Favorites.Collection.Item(0).ResourceDevicesList = New System.Collections.Specialized.StringCollection From {"USB\Cam"}
        ' Earlier tests may have left folders behind.
        Favorites.Folders = New NorveTec.RDTabs.Favorites.FavoritesFolder(RDPConnectionProperties.GetDefaultRootPath()(0))
        ' A child folder is added so that Load has to restore the folder tree as well as the
        ' favorites.
        Favorites.Folders.AddChild("Work")
        Favorites.Save()
        ' The collection is emptied before Load, so Item(0) can only exist if Load filled it
        ' again.
        Favorites.Collection.Clear()

        Favorites.Load()

        Assert.Equal(RDTConfigFileBase.SettingsLoadedFrom.Normal, Favorites.LoadedFrom)
        Assert.False(Favorites.InitialErrorLoading)
        Assert.Equal("web01", Favorites.Collection.Item(0).ServerName)
        Assert.Equal("s3cret", Favorites.Collection.Item(0).GetDecryptedPassword())
        Assert.Equal({"USB\Cam"}, Favorites.Collection.Item(0).ResourceDevicesList.Cast(Of String)().ToArray())
        Assert.Equal("Work", Favorites.Folders.Child(0).FolderName)
    End Sub

    <Fact>
    Public Sub MRUIsSavedAndLoadedBack()
        ConfigFolder()
        DeleteConfigFiles("MRU")
        MRU.Servers.Add("server-a")
        MRU.Servers.Add("server-b")
        MRU.Save()

        MRU.Load()

        Assert.Equal(RDTConfigFileBase.SettingsLoadedFrom.Normal, MRU.LoadedFrom)
        ' The expected order is the reverse of the Add calls: the server added last is Item(0).
        Assert.Equal("server-b", MRU.Servers.Item(0))
        Assert.Equal("server-a", MRU.Servers.Item(1))
    End Sub

    <Fact>
    Public Sub PersistentStorageAndRemoteComputerInfoAreSavedAndLoadedBack()
        ConfigFolder()
        DeleteConfigFiles("PersistentStorage")
        DeleteConfigFiles("RemoteComputerInfo")
        PersistentStorage.Variables("answer") = "42"
        PersistentStorage.Save()
        RemoteComputerInfo.Properties.DelayNeeded = True
        RemoteComputerInfo.Save()

        PersistentStorage.Load()
        RemoteComputerInfo.Load()

        Assert.False(PersistentStorage.InitialErrorLoading)
        Assert.Equal("42", PersistentStorage.Variables("answer"))
        Assert.Equal(RDTConfigFileBase.SettingsLoadedFrom.Normal, RemoteComputerInfo.LoadedFrom)
        Assert.True(RemoteComputerInfo.Properties.DelayNeeded)
        ' The flag is set back to False and saved, so the file left in the shared folder does not
        ' carry True into later runs.
        RemoteComputerInfo.Properties.DelayNeeded = False
        RemoteComputerInfo.Save()
    End Sub

    <Fact>
    Public Sub SaveHistoryRotatesOlderCopies()
        Dim folder As String = ConfigFolder()
        DeleteConfigFiles("Settings")
        For Each length As Integer In {1, 2, 3}
            Settings.IncrementSaveHistory()
            Settings.Properties.TabTitleLength = length
            Settings.Save()
        Next

        ' The assertions expect this trace. The first IncrementSaveHistory has no saved file to
        ' copy. The second puts the saved 1 into history.1. The third moves 1 to history.2 and
        ' puts 2 into history.1, and then 3 is saved. So after three rounds there is no history.3.
        Assert.Contains("<TabTitleLength>2<", File.ReadAllText(Path.Combine(folder, "Settings.history.1.xml")))
        Assert.Contains("<TabTitleLength>1<", File.ReadAllText(Path.Combine(folder, "Settings.history.2.xml")))
        Assert.False(File.Exists(Path.Combine(folder, "Settings.history.3.xml")))
    End Sub

    <Fact>
    Public Sub CorruptFileFallsBackToHistory()
        Dim folder As String = ConfigFolder()
        DeleteConfigFiles("Settings")
        Settings.Properties.TabTitleLength = 21
        Settings.Save()
        ' The history copy is made after Save, so the good value 21 is in the history before the
        ' main file is broken.
        Settings.IncrementSaveHistory()
        ' The XML stops in the middle of a closing tag, so parsing fails with an XmlException,
        ' which the last assertion looks for in the error details.
        File.WriteAllText(Path.Combine(folder, "Settings.xml"), "<RDTabsApplicationConfiguration><ConfigVersion>1</Conf")

        Settings.Load()

        Assert.Equal(RDTConfigFileBase.SettingsLoadedFrom.History, Settings.Properties.LoadedFrom)
        Assert.True(Settings.InitialErrorLoading)
        Assert.Equal(21, Settings.Properties.TabTitleLength)
        Assert.Contains("XmlException", ConfigErrorDialog.ErrorDetails)
    End Sub

    <Fact>
    Public Sub DebugLogWritesAFile()
        Dim folder As String = Path.Combine(ConfigFolder(), "DebugLogs")
        ' Single requires exactly one .log file in DebugLogs.
        DebugLog.EnableLogging(folder)
        DebugLog.WriteToLogFile("DoConnectTo: Method entered.")
        ' The builder's line is expected in two places: in the log file and in its own text, with
        ' a trailing newline.
        Dim steps As New DebugLog.ExceptionLogBuilder
        steps.AppendLine("Step one.")

        Dim log As String = File.ReadAllText(Directory.GetFiles(folder, "*.log").Single())
        Assert.Contains("DoConnectTo: Method entered.", log)
        Assert.Contains("Step one.", log)
        Assert.Equal("Step one." & Environment.NewLine, steps.ToString())
    End Sub

    <Fact>
    Public Sub DPIModePersists()
        ConfigFolder()
        ' The assertions fix a mapping rather than a plain round trip: Override reads back as
        ' DPIUnaware, and DPIAware reads back as System.
        DPIMode.Mode = DPIMode.DPIModeEnum.Override

        Assert.Equal(DPIMode.DPIModeEnum.DPIUnaware, DPIMode.Mode)
        DPIMode.Mode = DPIMode.DPIModeEnum.DPIAware
        Assert.Equal(DPIMode.DPIModeEnum.System, DPIMode.Mode)
    End Sub

    <Fact>
    Public Sub FavoritesExportToXmlAndImportBack()
        Dim file As String = Path.Combine(ConfigFolder(), "export.xml")
        Dim favs As New Fav.Favorites()
        favs.Add(Favorite("Mail", "mail01", RDPConnectionProperties.EncodePathArray({"ROOT", "Work"}), "pw"))
        Export(favs, file)

        Dim import As Fav.ImportFavorites = OpenImport(file)
        ' The folder column, SubItems(1), drops the ROOT element of the encoded path and shows
        ' "\Work".
        Assert.Equal("\Work", import.ListViewFavorites.Items(0).SubItems(1).Text)
        import.ButtonImport.PerformClick()

        Assert.Equal(DialogResult.OK, import.DialogResult)
        Assert.Equal("mail01", import.FavoritesToImport.Item(0).ServerName)
        ' Unencrypted XML never carries passwords.
        Assert.Equal("", import.FavoritesToImport.Item(0).GetDecryptedPassword())
    End Sub

    <Fact>
    Public Sub FavoritesExportToRdtsfAndImportBackWithPassword()
        Dim file As String = Path.Combine(ConfigFolder(), "export.rdtsf")
        Dim favs As New Fav.Favorites()
        favs.Add(Favorite("Db", "db01", "", "dbpass"))
        ' A password is given, so Export also answers the double-entry password dialog before the
        ' export button is clicked.
        Export(favs, file, "Correct-Horse-Battery-Staple-42!")

        Dim import As Fav.ImportFavorites = OpenImport(file, "Correct-Horse-Battery-Staple-42!")
        import.ButtonImport.PerformClick()

        Assert.Equal("db01", import.FavoritesToImport.Item(0).ServerName)
        Assert.Equal("dbpass", import.FavoritesToImport.Item(0).GetDecryptedPassword())
    End Sub

    <Fact>
    Public Sub RdtsfWithWrongPasswordIsRefused()
        Dim file As String = Path.Combine(ConfigFolder(), "refused.rdtsf")
        Dim favs As New Fav.Favorites()
        favs.Add(Favorite("Db", "db01", "", "dbpass"))
        Export(favs, file, "Correct-Horse-Battery-Staple-42!")
        Dim import As New Fav.ImportFavorites()
        import.OpenFileDialogImport.FileName = file
        Answer("EnterPassword", Sub(f)
                                    DirectCast(f, NorveTec.Controls.EnterPassword).TextBoxPassword.Text = "wrong"
                                    DirectCast(f, NorveTec.Controls.EnterPassword).ButtonOK.PerformClick()
                                End Sub)
        ' Any message box the failed load shows is answered with OK in advance, so the call below
        ' does not wait on it.
        ModalAnswer.NextMessageBox(DialogResult.OK)

        ' The non-public loader is invoked by reflection on a form that was never shown, so its
        ' Boolean result can be read. False and an empty list mean nothing was loaded with the
        ' wrong password.
        Dim loaded As Object = GetType(Fav.ImportFavorites).GetMethod("LoadExportedFavorites", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(import, Nothing)

        Assert.False(CBool(loaded))
        Assert.Equal(0, import.ListViewFavorites.Items.Count)
    End Sub

    <Fact>
    Public Sub RtfavsFileIsImported()
        Dim file As String = Path.Combine(ConfigFolder(), "old.rtfavs")
        Dim favs As New Fav.Favorites()
        favs.Add(Favorite("Old", "old01", "", ""))
        Using w As New StreamWriter(file)
            ' Plain XmlSerializer output of a Favorites collection, saved under the .rtfavs
            ' extension, is what the import has to accept.
            Dim xs As New Xml.Serialization.XmlSerializer(GetType(Fav.Favorites))
            xs.Serialize(w, favs)
        End Using

        Dim import As Fav.ImportFavorites = OpenImport(file)
        import.ButtonImport.PerformClick()

        Assert.Equal("old01", import.FavoritesToImport.Item(0).ServerName)
    End Sub

    <Fact>
    Public Sub CsvImportFillsListViewImport()
        Dim file As String = Path.Combine(ConfigFolder(), "servers.csv")
        ' One header row and two data rows. The second data row has only a server name, so its
        ' other fields come from defaults.
        IO.File.WriteAllLines(file, {"name,server,port,user,password,domain,console,auth,nla",
                                     "Build,build01,3390,bob,pw1,CORP,yes,Require TLS,no",
                                     ",test02,,,,,,,"})
        Dim rows As Integer = 0
        Dim import As New Fav.ImportFavorites()
        ' Handles SelectFavoriteFolder, if the import raises it, by supplying the encoded ROOT\Lab
        ' path.
        AddHandler import.SelectFavoriteFolder, Sub(s, e) e.EncodedFavoriteFolderPath = RDPConnectionProperties.EncodePathArray({"ROOT", "Lab"})
        Answer("ImportCSV", Sub(f)
                                ' The row count is read while the CSV window is still open, before
                                ' its import button closes it. The expected count of 2 shows the
                                ' header row is not counted.
                                rows = DirectCast(f, Fav.ImportCSV).ListViewImport.Items.Count
                                DirectCast(f, Fav.ImportCSV).ButtonImport.PerformClick()
                            End Sub)
        import.OpenFileDialogImport.FileName = file
        AnswerFileDialog()
        ' Showing the form opens the file dialog, as in OpenImport. The CSV window's answer was
        ' queued before that.
        import.Show()
        import.ButtonImport.PerformClick()

        Assert.Equal(2, rows)
        Dim build As RDPConnectionProperties = import.FavoritesToImport.FavoritesList.First(Function(p) p.ServerName = "build01")
        Assert.Equal(3390, build.RDPPort)
        Assert.True(build.ConnectToConsole)
        Assert.False(build.NetworkLevelAuthentication)
        ' The auth text "Require TLS" is expected to arrive as level 1, "yes" as True and "no" as
        ' False.
        Assert.Equal(1, CInt(build.AuthenticationLevel))
        Assert.Equal("pw1", build.GetDecryptedPassword())
        Dim test As RDPConnectionProperties = import.FavoritesToImport.FavoritesList.First(Function(p) p.ServerName = "test02")
        ' An empty name falls back to the server name, and an empty port gives the port of a
        ' freshly constructed properties object.
        Assert.Equal("test02", test.FavoriteName)
        Assert.Equal(New RDPConnectionProperties().RDPPort, test.RDPPort)
    End Sub

    <Fact>
    Public Sub PasswordSavingFollowsThePolicy()
        Const key As String = "Software\Policies\Microsoft\Windows NT\Terminal Services"
        ' The policy value is expected to be absent when the test starts.
        Assert.False(NorveTec.Windows.GroupPolicy.RemoteDesktopPolicyCheck.DisablePasswordSaving())

        Registry.CurrentUser.CreateSubKey(key).SetValue("DisablePasswordSaving", 1)
        Try
            Assert.True(NorveTec.Windows.GroupPolicy.RemoteDesktopPolicyCheck.DisablePasswordSaving())
        Finally
            ' Deletes the whole Software\Policies subtree of the current user, which takes the
            ' test's value with it, so the first assertion can hold again on the next run.
            Registry.CurrentUser.DeleteSubKeyTree("Software\Policies")
        End Try
    End Sub

End Class
