Imports System.IO
Imports System.Text

''' <summary>
''' Optional debug log. Nothing is written until EnableLogging names a folder; from then on every
''' line goes to one log file per run in that folder.
''' </summary>
Public Class DebugLog

    Private Shared _logFile As String = Nothing
    Private Shared ReadOnly _lock As New Object

    ''' <summary>
    ''' Creates the folder if needed and starts a new log file named after the start time and the
    ''' process id.
    ''' </summary>
    Public Shared Sub EnableLogging(ByVal folder As String)
        Directory.CreateDirectory(folder)
        _logFile = Path.Combine(folder, "RDTabs_" & Date.Now.ToString("yyyyMMdd_HHmmss") & "_" & Process.GetCurrentProcess().Id & ".log")
        WriteToLogFile("Logging started.")
    End Sub

    ''' <summary>
    ''' Appends one time-stamped line with the thread id. Does nothing while logging is off; a
    ''' failed write is dropped so logging never stops the program.
    ''' </summary>
    Public Shared Sub WriteToLogFile(ByVal message As String)
        If _logFile Is Nothing Then Return
        SyncLock _lock
            Try
                File.AppendAllText(_logFile, Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " [" & Threading.Thread.CurrentThread.ManagedThreadId & "] " & message & Environment.NewLine)
            Catch
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Collects the steps of a method as a breadcrumb trail, which callers put into the message of
    ''' an exception they rethrow. Each step also goes to the debug log when it is on.
    ''' </summary>
    Public Class ExceptionLogBuilder
        Private ReadOnly _lines As New StringBuilder

        Public Sub AppendLine(ByVal line As String)
            _lines.AppendLine(line)
            WriteToLogFile(line)
        End Sub

        Public Overrides Function ToString() As String
            Return _lines.ToString()
        End Function
    End Class

End Class
