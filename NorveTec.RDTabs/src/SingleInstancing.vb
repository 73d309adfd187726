Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace Global.NorveTec.SingleInstancing

    ''' <summary>
    ''' Receives what a later start of the program hands to the running one.
    ''' </summary>
    Public Interface ISingleInstanceEnforcer
        Sub OnMessageReceived(ByVal e As MessageEventArgs)
        Sub OnNewInstanceCreated(ByVal e As EventArgs)
    End Interface

    Public Class MessageEventArgs
        Inherits EventArgs

        Private ReadOnly _message As Object

        Public Sub New(ByVal message As Object)
            _message = message
        End Sub

        Public ReadOnly Property Message As Object
            Get
                Return _message
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Keeps one running copy per user. The first copy holds a named mutex and listens on a
    ''' loopback TCP port derived from the name and the user; a later copy finds either taken and
    ''' sends its command-line arguments to that port. The first copy passes them to its enforcer
    ''' as a ReadOnlyCollection(Of String).
    ''' </summary>
    Public Class SingleInstanceTracker
        Implements IDisposable

        Private Const Header As String = "SINGLEINSTANCE/1"

        Private ReadOnly _port As Integer
        Private ReadOnly _enforcer As ISingleInstanceEnforcer
        Private _mutex As Mutex
        Private _listener As TcpListener
        Private _isFirstInstance As Boolean

        Public Sub New(ByVal name As String, ByVal enforcer As ISingleInstanceEnforcer)
            _enforcer = enforcer
            Dim key As String = name & "|" & Environment.UserName
            _port = PortFor(key)

            Dim createdNew As Boolean = False
            _mutex = New Mutex(False, "Local\" & key.Replace("\", "_"), createdNew)
            If createdNew Then
                Try
                    _listener = New TcpListener(IPAddress.Loopback, _port)
                    _listener.Start()
                    _isFirstInstance = True
                Catch ex As SocketException
                    ' The port is held by a copy in another process (named mutexes are per process
                    ' under Mono).
                    _listener = Nothing
                End Try
            End If

            If _isFirstInstance Then
                Dim t As New Thread(AddressOf ListenLoop)
                t.IsBackground = True
                t.Name = "SingleInstanceTracker"
                t.Start()
            Else
                _mutex.Dispose()
                _mutex = Nothing
            End If
        End Sub

        Public ReadOnly Property IsFirstInstance As Boolean
            Get
                Return _isFirstInstance
            End Get
        End Property

        Public ReadOnly Property Port As Integer
            Get
                Return _port
            End Get
        End Property

        ''' <summary>
        ''' Sends the arguments to the first copy and waits until it has taken them. Returns False
        ''' when no first copy answers.
        ''' </summary>
        Public Function SendMessageToFirstInstance(ByVal args As IEnumerable(Of String)) As Boolean
            Try
                Using client As New TcpClient()
                    client.Connect(IPAddress.Loopback, _port)
                    Using stream As NetworkStream = client.GetStream(),
                          writer As New StreamWriter(stream, New UTF8Encoding(False)),
                          reader As New StreamReader(stream, Encoding.UTF8)
                        writer.NewLine = vbLf
                        Dim list As New List(Of String)
                        If args IsNot Nothing Then list.AddRange(args)
                        writer.WriteLine(Header)
                        writer.WriteLine(list.Count.ToString)
                        For Each arg As String In list
                            writer.WriteLine(Convert.ToBase64String(Encoding.UTF8.GetBytes(If(arg, ""))))
                        Next
                        writer.Flush()
                        Return reader.ReadLine() = "OK"
                    End Using
                End Using
            Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is IOException
                Return False
            End Try
        End Function

        Private Sub ListenLoop()
            Do
                Dim client As TcpClient
                Try
                    client = _listener.AcceptTcpClient()
                Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is InvalidOperationException
                    Exit Do
                End Try
                Try
                    Using client
                        Using stream As NetworkStream = client.GetStream(),
                              reader As New StreamReader(stream, Encoding.UTF8),
                              writer As New StreamWriter(stream, New UTF8Encoding(False))
                            writer.NewLine = vbLf
                            If reader.ReadLine() <> Header Then Continue Do
                            Dim count As Integer
                            If Not Integer.TryParse(reader.ReadLine(), count) OrElse count < 0 Then Continue Do
                            Dim args As New List(Of String)
                            For i As Integer = 1 To count
                                args.Add(Encoding.UTF8.GetString(Convert.FromBase64String(reader.ReadLine())))
                            Next
                            writer.WriteLine("OK")
                            writer.Flush()
                            ' The enforcer may wait for the main window, so the sender is answered
                            ' first and is not held up.
                            _enforcer.OnNewInstanceCreated(EventArgs.Empty)
                            _enforcer.OnMessageReceived(New MessageEventArgs(New ReadOnlyCollection(Of String)(args)))
                        End Using
                    End Using
                Catch ex As Exception
                    Console.Error.WriteLine("Single instance message failed: " & ex.Message)
                End Try
            Loop
        End Sub

        ''' <summary>
        ''' A port in 20000..39999 that stays the same for a name across runs (FNV-1a of the text).
        ''' </summary>
        Private Shared Function PortFor(ByVal key As String) As Integer
            Dim hash As UInteger = 2166136261UI
            For Each c As Char In key
                hash = CUInt((CULng(hash Xor AscW(c)) * 16777619UL) And &HFFFFFFFFUL)
            Next
            Return 20000 + CInt(hash Mod 20000UI)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If _listener IsNot Nothing Then
                _listener.Stop()
                _listener = Nothing
            End If
            If _mutex IsNot Nothing Then
                _mutex.Dispose()
                _mutex = Nothing
            End If
            _isFirstInstance = False
        End Sub
    End Class

End Namespace
