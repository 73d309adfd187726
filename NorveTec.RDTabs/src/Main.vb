' Starts the application: it initialises configuration under the user's application data folder,
' applies the configured DPI awareness, sets up Windows Forms exception handling and visual
' styles, and turns on debug logging when debug_logs_enabled.txt exists in the configuration
' folder. If My.Application.StartUp accepts the command-line arguments, RDTabsMain runs as the
' main form with a display-settings handler attached for its lifetime. Every handler added here is
' removed after the message loop ends or after StartUp declines.
Imports NorveTec.RDTabs.RDPFile
Imports NorveTec.RDTabs.AppSettings
Imports System.IO
Imports Microsoft.Win32
Imports System.Security.Permissions

Module Main
    'Wrapper for native win32 function
    Declare Function SetProcessDPIAware Lib "user32.dll" () As Boolean

    <STAThread()>
    <SecurityPermission(SecurityAction.Demand, Flags:=SecurityPermissionFlag.ControlAppDomain)>
    Sub Main()
        ' ConfigInit.ConfigPath is read further down for the debug marker file, so initialisation
        ' has to come before the DPI and debug steps.
        ConfigInit.Init(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "NorveTec\RD Tabs")

        Try
            ' Process DPI awareness has to be set before any window exists, which is why this
            ' comes ahead of visual styles and the main form.
            If DPIMode.Mode = DPIMode.DPIModeEnum.DPIAware Then
                SetProcessDPIAware()
            End If
        Catch ex As EntryPointNotFoundException
            'This shouldn't happen - win32 command called explicitly to prevent compatibility issue
            'but to be safe...if all else fails treat it as if it is config issue and set mode to unaware
            DPIMode.Mode = DPIMode.DPIModeEnum.DPIUnaware
        Catch ex As Exception
            MessageBox.Show("Unable to set DPI Mode. Exception is " + ex.GetType.ToString + ".", _
                            "RD Tabs", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' Windows Forms requires the exception mode to be set before any control is created;
        ' CatchException sends UI-thread exceptions to the ThreadException handler added below.
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException, True)
        My.User.InitializeWithWindowsUser()

        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        AddHandler Application.ThreadException, AddressOf My.Application.UnhandledThreadException
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf My.Application.UnhandledException

        'For debug:
        If My.Computer.FileSystem.FileExists(Path.Combine(ConfigInit.ConfigPath, "debug_logs_enabled.txt")) Then
            DebugLog.EnableLogging(Path.Combine(ConfigInit.ConfigPath, "DebugLogs"))
            AddHandler AppDomain.CurrentDomain.FirstChanceException, AddressOf My.Application.FirstChanceException
            Try
                AppDomain.MonitoringIsEnabled = True
            Catch ex As NotImplementedException
                ' Mono has no AppDomain resource monitoring; the debug log is kept without it.
            End Try
        End If

        If My.Application.StartUp(My.Application.CommandLineArgs) Then
            AddHandler SystemEvents.DisplaySettingsChanged, AddressOf My.Application.DisplaySettingsChanged
            Application.Run(RDTabsMain)
            Try
                RemoveHandler SystemEvents.DisplaySettingsChanged, AddressOf My.Application.DisplaySettingsChanged
            Catch
            End Try
        End If

        ' Each removal sits in its own Try so that a failure in one does not skip the others.
        Try
            RemoveHandler AppDomain.CurrentDomain.UnhandledException, AddressOf My.Application.UnhandledException
        Catch
        End Try
        Try
            RemoveHandler Application.ThreadException, AddressOf My.Application.UnhandledThreadException
        Catch
        End Try
        Try
            'For debug:
            RemoveHandler AppDomain.CurrentDomain.FirstChanceException, AddressOf My.Application.FirstChanceException
        Catch

        End Try

    End Sub

End Module
