Imports System.Collections.ObjectModel
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports NorveTec.RDTabs.ConnectionProperties.Enums
Imports NorveTec.SingleInstancing

Namespace My

    ''' <summary>
    ''' The program-wide state and start-up/shut-down steps that Main and the forms reach through
    ''' My.Application.
    ''' </summary>
    Partial Friend Class MyApplication

        ''' <summary>
        ''' The name the single-instance tracker and its loopback port are derived from.
        ''' </summary>
        Friend Const SingleInstanceName As String = "NorveTec.RDTabs.SingleInstance"

        Private ReadOnly _singleInstanceHandler As New SingleInstanceHandler
        Private _tracker As SingleInstanceTracker = Nothing
        Private _splash As Form = Nothing
        Private _consoleWriter As ConsoleWindow = Nothing

        Public Property MainFormReference As RDTabsMain = Nothing
        Public Property FinishedLoading As Boolean = False
        Public Property ShuttingDown As Boolean = False
        Public Property KeyboardHookChanged As Boolean = False
        Public Property MouseHookChanged As Boolean = False
        Public Property DPIModeChanged As Boolean = False

        ''' <summary>
        ''' The newest Remote Desktop client version the first tab found. NotAvailable until then.
        ''' </summary>
        Public Property RDPVersion As RDPVersionType = RDPVersionType.NotAvailable

        Public ReadOnly Property SingleInstanceHandlerReference As SingleInstanceHandler
            Get
                Return _singleInstanceHandler
            End Get
        End Property

        ''' <summary>
        ''' The platform number the update service is told: 1 for a 32-bit process, 2 for 64-bit.
        ''' </summary>
        Public ReadOnly Property CompiledPlatform As Integer
            Get
                Return If(Environment.Is64BitProcess, 2, 1)
            End Get
        End Property

        ''' <summary>
        ''' Returns True for the first running copy. A later copy hands its arguments to the first
        ''' one's SingleInstanceHandler and gets False, and Main then ends it.
        ''' </summary>
        Public Shadows Function StartUp(ByVal args As ReadOnlyCollection(Of String)) As Boolean
            ' Copies that use another settings folder (another profile) run side by side.
            Dim tracker As New SingleInstanceTracker(SingleInstanceName & "|" & AppSettings.ConfigInit.ConfigPath, _singleInstanceHandler)
            If tracker.IsFirstInstance Then
                _tracker = tracker
                Return True
            End If
            tracker.SendMessageToFirstInstance(args)
            tracker.Dispose()
            Return False
        End Function

        ''' <summary>
        ''' Saves the settings and gives up the single-instance slot. forceExit ends the process at
        ''' once (the command line asked only for an import, export or help).
        ''' </summary>
        Public Sub ExitRDTabs(ByVal forceExit As Boolean)
            ShuttingDown = True
            Try
                AppSettings.Settings.Save()
            Catch ex As Exception
                ConsoleWriteLine("Unable to save the settings: " & ex.Message, False)
            End Try
            If _tracker IsNot Nothing Then
                _tracker.Dispose()
                _tracker = Nothing
            End If
            HideRDTabsSplashScreen()
            If forceExit Then Environment.Exit(0)
        End Sub

#Region "Splash screen"
        Public Sub ShowRDTabsSplashScreen()
            If _splash IsNot Nothing AndAlso Not _splash.IsDisposed Then Return
            _splash = New Form With {
                .FormBorderStyle = FormBorderStyle.None,
                .StartPosition = FormStartPosition.CenterScreen,
                .ShowInTaskbar = False,
                .TopMost = True,
                .Size = New Size(320, 120),
                .BackColor = SystemColors.Window,
                .Text = "RD Tabs"}
            _splash.Controls.Add(New Label With {
                .Dock = DockStyle.Fill,
                .TextAlign = ContentAlignment.MiddleCenter,
                .Font = New Font(SystemFonts.DefaultFont.FontFamily, 14),
                .Text = "RD Tabs" & vbCrLf & "Loading..."})
            _splash.Show()
            _splash.Refresh()
        End Sub

        Public Sub HideRDTabsSplashScreen()
            If _splash IsNot Nothing Then
                If Not _splash.IsDisposed Then _splash.Close()
                _splash = Nothing
            End If
        End Sub
#End Region

#Region "Console output"
        ''' <summary>
        ''' Writes an empty line.
        ''' </summary>
        Public Sub ConsoleWriteLine(ByVal showConsole As Boolean)
            ConsoleWriteLine("", showConsole)
        End Sub

        ''' <summary>
        ''' Writes a line to the standard output and to the console window's history. The console
        ''' window opens when showConsole is True or the setting to show it on output is on.
        ''' </summary>
        Public Sub ConsoleWriteLine(ByVal text As String, ByVal showConsole As Boolean)
            Console.WriteLine(text)
            Dim mainForm As RDTabsMain = MainFormReference
            Dim show As Boolean = showConsole
            Try
                show = show OrElse AppSettings.Settings.Properties.AutomaticallyShowConsoleWindowOnOutput
            Catch
            End Try
            If show AndAlso mainForm IsNot Nothing AndAlso Not mainForm.IsDisposed Then
                Try
                    If mainForm.InvokeRequired Then
                        mainForm.Invoke(New Action(AddressOf mainForm.ShowConsoleWindow))
                    Else
                        mainForm.ShowConsoleWindow()
                    End If
                Catch ex As InvalidOperationException
                    ' The main form has no window yet or is closing; the history still gets the line.
                End Try
            End If

            ' An open console window shows the line and keeps it in the shared history; without one
            ' a window that is never shown keeps it for the next console opened.
            Dim target As ConsoleWindow = Nothing
            For Each f As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToArray()
                If TypeOf f Is ConsoleWindow AndAlso Not f.IsDisposed Then target = DirectCast(f, ConsoleWindow) : Exit For
            Next
            If target Is Nothing Then
                If _consoleWriter Is Nothing OrElse _consoleWriter.IsDisposed Then _consoleWriter = New ConsoleWindow
                target = _consoleWriter
            End If
            target.WriteLine(text)
        End Sub
