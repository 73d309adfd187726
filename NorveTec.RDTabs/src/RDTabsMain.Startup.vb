' Builds the main form and prepares application state before the window is shown. The settings,
' favorites, persistent-storage and MRU stores are loaded in that order, and each is written back
' to disk when it came from a legacy or default source or failed validation. The constructor then
' fills in missing favorites structures, corrects conflicting link-opening options and picks the
' start-up connections, taken from the command line or else from the configured favorites folder.
' It stores them in _defaultConnections and _autoStartDefaultConnections. Only after that does it
' call InitializeComponent and wire the handlers and objects that need the form's controls.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Text
Imports NorveTec.Controls
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.Display
Imports NorveTec.RDTabs.Favorites
Imports NorveTec.RDTabs.MRU
Imports NorveTec.RDTabs.PowerShell
Imports NorveTec.TabPanel
Imports NorveTec.Windows

Partial Public Class RDTabsMain
    Inherits System.Windows.Forms.Form
    Implements IDPIAwareWindow

    Friend WithEvents ButtonHideMenuBar As AvianButton
    Friend WithEvents ButtonMinimize As AvianButton
    Friend WithEvents TimerCheckHover As System.Windows.Forms.Timer
    Friend WithEvents PowerShellPromptToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PowerShellTaskManagerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PanelMenuBottomLine As Panel
    Friend WithEvents LinkLabelUpdate As LinkLabel
    Friend WithEvents NotifyIconUpdate As NotifyIcon
    Friend WithEvents ChangeLogToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ShowHideTabsBarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TimerUpdateRemindBalloonAgain As System.Windows.Forms.Timer
    Friend WithEvents TimerProcessMonitoring As System.Windows.Forms.Timer
    Friend WithEvents NIToggleFullScreenStripMenuItem As ToolStripMenuItem
    Friend WithEvents TimerShowSysKeyHelp As System.Windows.Forms.Timer
    Private WithEvents _inputHook As Windows.InputHook.UserActivityHook
    ''' <summary>
    ''' Start-up connections. The command line replaces this list outright; otherwise matching
    ''' favorites are appended to it. It stays empty when neither source supplies anything.
    ''' </summary>
    Private _defaultConnections As New List(Of RDPConnectionProperties)
    ''' <summary>
    ''' Defaults to True. It is overwritten only when a start-up connection is actually chosen,
    ''' either by the command line's AutoStart or by Favorites_AppStartAutoConnect.
    ''' </summary>
    Private _autoStartDefaultConnections As Boolean = True
    Private _normalPanelMenuHeight As Integer = 0
    Private _isMenuHidden As Boolean = False
    Private _lastWindowState As FormWindowState = FormWindowState.Normal
    Private _isLoaded As Boolean = False
    Private _console As ConsoleWindow = Nothing
    ''' <summary>
    ''' Assigning Nothing to a Date gives Date.MinValue, so this starts at the earliest possible
    ''' date.
    ''' </summary>
    Private _lastFavoritesRebuild As Date = Nothing
    Private _showConsoleAfterLoading As Boolean = False
    Private _appActive As Boolean = True
    Private _activePagesThumbnail As New List(Of Page)
    Private _iconSize As New Size(16, 16)
    Private _toolbarSize As New Size(16, 16)
    ''' <summary>
    ''' Created when the field is initialised, so it already exists when the constructor assigns its
    ''' shortcut key and click handler.
    ''' </summary>
    Private itemManageFavorites As ToolStripMenuItem = New ToolStripMenuItem("&Manage Favorites...")
    Private _KEYHOOK_SysKey As Boolean = False
    Private _KEYHOOK_KeyDown As Boolean = False
    Private _KEYHOOK_SubsequentKeyPress As Boolean = False

    Public Sub New()
        ' Collects breadcrumb messages as each step finishes, so the last message logged shows how
        ' far start-up got before a failure.
        Dim log As New AppSettings.DebugLog.ExceptionLogBuilder
        Try

            log.AppendLine("RDTabsMain.New: METHOD ENTERED.")

            ' The form registers itself before any other work so that the single-instance handler
            ' and the PowerShell engine can reach it.
            My.Application.SingleInstanceHandlerReference.SetMainFormReference(Me)
            My.Application.MainFormReference = Me
            PowerShell.Engine.UIForm = Me                                                  'Provides UI thread context for PowerShell API commands to interact with objects on the main form thread.
            log.AppendLine("Application main form references set.")

            'Load Settings
            AppSettings.Settings.Load()
            log.AppendLine("RDTabsMain.New: Settings loaded.")
            ' A legacy or default origin is saved at once so that a file in the current format
            ' exists. A file loaded normally only gets its save history incremented, and is
            ' re-saved only when loading flagged an error.
            If AppSettings.Settings.Properties.LoadedFrom = AppSettings.RDTConfigFileBase.SettingsLoadedFrom.Legacy Then
                AppSettings.Settings.Save()
                log.AppendLine("RDTabsMain.New: Legacy settings saved.")
            ElseIf AppSettings.Settings.Properties.LoadedFrom = AppSettings.RDTConfigFileBase.SettingsLoadedFrom.Defaults Then
                AppSettings.Settings.Save()
                log.AppendLine("RDTabsMain.New: New settings file created.")
            Else
                AppSettings.Settings.IncrementSaveHistory()
                log.AppendLine("RDTabsMain.New: Settings version history incremented.")
                If AppSettings.Settings.InitialErrorLoading = True Then
                    AppSettings.Settings.Save()
                    log.AppendLine("RDTabsMain.New: Settings failed validation / good data was attempted to be restored from backup.")
                Else
                    log.AppendLine("RDTabsMain.New: Settings were validated.")
                End If
            End If
            ' The splash setting is read from the settings just loaded, so settings must load
            ' first; the splash then covers the loading of the remaining stores.
            If _
                AppSettings.Settings.Properties.HideSplashScreen = False Then _
                My.Application.ShowRDTabsSplashScreen()
            'Load Favorites
            AppSettings.Favorites.Load()
            log.AppendLine("RDTabsMain.New: Favorites loaded.")
            ' Favorites follow the same three-way origin handling as settings.
            If AppSettings.Favorites.LoadedFrom = AppSettings.RDTConfigFileBase.SettingsLoadedFrom.Legacy Then
                AppSettings.Favorites.Save()
                log.AppendLine("RDTabsMain.New: Legacy favorites saved.")
            ElseIf AppSettings.Favorites.LoadedFrom = AppSettings.RDTConfigFileBase.SettingsLoadedFrom.Defaults Then
                AppSettings.Favorites.Save()
                log.AppendLine("RDTabsMain.New: New favorites file created.")
            Else
                AppSettings.Favorites.IncrementSaveHistory()
                log.AppendLine("RDTabsMain.New: Favorites version history incremented.")
                If AppSettings.Favorites.InitialErrorLoading = True Then
                    AppSettings.Favorites.Save()
                    log.AppendLine("RDTabsMain.New: Favorites failed validation / good data was attempted to be restored from backup.")
                Else
                    log.AppendLine("RDTabsMain.New: Favorites were validated.")
                End If
            End If

            'Load PersistentStorage
            AppSettings.PersistentStorage.Load()
            log.AppendLine("RDTabsMain.New: Persistent Storage loaded.")
            ' Persistent storage has no legacy branch: only a default origin causes an immediate
            ' save.
            If AppSettings.PersistentStorage.LoadedFrom = AppSettings.RDTConfigFileBase.SettingsLoadedFrom.Defaults Then
                AppSettings.PersistentStorage.Save()
                log.AppendLine("RDTabsMain.New: New Persistent Storage file created.")
            Else
                AppSettings.PersistentStorage.IncrementSaveHistory()
                log.AppendLine("RDTabsMain.New: Persistent Storage version history incremented.")
                If AppSettings.PersistentStorage.InitialErrorLoading = True Then
                    AppSettings.PersistentStorage.Save()
                    log.AppendLine("RDTabsMain.New: Persistent Storage failed validation / good data was attempted to be restored from backup.")
                Else
                    log.AppendLine("RDTabsMain.New: Persistent Storage were validated.")
                End If
            End If
            'Load MRU
            AppSettings.MRU.Load()
            log.AppendLine("RDTabsMain.New: MRU loaded.")
            ' The MRU store saves only for a legacy or default origin. There is no history
            ' increment and no check for a loading error.
            If AppSettings.MRU.LoadedFrom = AppSettings.RDTConfigFileBase.SettingsLoadedFrom.Legacy Then
                AppSettings.MRU.Save()
                log.AppendLine("RDTabsMain.New: Legacy MRU saved.")
            ElseIf AppSettings.MRU.LoadedFrom = AppSettings.RDTConfigFileBase.SettingsLoadedFrom.Defaults Then
                AppSettings.MRU.Save()
                log.AppendLine("RDTabsMain.New: New MRU file created.")
            End If

            'Load Error reporting GUID
            Try
                ' The report GUID is generated and saved only when unset, so it stays stable
                ' across runs. Any exception is logged and start-up continues.
                If AppSettings.Settings.Properties.ErrorReportGUID = Nothing Then
                    log.AppendLine("RDTabsMain.New: Generating new Error Report GUID.")
                    AppSettings.Settings.Properties.ErrorReportGUID = Guid.NewGuid
                    log.AppendLine("RDTabsMain.New: Saving GUID to disk.")
                    AppSettings.Settings.Save()
                Else
                    log.AppendLine("RDTabsMain.New: Using existing Error Report GUID.")
                End If
            Catch ex As Exception
                log.AppendLine("RDTabsMain.New: Exception raised while generating or reading the Error Report GUID.")
            End Try

            'Load Computer Hash
            Try
                log.AppendLine("RDTabsMain.New: Generating workstation hash.")
                ' SHA-256 of the machine name's UTF-8 bytes gives a 32-byte digest, which Base64
                ' turns into a 44-character string. It is only assigned here and reaches disk on a
                ' later settings save; on failure it becomes an empty string.
                Dim hasher As New System.Security.Cryptography.SHA256Managed
                AppSettings.Settings.Properties.LastComputerHash = Convert.ToBase64String(hasher.ComputeHash(Encoding.UTF8.GetBytes(My.Computer.Name)))
                hasher = Nothing
                log.AppendLine("RDTabsMain.New: Saving workstation hash.")
            Catch ex As Exception
                AppSettings.Settings.Properties.LastComputerHash = ""
                log.AppendLine("RDTabsMain.New: Workstation hash generation failed: " & ex.Message)
            End Try

            'Load Favorites Folders
            If AppSettings.Favorites.Folders Is Nothing Then
                ' A missing folder tree is replaced by a root built from the first entry of
                ' GetDefaultRootPath and saved immediately; an existing tree is passed to
                ' FavoritesFolder.RestoreParents.
                log.AppendLine("RDTabsMain.New: No favorites folders found - generating defaults.")
                AppSettings.Favorites.Folders = _
                    New FavoritesFolder(RDPConnectionProperties.GetDefaultRootPath()(0))
                AppSettings.Favorites.Save()
            Else
                log.AppendLine("RDTabsMain.New: Restoring favorite folder path parents.")
                FavoritesFolder.RestoreParents(AppSettings.Favorites.Folders)
            End If
            log.AppendLine("RDTabsMain.New: Finished loading favorite folders.")

            'Load Favorites default values
            If AppSettings.Favorites.DefaultConnection Is Nothing Then
                ' Missing defaults are created and saved straight away, so later code can assume
                ' DefaultConnection is set.
                log.AppendLine("RDTabsMain.New: No default connection properties found; Creating default connection properties.")
                AppSettings.Favorites.DefaultConnection = New RDPConnectionProperties()
                AppSettings.Favorites.Save()
            End If
            log.AppendLine("RDTabsMain.New: Finished configuring default connection properties.")

            'Load Favorites
            If AppSettings.Favorites.Collection Is Nothing Then
                ' This guarantees Collection is not Nothing before the start-up loop below
                ' enumerates it.
                log.AppendLine("RDTabsMain.New: No favorites found; creating empty collection.")
                AppSettings.Favorites.Collection = New NorveTec.RDTabs.Favorites.Favorites
                AppSettings.Favorites.Save()
            End If
            log.AppendLine("RDTabsMain.New: Favorites initialized.")

            ' At most one open-in-new-tab exception can stay on, and neither can when OpenInNewTab
            ' is off. For example, OpenInNewTab True with both exceptions True leaves only
            ' ActiveTabNeverConnected True.
            If AppSettings.Settings.Properties.Favorites_OpenInNewTab = False Then
                AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNeverConnected = False
                AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNotConnected = False
            ElseIf AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNeverConnected = True Then
                AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNotConnected = False
            End If
            log.AppendLine("RDTabsMain.New: Fixed any invalid states for Favorites Link Opening Behavior.")

            Dim cmdLine As New CommandLine(My.Application.CommandLineArgs)
            log.AppendLine("RDTabsMain.New: Attempting to process command line arguments.")
            ' A True result means the arguments asked the application to exit, so ExitRDTabs(True)
            ' is called and no start-up connections are chosen.
            If cmdLine.ProcessCommandLine = True Then
                log.AppendLine("RDTabsMain.New: Command line argument specifies application termination. Exiting!")
                My.Application.ExitRDTabs(True)
            Else
                ' Command-line servers take precedence: when any are given, the favorites start-up
                ' options are ignored.
                If cmdLine.StartConnections.Count > 0 Then
                    log.AppendLine("RDTabsMain.New: Setting start-up connections to servers specified at command line.")
                    _defaultConnections = cmdLine.StartConnections
                    _autoStartDefaultConnections = cmdLine.AutoStart
                    log.AppendLine("RDTabsMain.New: Finished loading command line server start-up connections.")
                Else
                    If AppSettings.Settings.Properties.Favorites_AppStartEnabled = True Then
                        log.AppendLine("RDTabsMain.New: Setting start-up connections to favorites specified in the options.")

                        ' The folder is normalised to the encoded path form. Empty becomes "ROOT",
                        ' and anything not starting with "ROOT\" (in any case) gets "ROOT"
                        ' prefixed with no separator, e.g. "\Servers" becomes "ROOT\Servers".
                        Dim _appStartFolder As String = AppSettings.Settings.Properties.Favorites_AppStartFolder
                        If _appStartFolder = "" Then
                            _appStartFolder = "ROOT"
                        Else
                            If Strings.Left(_appStartFolder, 5).ToUpper <> "ROOT\" Then
                                _appStartFolder = "ROOT" & _appStartFolder
                            End If
                        End If

                        ' Favorites are scanned in sorted order, and folder and name are compared
                        ' without regard to case. The folder must match exactly, so subfolders are
                        ' not included.
                        For Each conn As RDPConnectionProperties In AppSettings.Favorites.Collection.SortedFavoritesList
                            If conn.EncodedFavoriteFolderPath.ToUpper = _appStartFolder.ToUpper Then
                                ' With a favorite name set, only the first favorite with that name
                                ' in the folder is added before the loop exits. With no name set,
                                ' every favorite in the folder is added.
                                If AppSettings.Settings.Properties.Favorites_AppStartFavorite <> "" Then
                                    If conn.FavoriteName.ToUpper = AppSettings.Settings.Properties.Favorites_AppStartFavorite.ToUpper Then
                                        log.AppendLine("RDTabsMain.New: Adding favorite to start-up connections.")
                                        _defaultConnections.Add(conn)
                                        _autoStartDefaultConnections = AppSettings.Settings.Properties.Favorites_AppStartAutoConnect
                                        Exit For
                                    End If
                                Else
                                    log.AppendLine("RDTabsMain.New: Adding folder to start-up connections.")
                                    _defaultConnections.Add(conn)
                                    _autoStartDefaultConnections = AppSettings.Settings.Properties.Favorites_AppStartAutoConnect
                                End If
                            End If
                        Next
                        log.AppendLine("RDTabsMain.New: Finished loading command line favorites start-up connections.")
                    End If
                End If
            End If

            log.AppendLine("RDTabsMain.New: Executing ""InitializeComponent"" method.")
            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            'We hook session switch event here (instead of from the properties) so that we don't spawn another message pump if the user elects to disable the system event monitoring.
            log.AppendLine("RDTabsMain.New: Adding SysEventCheck handler.")
            AddHandler Microsoft.Win32.SystemEvents.SessionSwitch, AddressOf SysEventCheck

            'Create a new automation object - that's similar to the idea of a COM model.
            log.AppendLine("RDTabsMain.New: Creating Automation object.")
            ' This must follow InitializeComponent so that TabManagerMain has been set by the
            ' designer code before it is handed to the automation object.
            PowerShell.Engine.Automation = New Automation(TabManagerMain)

            log.AppendLine("RDTabsMain.New: Synchronizing MRU settings.")
            ' The MRU server list capacity is taken from the settings on every start, so a changed
            ' MRULength applies from the next launch.
            AppSettings.MRU.Servers.MaxSize = AppSettings.Settings.Properties.MRULength

            log.AppendLine("RDTabsMain.New: Initialize favorite menu.")
            ' The shortcut and click handler are attached in code because this item is built here
            ' rather than by the designer.
            itemManageFavorites.ShortcutKeys = Keys.F6

            AddHandler itemManageFavorites.Click, AddressOf ManageFavoritesHandler_Click

            log.AppendLine("RDTabsMain.New: Favorite menu initialized.")

            ' The Terminal Services Manager item is enabled and visible only when the TSAdmin
            ' search reports success; otherwise it is both hidden and disabled.
            If LaunchTSAdmin.Launch.FindTSAdmin().Found Then
                MicrosoftTerminalServicesManagerToolStripMenuItem.Enabled = True
                MicrosoftTerminalServicesManagerToolStripMenuItem.Visible = True
            Else
                MicrosoftTerminalServicesManagerToolStripMenuItem.Enabled = False
                MicrosoftTerminalServicesManagerToolStripMenuItem.Visible = False
            End If
            log.AppendLine("RDTabsMain.New: TSAdmin search is finished.")

        Catch ex As System.Exception
            ' Any failure is rethrown with the breadcrumb log as its message and the original
            ' exception kept as InnerException, so the log shows which step failed.
            Throw New Exception("-- Execution Breadcrumb (See Inner Exception for original error) --" & vbNewLine &
                log.ToString, ex)
        End Try

    End Sub

    ''' <summary>
    ''' This designer-declared tab manager is the panel passed to the Automation object in the
    ''' constructor.
    ''' </summary>
    Friend WithEvents TabManagerMain As RDTabPanelManager

End Class
