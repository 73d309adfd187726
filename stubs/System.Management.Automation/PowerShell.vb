' Stand-in for System.Management.Automation (PowerShell hosting): no PowerShell runtime that loads
' under Mono for net48 is to be had. It holds only the members NorveTec.RDTabs.PowerShell's Engine
' uses and runs a small subset of the language for real (ScriptRunner.vb): statements on lines or
' after ";", "#" comments, $var = expr, single- and double-quoted strings (variables expanded in
' double quotes), numbers, $true/$false/$null, member access, method calls (overloads by argument
' count and type, strings to enums) and property assignment on .NET objects by reflection,
' [Type]::Member, Write-Output and Write-Warning. The value of each expression statement goes to
' the output; a statement that throws or cannot be parsed goes to the Error stream and the run
' goes on with the next statement. Stop() ends the run between statements. Out-String turns the
' output into one text made of each object's ToString.
Imports System.Collections.ObjectModel
Imports System.Threading

Namespace System.Management.Automation

    Public NotInheritable Class PowerShell
        Implements IDisposable

        Private _script As New Text.StringBuilder
        Private _commands As New List(Of String)
        Private _hadErrors As Boolean = False
        Private _stop As Boolean = False
        Private _done As New ManualResetEvent(True)

        Public ReadOnly Property Runspace As New Runspaces.Runspace
        Public ReadOnly Property Streams As New PSDataStreams

        Private Sub New()
        End Sub

        Public Shared Function Create() As PowerShell
            Return New PowerShell
        End Function

        Public Function AddScript(script As String) As PowerShell
            _script.AppendLine(script)
            Return Me
        End Function

        Public Function AddCommand(cmdlet As String) As PowerShell
            _commands.Add(cmdlet)
            Return Me
        End Function

        Public ReadOnly Property HadErrors As Boolean
            Get
                Return _hadErrors
            End Get
        End Property

        ''' <summary>
        ''' Runs the script, then the added commands over its output, on the calling thread.
        ''' Throws PipelineStoppedException when Stop() ended the run.
        ''' </summary>
        Public Sub Invoke(input As PSDataCollection(Of PSObject), output As PSDataCollection(Of PSObject))
            _done.Reset()
            Try
                Dim items As New List(Of Object)
                Dim runner As New ScriptRunner(Runspace.SessionStateProxy.PSVariable.Variables, Streams, AddressOf items.Add, Function() Volatile.Read(_stop))
                Dim finished As Boolean = runner.Run(_script.ToString)
                _hadErrors = runner.HadErrors
                If Not finished Then Throw New PipelineStoppedException
                For Each c As String In _commands
                    If Not String.Equals(c, "Out-String", StringComparison.OrdinalIgnoreCase) Then Throw New CommandNotFoundException(c)
                    Dim text As New Text.StringBuilder
                    For Each o As Object In items
                        text.AppendLine(ScriptRunner.AsString(o))
                    Next
                    items = New List(Of Object)
                    If text.Length > 0 Then items.Add(text.ToString)
                Next
                For Each o As Object In items
                    output.Add(New PSObject(o))
                Next
            Finally
                _done.Set()
            End Try
        End Sub

        ''' <summary>
        ''' Asks the run to end before its next statement and waits until it has.
        ''' </summary>
        Public Sub [Stop]()
            Volatile.Write(_stop, True)
            _done.WaitOne()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Volatile.Write(_stop, True)
        End Sub
    End Class

    Public Class PSDataCollection(Of T)
        Inherits Collection(Of T)

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            SyncLock Me
                MyBase.InsertItem(index, item)
            End SyncLock
        End Sub

        ''' <summary>
        ''' Returns the items and empties the collection.
        ''' </summary>
        Public Function ReadAll() As Collection(Of T)
            SyncLock Me
                Dim result As New Collection(Of T)(Me.ToList)
                Clear()
                Return result
            End SyncLock
        End Function
    End Class

    Public Class PSDataStreams
        Public ReadOnly Property [Error] As New PSDataCollection(Of ErrorRecord)
        Public ReadOnly Property Warning As New PSDataCollection(Of WarningRecord)
    End Class

    Public Class PSObject
        Public ReadOnly Property BaseObject As Object

        Public Sub New(obj As Object)
            BaseObject = obj
        End Sub

        Public Overrides Function ToString() As String
            Return ScriptRunner.AsString(BaseObject)
        End Function
    End Class

    <Flags> Public Enum ScopedItemOptions
        None = 0
        [ReadOnly] = 1
        Constant = 2
        [Private] = 4
        AllScope = 8
    End Enum

    Public Class PSVariable
        Public ReadOnly Property Name As String
        Public Property Value As Object
        Public ReadOnly Property Options As ScopedItemOptions

        Public Sub New(name As String, value As Object, options As ScopedItemOptions)
            Me.Name = name
            Me.Value = value
            Me.Options = options
        End Sub
    End Class

    Public Class PSVariableIntrinsics
        Friend ReadOnly Variables As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Sub [Set](variable As PSVariable)
            Variables(variable.Name) = variable.Value
        End Sub
    End Class

    Public Class ErrorRecord
        Public ReadOnly Property Exception As Exception

        Friend Sub New(exception As Exception)
            Me.Exception = exception
        End Sub

        Public Overrides Function ToString() As String
            Return Exception.Message
        End Function
    End Class

    Public Class WarningRecord
        Public ReadOnly Property Message As String

        Public Sub New(message As String)
            Me.Message = message
        End Sub

        Public Overrides Function ToString() As String
            Return Message
        End Function
    End Class

    Public Class RuntimeException
        Inherits Exception

        Public Sub New(message As String, Optional innerException As Exception = Nothing)
            MyBase.New(message, innerException)
        End Sub
    End Class

    Public Class ParseException
        Inherits RuntimeException

        Public Sub New(line As Integer, message As String)
            MyBase.New("At line:" & line & " " & message)
        End Sub
    End Class

    Public Class CommandNotFoundException
        Inherits RuntimeException

        Public Sub New(name As String)
            MyBase.New("The term '" & name & "' is not recognized as the name of a cmdlet, function, script file, or operable program.")
        End Sub
    End Class

    Public Class PipelineStoppedException
        Inherits RuntimeException

        Public Sub New()
            MyBase.New("The pipeline has been stopped.")
        End Sub
    End Class

    Namespace Runspaces
        Public Class Runspace
            Public ReadOnly Property SessionStateProxy As New SessionStateProxy
        End Class

        Public Class SessionStateProxy
            Public ReadOnly Property PSVariable As New PSVariableIntrinsics
        End Class
    End Namespace

End Namespace