#End Region

#Region "Exceptions and system events"
        Public Sub UnhandledThreadException(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
            ReportException(e.Exception)
        End Sub

        Public Shadows Sub UnhandledException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
            ReportException(TryCast(e.ExceptionObject, Exception))
        End Sub

        Public Sub FirstChanceException(ByVal sender As Object, ByVal e As FirstChanceExceptionEventArgs)
            AppSettings.DebugLog.WriteToLogFile("First chance exception: " & e.Exception.GetType.ToString & ": " & e.Exception.Message)
        End Sub

        Public Sub DisplaySettingsChanged(ByVal sender As Object, ByVal e As EventArgs)
            Display.DisplayProperties.ResetDPICalculation()
            Dim mainForm As RDTabsMain = MainFormReference
            If mainForm IsNot Nothing AndAlso Not mainForm.IsDisposed Then
                If mainForm.InvokeRequired Then
                    mainForm.BeginInvoke(New Action(AddressOf mainForm.RecalculateDPI))
                Else
                    mainForm.RecalculateDPI()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Logs the exception and offers to send an error report. An RDPNotRegisteredException
        ''' anywhere in the InnerException chain (the user chose the repair utility, or breadcrumbs
        ''' of RDPControl and of the start-up wrap it) starts the self-repair program elevated instead.
        ''' </summary>
        Private Sub ReportException(ByVal ex As Exception)
            If ex Is Nothing Then Return
            AppSettings.DebugLog.WriteToLogFile("Unhandled exception: " & ex.ToString)
            Console.Error.WriteLine(ex.ToString)
            Dim inner As Exception = ex
            Do Until inner Is Nothing OrElse TypeOf inner Is RDPControls.RDPNotRegisteredException
                inner = inner.InnerException
            Loop
            If inner IsNot Nothing Then
                Try
                    Process.Start(New ProcessStartInfo(IO.Path.Combine(Info.DirectoryPath, "NorveTecRDTabsSelfRepair.exe"), "REGISTER_AUTO") With {.Verb = "runas"})
                Catch startEx As Exception
                    Console.Error.WriteLine("The repair utility could not be started: " & startEx.Message)
                End Try
                Return
            End If
            Try
                Dim dialog As New ErrorReporter.SendReportDialog(Settings.ErrorReportURL, "RD Tabs", ex, New Version(System.Windows.Forms.Application.ProductVersion), Info.LoadedAssemblies)
                dialog.ShowDialog()
            Catch reportEx As Exception
                Console.Error.WriteLine("The error report dialog failed: " & reportEx.Message)
            End Try
        End Sub
#End Region

    End Class

End Namespace
