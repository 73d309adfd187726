Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Windows.Forms
Imports NorveTec.RDTabs.ConnectionProperties
Imports Xunit

''' <summary>
''' Tests for the most-recently-used list: ordering, case-insensitive duplicates and size limits.
''' </summary>
Public Class MRUCollectionTests
    <Fact>
    Public Sub AddMovesAnExistingNameToTheTopAndCutsToSize()
        Dim mru As New NorveTec.RDTabs.MRU.MRUCollection(3)
        For Each s As String In {"a", "b", "c", "d"}
            mru.Add(s)
        Next
        ' Worked example with size 3: adding a, b, c, d leaves d, c, b. Adding "B" matches "b"
        ' regardless of case and moves it to the top with the new casing, giving B, d, c.
        mru.Add("B")
        Assert.Equal(New Object() {"B", "d", "c"}, mru.MRUList.ToArray())
        ' Shrinking the list keeps the newest entries; with size 1 only B remains.
        mru.ChangeSize(1)
        Assert.Equal(New Object() {"B"}, mru.MRUList.ToArray())
    End Sub

    <Fact>
    Public Sub SizeZeroMeansNoLimit()
        ' With size 0 nothing is dropped, so all 30 entries stay.
        Dim mru As New NorveTec.RDTabs.MRU.MRUCollection(0)
        For i As Integer = 1 To 30
            mru.Add("s" & i)
        Next
        Assert.Equal(30, mru.MRUList.Count)
    End Sub
End Class

Public Class TitleXlateTests
    <Fact>
    Public Sub ParseReplacesCodesAndCutsToLength()
        Dim d As New TitleXlate.TitleData("Web01", "srv", "bob", 3390, Enums.RDPAuthLevel.Require)
        ' Trace: %D gives Web01, %r gives srv, %P gives 3390, %T gives TLS for
        ' RDPAuthLevel.Require, %U gives bob and %% gives one %. The unknown %x is kept as
        ' written, and a length of 0 means no cut.
        Assert.Equal("Web01 on srv:3390 (TLS) bob 100% %x", TitleXlate.Parse("%D on %r:%P (%T) %U 100%% %x", d, 0))
        ' With length 5 the expanded text is cut to "Web01" and "..." is appended.
        Assert.Equal("Web01...", TitleXlate.Parse("%D on %R", d, 5))
        ' A lone % at the end is kept as it is.
        Assert.Equal("end%", TitleXlate.Parse("end%", d, 0))
    End Sub
End Class

Public Class ConnectionPropertiesTests
    <Fact>
    Public Sub XmlRoundTripKeepsSettingsAndEncryptedPassword()
        Dim p As New RDPConnectionProperties()
        p.ServerName = "srv01"
        p.RDPPort = 3390
        p.UserName = "bob"
        p.BitDepth = Enums.RDPColorDepth.SixteenBit
        p.SetPassword("s3cret")
        Dim ser As New Xml.Serialization.XmlSerializer(GetType(RDPConnectionProperties))
        Dim sw As New StringWriter()
        ser.Serialize(sw, p)
        Dim xml As String = sw.ToString()
        ' The plain password must never appear in the serialized XML.
        Assert.DoesNotContain("s3cret", xml)
        Dim back As RDPConnectionProperties = DirectCast(ser.Deserialize(New StringReader(xml)), RDPConnectionProperties)
        Assert.Equal("srv01", back.ServerName)
        Assert.Equal(3390, back.RDPPort)
        Assert.Equal(Enums.RDPColorDepth.SixteenBit, back.BitDepth)
        ' The deserialized copy must decrypt to the original password.
        Assert.Equal("s3cret", back.GetDecryptedPassword())
    End Sub

    <Fact>
    Public Sub PlainPasswordFromXmlIsEncryptedAndWrongSaltGivesEmpty()
        Dim p As New RDPConnectionProperties()
        ' Setting the plain Password property moves the value into encrypted storage, and the
        ' getter then returns Nothing.
        p.Password = "plain"
        Assert.Null(p.Password)
        Assert.Equal("plain", p.GetDecryptedPassword())
        ' A fresh random salt makes the stored value undecryptable, and GetDecryptedPassword then
        ' returns an empty string.
        p.Salt = ProtectedPasswordKey.GenerateRandomSalt()
        Assert.Equal("", p.GetDecryptedPassword())
        ' Setting an empty password leaves no encrypted value at all.
        p.SetPassword("")
        Assert.Null(p.EncryptedPassword)
    End Sub
End Class

Public Class UpdateCheckTests
    <Fact>
    Public Sub BackgroundCheckReadsNewVersionAndIgnoresOtherAnswers()
        Dim listener As New HttpListener()
        ' The port is random within 38000 to 38999, which keeps it apart from the 39000 to 39999
        ' range ErrorReportTests uses.
        Dim port As Integer = 38000 + New Random().Next(1000)
        Dim prefix As String = "http://127.0.0.1:" & port & "/"
        listener.Prefixes.Add(prefix)
        listener.Start()
        Dim query As String = Nothing
        Dim answers As New Queue(Of String)({"NewVersion http://127.0.0.1/get", "Nothing new"})
        Dim server As New Thread(Sub()
                                     ' The server thread answers exactly two requests, in queue
                                     ' order, and records the query of the first one only.
                                     For i As Integer = 1 To 2
                                         Dim ctx As HttpListenerContext = listener.GetContext()
                                         If query Is Nothing Then query = ctx.Request.Url.Query
                                         Dim b As Byte() = Text.Encoding.UTF8.GetBytes(answers.Dequeue())
                                         ctx.Response.OutputStream.Write(b, 0, b.Length)
                                         ctx.Response.Close()
                                     Next
                                 End Sub)
        server.Start()
        Try
            ' The answer "NewVersion <url>" makes DoBackgroundCheck return the url.
            Assert.Equal("http://127.0.0.1/get", NorveTec.RDTabs.Update.CheckForUpdate.DoBackgroundCheck(2, 1, 0, prefix & "update", 1))
            ' The version is sent as major.minor.build, along with silent=true and pf taken from
            ' the last argument.
            Assert.Equal("?currentversion=2.1.0&silent=true&pf=1", query)
            ' Any other answer gives an empty string.
            Assert.Equal("", NorveTec.RDTabs.Update.CheckForUpdate.DoBackgroundCheck(2, 1, 0, prefix & "update", 1))
        Finally
            listener.Stop()
        End Try
        ' Once the listener has stopped, the request fails and DoBackgroundCheck still returns an
        ' empty string rather than throwing.
        Assert.Equal("", NorveTec.RDTabs.Update.CheckForUpdate.DoBackgroundCheck(2, 1, 0, prefix & "update", 1))
    End Sub
End Class

Public Class ProfileCleanerTests
    <Fact>
    Public Sub ListsProfileFilesAndDeletesTheCheckedOnes()
        Dim root As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "NorveTec", "RD Tabs")
        Directory.CreateDirectory(root)
        Dim history As String = Path.Combine(root, "Settings.history.1.xml")
        Dim old As String = Path.Combine(root, "Favorites.old.2.xml")
        File.WriteAllText(history, "<x/>")
        File.WriteAllText(old, "<x/>")
        ' A legacy settings folder with a four-part version subfolder, which the form is expected
        ' to list as a single row named "1.2.3".
        Dim legacy As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "NorveTec", "RDTabs.exe_Url_abc", "1.2.3.4")
        Directory.CreateDirectory(legacy)

        Dim f As New NorveTec.RDTabs.ProfileCleaner.ProfileCleaner()
        f.Show()
        ' The form builds its paths with backslashes; MONO_IOMAP maps them.
        For Each r As ListViewItem In f.ListViewMain.Items
            ' The path column is rewritten to forward slashes so it can be compared with the
            ' Path.Combine results below.
            r.SubItems(2).Text = r.SubItems(2).Text.Replace("\", "/")
        Next
        Dim rows = f.ListViewMain.Items.Cast(Of ListViewItem)().ToList()
        ' A history file is expected under "Current" and an .old file under "Previous".
        Assert.Contains(rows, Function(r) r.SubItems(2).Text = history AndAlso r.Text = "Current")
        Assert.Contains(rows, Function(r) r.SubItems(2).Text = old AndAlso r.Text = "Previous")
        Assert.Single(rows, Function(r) r.Text = "1.2.3")

        ' Only the history row is checked, so the delete must remove that file and leave the .old
        ' file alone.
        rows.First(Function(r) r.SubItems(2).Text = history).Checked = True
        ModalAnswer.NextMessageBox(DialogResult.Yes)
        f.ButtonDelete.PerformClick()
        Assert.False(File.Exists(history))
        Assert.True(File.Exists(old))
        ' The deleted file's row is also removed from the list.
        Assert.DoesNotContain(f.ListViewMain.Items.Cast(Of ListViewItem)(), Function(r) r.SubItems(2).Text.Replace("\", "/") = history)
        f.Close()
    End Sub
End Class

Public Class LaunchTSAdminTests
    <Fact>
    Public Sub FindsTheManagerUnderSystemRootOrReportsNotFound()
        ' A unique fake SystemRoot under the temp folder. The environment variable is
        ' process-wide, so it is restored in Finally.
        Dim root As String = Path.Combine(Path.GetTempPath(), "sysroot" & Guid.NewGuid().ToString("N"))
        Dim saved As String = Environment.GetEnvironmentVariable("SystemRoot")
        Environment.SetEnvironmentVariable("SystemRoot", root)
        Try
            Directory.CreateDirectory(Path.Combine(root, "system32"))
            ' An empty system32 folder must give not found.
            Assert.False(NorveTec.RDTabs.LaunchTSAdmin.Launch.FindTSAdmin().Found)
            ' The .msc needs mmc.exe; without it the tsadmin.exe fallbacks are not tried.
            File.WriteAllText(Path.Combine(root, "system32", "tsadmin.msc"), "")
            Assert.False(NorveTec.RDTabs.LaunchTSAdmin.Launch.FindTSAdmin().Found)
            File.WriteAllText(Path.Combine(root, "system32", "mmc.exe"), "")
            Dim found = NorveTec.RDTabs.LaunchTSAdmin.Launch.FindTSAdmin()
            Assert.True(found.Found)
            ' The paths are built by appending backslash segments to SystemRoot, with mmc.exe as
            ' the program and the .msc path as its argument.
            Assert.Equal(root & "\system32\mmc.exe", found.FileName)
            Assert.Equal(root & "\system32\tsadmin.msc", found.Arguments)
        Finally
            Environment.SetEnvironmentVariable("SystemRoot", saved)
        End Try
    End Sub
End Class

Public Class ErrorReportTests
    ''' <summary>
    ''' Serves one request on a random port in 39000 to 39999, replying with the given answer. It
    ''' returns the dialog's status text and passes the request query out through the ByRef
    ''' parameter.
    ''' </summary>
    Private Shared Function SendAndWait(answer As String, ByRef request As String) As String
        Dim listener As New HttpListener()
        Dim prefix As String = "http://127.0.0.1:" & (39000 + New Random().Next(1000)) & "/"
        listener.Prefixes.Add(prefix)
        listener.Start()
        Dim got As String = Nothing
        Dim server As New Thread(Sub()
                                     Dim ctx As HttpListenerContext = listener.GetContext()
                                     got = ctx.Request.Url.Query
                                     Dim b As Byte() = Text.Encoding.UTF8.GetBytes(answer)
                                     ctx.Response.OutputStream.Write(b, 0, b.Length)
                                     ctx.Response.Close()
                                 End Sub)
        server.Start()
        Dim dlg As New NorveTec.ErrorReporter.SendReportDialog(prefix & "report", "TestApp", New InvalidOperationException("boom"), New Version(1, 2, 3), New ObjectModel.ReadOnlyCollection(Of Reflection.Assembly)({GetType(ErrorReportTests).Assembly}))
        Try
            dlg.Show()
            Assert.Contains("TestApp", dlg.LabelMessage.Text)
            dlg.ButtonSendErrorReport.PerformClick()
            Dim until As Date = Now.AddSeconds(15)
            ' The Cancel button's caption turning into "&Close" is the sign that sending finished.
            ' After 15 s the loop gives up without asserting, and the status is returned as it
            ' stands.
            While dlg.ButtonCancel.Text <> "&Close" AndAlso Now < until
                Application.DoEvents()
                Thread.Sleep(20)
            End While
            ' got is written by the server thread and read only after the wait loop.
            request = got
            Return dlg.LabelSendStatus.Text
        Finally
            dlg.Close()
            listener.Stop()
        End Try
    End Function

    <Fact>
    Public Sub ReportReachesTheServerAndItsAnswerIsShown()
        Dim request As String = Nothing
        Assert.StartsWith("Error Report Successfully Transmitted", SendAndWait("SUCCESS|stored", request))
        ' The query carries the application name in a, the version in v and the exception text in
        ' e.
        Dim q = Web.HttpUtility.ParseQueryString(request)
        Assert.Equal("TestApp", q("a"))
        Assert.Equal("1.2.3", q("v"))
        Assert.Contains("boom", q("e"))
        ' A "FAILURE|detail" answer makes the status end with "Details: " followed by the detail.
        Assert.EndsWith("Details: Disk full", SendAndWait("FAILURE|Disk full", request))
        ' A bare "SUCCESS" with no "|" part is expected to show "(2)" in the status.
        Assert.Contains("(2)", SendAndWait("SUCCESS", request))
    End Sub
End Class
