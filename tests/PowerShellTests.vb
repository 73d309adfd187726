Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports NorveTec.RDTabs.AppSettings
Imports NorveTec.RDTabs.PowerShell
Imports Xunit

''' <summary>
''' Engine hands finished runs to its UI form's thread, so each test makes that form on its own
''' thread and pumps messages while it waits.
''' </summary>
Friend Module PowerShellTestHost
    ''' <summary>
    ''' Reading Handle creates the window handle on this thread, which Control.Invoke and
    ''' BeginInvoke need before they can marshal the engine's finished runs to it, even though the
    ''' form is never shown.
    ''' </summary>
    Function StartUI() As Form
        ConfigInit.Init(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "RD Tabs")
        Dim f As New Form
        Dim h As IntPtr = f.Handle
        Engine.UIForm = f
        Return f
    End Function

    ''' <summary>
    ''' Unlike the main-window WaitFor this one never asserts: after ms milliseconds (10 seconds by
    ''' default) it just returns and the caller checks.
    ''' </summary>
    Sub WaitFor(condition As Func(Of Boolean), Optional ms As Integer = 10000)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Do Until condition() OrElse sw.ElapsedMilliseconds > ms
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Loads the script list before creating the file and returns only the file name, the form
    ''' ExecuteScriptFile and the connection settings take.
    ''' </summary>
    Function SaveScript(name As String, source As String) As String
        Scripts.GetScriptList()
        Dim f As RDTScriptFile = RDTScriptFile.NewFile()
        f.Name = name
        f.Source = source
        f.Save()
        Return Path.GetFileName(f.FilePath)
    End Function
End Module

Public Class PowerShellTests
    <Fact>
    Public Sub SavedScriptReadsAVariableAndWritesOutput()
        Using ui As Form = StartUI()
            ' A variable added from the test is read by the script through
            ' $RDTabs.GlobalVariables.
            RDTabsPSVariables.GlobalVariables.AddOrUpdate("greeting", "hello")
            Dim fileName As String = SaveScript("Greet", "$g = $RDTabs.GlobalVariables.Get(""greeting"")" & vbCrLf & "Write-Output ""$g world""")
            Dim et As Engine.EngineThread = Engine.ExecuteScriptFile(fileName)
            WaitFor(Function() et.IsFinished)
            ' The run is named after the saved script's Name, not its file name.
            Assert.Equal("Greet", et.Name)
            Assert.False(et.HadErrors)
            Assert.Contains("hello world", et.Result)
        End Using
    End Sub

    <Fact>
    Public Sub MissingScriptFileGivesTheSentinel()
        Using ui As Form = StartUI()
            ' No wait: a missing file gives back the error sentinel at once, already marked as
            ' having errors.
            Dim et As Engine.EngineThread = Engine.ExecuteScriptFile("no-such-script")
            Assert.True(Engine.EngineThread.IsReferenceErrorSentinel(et))
            Assert.True(et.HadErrors)
        End Using
    End Sub

    <Fact>
    Public Sub PromptRunsTextAndShowsOutput()
        Using ui As Form = StartUI(), prompt As New EditRunPowerShellScript(True)
            prompt.Show()
            ' The second line uses the variable set by the first, so the prompt runs the whole
            ' text in one session.
            prompt.TextBoxScript.Text = "$a = 'two'" & vbCrLf & "Write-Output ""line $a"""
            prompt.ButtonRun.PerformClick()
            ' The Run button is enabled again and the output filled only after the run ends.
            WaitFor(Function() prompt.ButtonRun.Enabled AndAlso prompt.TextBoxOutput.Text <> "")
            Assert.Contains("line two", prompt.TextBoxOutput.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TaskManagerListsARunningScriptAndCancelsIt()
        Using ui As Form = StartUI(), tm As New ScriptTaskManager
            ' One hundred sleeps of 100 ms keep the script running for about ten seconds, long
            ' enough to cancel it.
            Dim et As Engine.EngineThread = Engine.ExecuteScriptCode("Sleeper", String.Join(vbLf, Enumerable.Repeat("[System.Threading.Thread]::Sleep(100)", 100)))
            Dim finishedCount As Integer = 0
            AddHandler et.ThreadFinished, Sub() finishedCount += 1
            tm.Show()
            ' Single() also shows the run is listed exactly once.
            Dim row As ListViewItem = tm.ListViewRunning.Items.Cast(Of ScriptTaskManager.ListViewItemEngineThread).Single(Function(i) i.Thread Is et)
            row.Selected = True
            ' Cancelling asks for confirmation; the timer answers Yes, and the asserts right after
            ' the click show the cancel completes before PerformClick returns.
            ModalAnswer.NextMessageBox(DialogResult.Yes)
            tm.ButtonCancel.PerformClick()
            Assert.True(et.IsCancelled)
            Assert.True(et.IsFinished)
            Assert.False(tm.ListViewRunning.Items.Contains(row))
            Assert.Contains(tm.ListViewStopped.Items.Cast(Of ScriptTaskManager.ListViewItemEngineThread), Function(i) i.Thread Is et)
            ' The stopped worker thread reports no second end; give it the time to try.
            WaitFor(Function() finishedCount >= 2, 1000)
            Assert.Equal(1, finishedCount)
        End Using
    End Sub

    <Fact>
    Public Sub ScriptErrorReachesTheErrorStreamAndTheScriptGoesOn()
        Using ui As Form = StartUI()
            ' Reading a missing key writes "Item not found." to the error stream without ending
            ' the script, so the second line still runs.
            Dim et As Engine.EngineThread = Engine.ExecuteScriptCode("Failing", "$RDTabs.GlobalVariables.Get('no such key')" & vbLf & "Write-Output 'after'")
            WaitFor(Function() et.IsFinished)
            Assert.True(et.HadErrors)
            Assert.Contains("Item not found.", et.Result)
            Assert.Contains("after", et.Result)
        End Using
    End Sub

    <Fact>
    Public Sub EmptyRunsFailAtOnceAndOnlyTheNewest20AreKept()
        Using ui As Form = StartUI()
            ' Twenty-five runs is more than the limit, so the first five are dropped; empty source
            ' fails at once, so no waiting is needed.
            For i As Integer = 1 To 25
                Engine.ExecuteScriptCode("empty" & i, "")
            Next
            Assert.Equal(Engine.MAX_COMPLETED_THREAD_COUNT, Engine.GetCompletedThreads.Count)
            ' Last is the newest run.
            Assert.Equal("empty25", Engine.GetCompletedThreads.Last.Name)
            Assert.True(Engine.GetCompletedThreads.Last.HadErrors)
        End Using
    End Sub

    <Fact>
    Public Sub VariableViewerListsGlobalVariablesAndRemovesThem()
        ' An integer and Nothing are stored; the viewer shows them as "42" and an empty string.
        RDTabsPSVariables.GlobalVariables.AddOrUpdate("viewerKey", 42)
        RDTabsPSVariables.GlobalVariables.AddOrUpdate("nullKey", Nothing)
        ' No StartUI: the viewer reads the dictionary directly and needs no engine.
        Using v As New VariableViewer(RDTabsPSVariables.GlobalVariables.Dictionary, "Global Variables")
            Dim row As ListViewItem = v.ListView1.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "viewerKey")
            Assert.Equal("42", row.SubItems(1).Text)
            Assert.Equal("", v.ListView1.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "nullKey").SubItems(1).Text)
            v.Show()
            row.Selected = True
            ModalAnswer.NextMessageBox(DialogResult.Yes)
            v.ButtonRemove.PerformClick()
            Assert.False(RDTabsPSVariables.GlobalVariables.Dictionary.ContainsKey("viewerKey"))
        End Using
        ' Only viewerKey is removed through the viewer, and the global variables are shared by all
        ' tests, so nullKey is removed by hand.
        RDTabsPSVariables.GlobalVariables.Remove("nullKey")
    End Sub

    <Fact>
    Public Sub ScriptSetsAndGetsPersistentStorageAndGlobalVariables()
        Using ui As Form = StartUI()
            ' Semicolons separate statements on one line; the two Get results come out as separate
            ' output lines, hence the whitespace in the pattern below.
            Dim et As Engine.EngineThread = Engine.ExecuteScriptCode("Store",
                "$RDTabs.PersistentStorage.AddOrUpdate('color', 'blue'); $RDTabs.GlobalVariables.AddOrUpdate('count', 5)" & vbLf &
                "$RDTabs.PersistentStorage.Get('color'); $RDTabs.GlobalVariables.Get('count')")
            WaitFor(Function() et.IsFinished)
            Assert.False(et.HadErrors, et.Result)
            Assert.Matches("blue\s+5", et.Result)
            ' The script's write to persistent storage is visible through AppSettings.
            Assert.Equal("blue", NorveTec.RDTabs.AppSettings.PersistentStorage.Variables("color"))
            ' Add throws on an existing key, which shows 'count' is still stored after the run.
            Assert.Throws(Of ArgumentException)(Sub() RDTabsPSVariables.GlobalVariables.Add("count", 6))
        End Using
    End Sub

    <Fact>
    Public Sub ScriptManagerPicksASavedScript()
        Using ui As Form = StartUI()
            Dim fileName As String = SaveScript("Pick me", "Write-Output 1")
            Using d As New SelectScriptDialog(True)
                d.Show()
                d.ListViewScripts.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Pick me").Selected = True
                d.ButtonSelect.PerformClick()
                ' The chosen file name equals the one SaveScript returned.
                Assert.Equal(fileName, d.ScriptFileName)
                Assert.Equal("Pick me", d.ScriptName)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ScriptManagerDeletesAScript()
        Using ui As Form = StartUI()
            Dim fileName As String = SaveScript("Delete me", "Write-Output 1")
            Using d As New SelectScriptDialog(False)
                d.Show()
                d.ListViewScripts.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Delete me").Selected = True
                ' Deleting asks for confirmation, which the timer answers with Yes.
                ModalAnswer.NextMessageBox(DialogResult.Yes)
                d.ButtonDelete.PerformClick()
                ' Nothing is found for the deleted file, and its row is gone from the list.
                Assert.Null(Scripts.GetScriptByFileName(fileName))
                Assert.DoesNotContain(d.ListViewScripts.Items.Cast(Of ListViewItem), Function(i) i.Text = "Delete me")
            End Using
        End Using
    End Sub
End Class
