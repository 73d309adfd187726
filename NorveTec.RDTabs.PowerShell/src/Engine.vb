' Runs PowerShell script text on background threads and keeps shared lists of running and recently
' finished runs. ExecuteScriptCode or ExecuteScriptFile builds an EngineThread, whose constructor
' registers the run and starts a thread that executes the code in a new PowerShell instance with
' an $RDTabs variable bound to an RDTabsPSShim. When a run ends, cleanup moves onto the UI form's
' thread, moves the run from the running list to the completed list, then notifies the delegate
' and ThreadFinished listeners. UIForm must be set before any run is created, because every change
' to the two lists is routed through that form's thread.
Imports System.Management.Automation
Imports System.Threading
Imports NorveTec.RDTabs.ConnectionProperties

Public Class Engine
    ''' <summary>
    ''' Upper bound on the completed list: when a 21st run is added, the entry at index 0 is
    ''' dropped, so the newest 20 remain.
    ''' </summary>
    Public Const MAX_COMPLETED_THREAD_COUNT As Integer = 20

    Private Delegate Sub ThreadCollectionDelegate(ByVal et As EngineThread)

    ''' <summary>
    ''' Form whose thread makes every change to the two thread lists; calls from other threads reach
    ''' it through Invoke, and a null or disposed form makes those changes throw
    ''' ThreadStateException.
    ''' </summary>
    Private Shared _uiForm As Form = Nothing
    ''' <summary>
    ''' Handed to every new EngineThread, which passes it to its shim so scripts can reach it.
    ''' </summary>
    Private Shared _automation As AutomationBase = Nothing
    Private Shared _runningThreadCollection As New List(Of EngineThread)
    ''' <summary>
    ''' Finished runs in completion order, oldest first, trimmed to MAX_COMPLETED_THREAD_COUNT.
    ''' </summary>
    Private Shared _completedThreadCollection As New List(Of EngineThread)

    Public Shared WriteOnly Property UIForm() As Form
        Set(ByVal value As Form)
            _uiForm = value
        End Set
    End Property

    Public Shared WriteOnly Property Automation() As AutomationBase
        Set(ByVal value As AutomationBase)
            _automation = value
        End Set
    End Property

#Region " Thread Collections Manipulation "
    Private Shared Sub AddToRunningThreadCollection(ByVal et As EngineThread)
        If _uiForm Is Nothing OrElse _uiForm.IsDisposed Then
            Throw New ThreadStateException("Unable to add to running thread list because the main UI reference is not set")
        ElseIf _uiForm.InvokeRequired Then
            ' Re-enters this method on the UI thread and blocks until it returns, so the list is
            ' only changed there.
            _uiForm.Invoke(New ThreadCollectionDelegate(AddressOf AddToRunningThreadCollection), New Object() {et})
        Else
            SyncLock _runningThreadCollection
                _runningThreadCollection.Add(et)
            End SyncLock
        End If
    End Sub

    Private Shared Sub RemoveFromRunningThreadCollection(ByVal et As EngineThread)
        If _uiForm Is Nothing OrElse _uiForm.IsDisposed Then
            Throw New ThreadStateException("Unable to remove from running thread list because the main UI reference is not set")
        ElseIf _uiForm.InvokeRequired Then
            _uiForm.Invoke(New ThreadCollectionDelegate(AddressOf RemoveFromRunningThreadCollection), New Object() {et})
        Else
            SyncLock _runningThreadCollection
                ' Removing a run that is not in the running list does nothing, so a run moves to
                ' the completed list only once per time it was added.
                If _runningThreadCollection.Contains(et) Then
                    _runningThreadCollection.Remove(et)
                    _completedThreadCollection.Add(et)
                    ' With the cap at 20, adding a run when 20 are already stored makes Count 21,
                    ' so index 0, the oldest, is removed.
                    While _completedThreadCollection.Count > MAX_COMPLETED_THREAD_COUNT
                        _completedThreadCollection.RemoveAt(0)
                    End While
                End If
            End SyncLock
        End If
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' AsReadOnly wraps the live list rather than copying it, so the contents change as runs start
    ''' and finish.
    ''' </summary>
    Public Shared ReadOnly Property GetRunningThreads() As System.Collections.ObjectModel.ReadOnlyCollection(Of EngineThread)
        Get
            Return _runningThreadCollection.AsReadOnly
        End Get
    End Property

    Public Shared ReadOnly Property GetCompletedThreads() As System.Collections.ObjectModel.ReadOnlyCollection(Of EngineThread)
        Get
            Return _completedThreadCollection.AsReadOnly
        End Get
    End Property

    ''' <summary>
    ''' The run is already under way when this returns, because the EngineThread constructor
    ''' registers it and starts its thread; empty code yields a run that is already finished with
    ''' errors.
    ''' </summary>
    Public Shared Function ExecuteScriptCode(ByVal name As String, ByVal Code As String, Optional executingTabProperties As IRDPConnectionProperties = Nothing) As EngineThread
        Dim et As New EngineThread(name, Code, _automation, executingTabProperties)
        Return et
    End Function

    Public Shared Function ExecuteScriptFile(ByVal FileName As String, Optional executingTabProperties As IRDPConnectionProperties = Nothing) As EngineThread
        ' A file name not found in the saved script list takes the missing-script path.
        Dim script As AppSettings.Scripts.ScriptFileItem = AppSettings.Scripts.GetScriptByFileName(FileName)

        If Not (script Is Nothing) Then
            Dim f As AppSettings.RDTScriptFile = script.LoadFile()
            Return ExecuteScriptCode(f.Name, f.Source, executingTabProperties)
        Else
            ' report that the script is no longer available
            AddToRunningThreadCollection(EngineThread.ScriptMissing)
            ' Adding and then removing the shared sentinel puts it into the completed list, so
            ' each missing-script call appends that same instance there again.
            RemoveFromRunningThreadCollection(EngineThread.ScriptMissing)
            Return EngineThread.ScriptMissing
        End If
    End Function
#End Region

    ''' <summary>
    ''' One script run: holds its code, timing, status flags and collected text, and owns the
    ''' background thread and PowerShell instance that execute it.
    ''' </summary>
    Public Class EngineThread
        Public Delegate Sub ThreadFinishedDelegate()
        Private Delegate Sub ThreadWorkDelegate()

        Public Event ThreadFinished()

        ''' <summary>
        ''' Object the script sees as $RDTabs; each run gets its own shim.
        ''' </summary>
        Private _rdtabs As New RDTabsPSShim
        Private _id As Guid = Guid.NewGuid
        Private _scriptName As String = String.Empty
        Private _code As String = String.Empty
        Private _result As String = String.Empty
        Private _isFinished As Boolean = False
        Private _isCancelled As Boolean = False
        Private _hadErrors As Boolean = False
        Private _startTime As Date = Date.MinValue
        ''' <summary>
        ''' Stays at MaxValue until cleanup records the real end time.
        ''' </summary>
        Private _endTime As Date = Date.MaxValue
        Private _thread As Thread = Nothing
        Private _powerShell As System.Management.Automation.PowerShell
        Private _asyncResult As IAsyncResult = Nothing
        Private _asyncCallback As AsyncCallback = Nothing
        ''' <summary>
        ''' Empty pipeline input passed to Invoke; _output receives the text produced by Out-String.
        ''' </summary>
        Private _input As New PSDataCollection(Of PSObject)
        Private _output As New PSDataCollection(Of PSObject)
        ''' <summary>
        ''' Optional callback, run on the UI thread after cleanup and before ThreadFinished is
        ''' raised.
        ''' </summary>
        Private _delegate As ThreadFinishedDelegate = Nothing

        Protected Friend Sub New(ByVal name As String, ByVal code As String, automation As AutomationBase, executingTabProperties As IRDPConnectionProperties)
            _scriptName = name
            _code = code

            _rdtabs.SetAutomation(automation)
            _rdtabs.SetExecutingTabConnectionProperties(executingTabProperties)

            ' The run is registered before Start, so it is already in the running list when
            ' cleanup later removes it.
            If _code.Length > 0 Then
                _thread = New Thread(New ThreadStart(AddressOf DoWork))
                _startTime = Date.Now
                AddToRunningThreadCollection(Me)
                _thread.Start()
            Else
                ' Empty code never runs: start and end are the same moment, HadErrors is set, and
                ' the add-then-remove puts the run straight into the completed list.
                _startTime = Date.Now
                _endTime = _startTime
                _isFinished = True
                _hadErrors = True
                AddToRunningThreadCollection(Me)
                RemoveFromRunningThreadCollection(Me)
            End If
        End Sub

        ''' <summary>
        ''' Builds a run that is already finished with errors, named "&lt; Error &gt;", without
        ''' adding it to either thread list.
        ''' </summary>
        Private Sub New()
            _scriptName = "< Error >"
            _startTime = Date.Now
            _endTime = _startTime
            _isFinished = True
            _hadErrors = True
        End Sub

#Region " Thread internals "
        Private Sub DoWork()
            Try
                _powerShell = System.Management.Automation.PowerShell.Create
                ' The shim is bound as $RDTabs before the script is added, so the script can use
                ' it from its first line.
                _powerShell.Runspace.SessionStateProxy.PSVariable.Set(New PSVariable("RDTabs", _rdtabs, ScopedItemOptions.None))
                _powerShell.AddScript(_code)
                ' Piping through Out-String turns the script's objects into formatted text, which
                ' ThreadCompleted then joins into the result.
                _powerShell.AddCommand("Out-String")
                _powerShell.Invoke(_input, _output)
                ThreadCompleted()
            Catch ex As Exception
                ' A pipeline stopped by Cancel has already been cleaned up there.
                If _isCancelled AndAlso TypeOf ex Is PipelineStoppedException Then Return
                ' Any other failure, including one while the runspace is created, puts only the
                ' exception message in the result and bypasses ThreadCompleted's output
                ' collection.
                _result = vbCrLf & ex.Message & vbCrLf
                _hadErrors = True
                ThreadCleanup()
            End Try
        End Sub

        Private Sub ThreadCompleted()
            ' Called from the worker thread; Invoke re-runs this method on the UI thread and
            ' waits, so the worker ends only after cleanup has finished.
            If _uiForm.InvokeRequired Then
                Dim d As New ThreadWorkDelegate(AddressOf ThreadCompleted)
                _uiForm.Invoke(d)
                Return
            End If

            Dim e As ErrorRecord
            Dim w As WarningRecord
            Dim o As PSObject

            ' Takes PowerShell's own error flag, replacing the initial False.
            _hadErrors = _powerShell.HadErrors

            ' collect the text output from the pipeline
            For Each e In _powerShell.Streams.Error.ReadAll
                ' The result lists errors first, then warnings, then the formatted output, one
                ' record per line.
                _result &= e.ToString & vbCrLf
            Next e
            For Each w In _powerShell.Streams.Warning.ReadAll
                _result &= w.ToString & vbCrLf
            Next w
            For Each o In _output
                _result &= o.ToString & vbCrLf
            Next o

            ThreadCleanup()
        End Sub

        Private Sub ThreadCleanup()
            If _uiForm.InvokeRequired Then
                Dim d As New ThreadWorkDelegate(AddressOf ThreadCleanup)
                _uiForm.Invoke(d)
                Return
            End If

            ' Saves the application's persistent storage whenever a run ends, whether it
            ' succeeded, failed or was cancelled.
            AppSettings.PersistentStorage.Save()

            Try
                If _powerShell IsNot Nothing Then
                    ' Errors from Dispose are swallowed, so the run is still removed from the
                    ' running list and listeners are still notified.
                    _powerShell.Dispose()
                End If
            Catch
                ' whatever
            End Try

            _endTime = DateTime.Now

            ' Removal and the finished flag both happen before the callbacks, so listeners see a
            ' finished run that is already in the completed list and has its Result available.
            RemoveFromRunningThreadCollection(Me)
            _isFinished = True

            ' Run the delegate if provided
            If _delegate IsNot Nothing Then
                _delegate()
            End If

            RaiseEvent ThreadFinished()
        End Sub

#End Region

#Region " Properties "
        Public ReadOnly Property IsRunning() As Boolean
            Get
                Return Not IsFinished
            End Get
        End Property

        Public ReadOnly Property IsFinished() As Boolean
            Get
                Return _isFinished
            End Get
        End Property

        Public ReadOnly Property IsCancelled() As Boolean
            Get
                Return _isCancelled
            End Get
        End Property

        Public ReadOnly Property HadErrors() As Boolean
            Get
                Return _hadErrors
            End Get
        End Property

        Public ReadOnly Property Result() As String
            Get
                ' Result stays empty until the run is finished, even while text is being gathered.
                If IsFinished Then
                    Return _result
                End If
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property StartTime() As DateTime
            Get
                Return _startTime
            End Get
        End Property

        Public ReadOnly Property EndTime() As DateTime
            Get
                Return _endTime
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return _scriptName
            End Get
        End Property

        Public ReadOnly Property ID() As Guid
            Get
                Return _id
            End Get
        End Property

        ''' <summary>
        ''' A delegate is only read once, during cleanup. For empty code the run finishes inside the
        ''' constructor, so a delegate set afterwards never fires.
        ''' </summary>
        Public WriteOnly Property ThreadFinishedDelegateEvent() As ThreadFinishedDelegate
            Set(ByVal value As ThreadFinishedDelegate)
                _delegate = value
            End Set
        End Property

#End Region

#Region " Cancel "
        Public Sub Cancel()
            ' Only an unfinished, not yet cancelled run whose thread is alive can be cancelled;
            ' calling again does nothing.
            If (Not _isFinished) AndAlso (Not _isCancelled) AndAlso (_thread IsNot Nothing) AndAlso (_thread.IsAlive) Then
                _isCancelled = True
                ' If the worker has not yet created its PowerShell instance, only the flag is set
                ' and the script still runs.
                If _powerShell IsNot Nothing Then
                    ' Stop makes Invoke on the worker throw PipelineStoppedException, which DoWork
                    ' ignores because the cancelled flag is set, so cleanup runs here instead.
                    _powerShell.[Stop]()
                    ThreadCleanup()
                End If
            End If
        End Sub
#End Region

#Region " Script Missing Special Case "
        ''' <summary>
        ''' Shared sentinel for a script file that cannot be found. It is built through the
        ''' empty-code path, so it is finished with errors, and building it needs UIForm to be set
        ''' when EngineThread is first used.
        ''' </summary>
        Private Shared __scriptMissing As New EngineThread("< Script Misssing >", String.Empty, Nothing, Nothing)

        Public Shared ReadOnly Property ScriptMissing() As EngineThread
            Get
                Return __scriptMissing
            End Get
        End Property

        ''' <summary>
        ''' True only for the missing-script sentinel; otherwise the function ends without Return
        ''' and yields the default False.
        ''' </summary>
        Public Shared Function IsReferenceErrorSentinel(ByVal e As EngineThread) As Boolean
            If (e Is __scriptMissing) Then
                Return True
            End If
        End Function
#End Region

    End Class
End Class
