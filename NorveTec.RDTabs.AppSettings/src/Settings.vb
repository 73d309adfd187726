' Holds the application's settings as one shared Settings instance, written to and read from XML
' whose root element is "Settings", plus lookup of its properties by name through reflection. Load
' and Save pass the file name, node title and version constants to the base class routines. Each
' then stores a clone as a snapshot, and Reset copies that snapshot back to drop unsaved edits.
' Load hands the base loader two callbacks: UpgradeSettings, which copies an older-version file
' aside, and one that tries legacy files of "setting"/"value" elements, property by property. The
' name-based accessors see only public instance properties without XmlIgnore, matched without
' regard to case.
Imports System.Reflection
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' XmlRoot and XmlType both fix the name "Settings", so the serialized element name stays the same
''' if the class is renamed.
''' </summary>
<XmlRoot("Settings")> 
<XmlType("Settings")> 
Public Class Settings
    Inherits RDTConfigFileBase

#Region " ----------   Boiler Plate Code   ---------- "

    ''' <summary>
    ''' Passed to both Load and Save and compared in UpgradeSettings: raising it to 2 would make a
    ''' version-1 file be copied to Settings.old.1.xml.
    ''' </summary>
    Private Const APP_CONFIG_VERSION As Integer = 1
    Private Const APP_CONFIG_NODE_TITLE As String = "RDTabsApplicationConfiguration"
    ''' <summary>
    ''' Used without extension; UpgradeSettings appends ".xml" and ".old.&lt;ver&gt;.xml" to it, and
    ''' IncrementSaveHistory receives it bare.
    ''' </summary>
    Private Const APP_CONFIG_FILENAME As String = "Settings"

    ''' <summary>
    '''The master settings for the application.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <XmlIgnore()> Public Shared ReadOnly Property Properties As Settings
        Get
            ' Load and Reset replace _settings with a new object, so a caller that kept an earlier
            ' reference keeps reading the old instance.
            Return _settings
        End Get
    End Property
    ''' <summary>
    ''' Built at type initialization, so property initializers run here, including the sizes derived
    ''' from the primary screen's working area.
    ''' </summary>
    Private Shared _settings As Settings = New Settings()

    ''' <summary>
    ''' Shared initializers run in declaration order, so _settings must stay declared above this
    ''' line. Until the first Load or Save, Reset goes back to these construction defaults.
    ''' </summary>
    Private Shared _lastSettings As Settings = DirectCast(_settings.Clone(), Settings)

    Public Overrides Function Clone() As Object
        ' A shallow copy of every field, base class fields included, so flags such as ErrorLoading
        ' and the loaded date carry over into snapshots and Reset.
        Dim clone_result As Settings = DirectCast(MyClass.MemberwiseClone(), Settings)

        ' Gives the clone a Guid built from the same bytes, so both copies report the same
        ' ErrorReportGUID.
        clone_result.ErrorReportGUID = New Guid(Me.ErrorReportGUID.ToByteArray())

        Return clone_result
    End Function
    Public Shared Sub Load()
        ' The current instance goes in as the starting configuration. The lambda adapts the legacy
        ' loader to the base type, and DirectCast of Nothing stays Nothing when no legacy file
        ' parses.
        _settings = DirectCast(RDTConfigFileBase.Load(APP_CONFIG_FILENAME, APP_CONFIG_NODE_TITLE, APP_CONFIG_VERSION, _settings, AddressOf UpgradeSettings, Function(config As RDTConfigFileBase) DirectCast(LoadFromLegacyMysettings(DirectCast(config, Settings)), RDTConfigFileBase)), Settings)
        ' Taken after loading, so a later Reset returns to the values just read and not to
        ' construction defaults.
        _lastSettings = DirectCast(_settings.Clone(), Settings)
    End Sub
    Public Overloads Shared Sub Save()
        ' Calls the inherited parameterized Save on the shared instance; Overloads is needed
        ' because this parameterless Shared Save has the same name.
        _settings.Save(APP_CONFIG_FILENAME, APP_CONFIG_NODE_TITLE, APP_CONFIG_VERSION, _settings)

        ' Updated only after Save returns, so if Save throws, Reset still goes back to the
        ' previous snapshot.
        _lastSettings = DirectCast(_settings.Clone(), Settings)
    End Sub
    Public Overloads Shared Sub IncrementSaveHistory()
        _settings.IncrementSaveHistory(APP_CONFIG_FILENAME)
    End Sub
    Public Shared Sub Reset()
        ' Clones again instead of assigning the snapshot, so edits after Reset cannot change the
        ' snapshot, and repeated Resets give the same state.
        _settings = DirectCast(_lastSettings.Clone(), Settings)
    End Sub
    <XmlIgnore()> Public Shared ReadOnly Property InitialErrorLoading As Boolean
        Get
            ' Read from whatever instance is current, so after Reset it reflects the snapshot's
            ' copied value.
            Return _settings.ErrorLoading
        End Get
    End Property
    <XmlIgnore()> Public Shared ReadOnly Property RestoredFromBackupOrHistory As Boolean
        Get
            Return _settings.LoadedFromBackupOrHistory
        End Get
    End Property
    <XmlIgnore()> Public Shared ReadOnly Property LoadedConfigDate As DateTime
        Get
            ' Reads the base field directly; there is no setter, so only the base loading code
            ' changes it.
            Return _settings._LoadedConfigDate
        End Get
    End Property

    'UpgradeSettings should not be called from Settings.Load!
    'Load automatically runs the upgrade for older versions.
    Private Shared Function UpgradeSettings(ByVal fileVer As Integer) As Object
        ' Does nothing without a config path or when the file is current. For example, fileVer 0
        ' with version 1 copies Settings.xml to Settings.old.0.xml, overwriting any earlier copy.
        If ConfigInit.ConfigPath IsNot Nothing AndAlso fileVer < APP_CONFIG_VERSION Then
            Dim currentFile As String = ConfigInit.ConfigPath & "\" & APP_CONFIG_FILENAME & ".xml"
            Try
                If File.Exists(currentFile) Then
                    Try
                        ' Copy failures are swallowed so that a failed backup never stops the
                        ' upgrade path.
                        File.Copy(currentFile, ConfigInit.ConfigPath & "\" & APP_CONFIG_FILENAME & ".old." & fileVer & ".xml", True)
                    Catch
                    End Try
                End If
            Catch
            End Try
        End If
        ' Always returns Nothing; its only effect is the file copy.
        Return Nothing
    End Function
    Private Shared Function LoadFromLegacyMysettings(ByVal config As Settings) As Object
        ' Sort then Reverse puts the list in descending order by OldConfigFile's own comparison,
        ' so the file that sorts last is tried first.
        Dim files As List(Of RDTConfigFileTools.OldConfigFile) = RDTConfigFileTools.FindAllLegacyConfigFiles()
        files.Sort()
        files.Reverse()

        ' Each attempt fills a clone, leaving the passed-in config untouched.
        Dim temp As Settings = DirectCast(config.Clone, Settings)
        For Each oldFile As RDTConfigFileTools.OldConfigFile In files
            ' A non-empty result means at least one error. The partly filled clone is thrown away
            ' and a fresh one made, so values from a failed file never leak into the next attempt.
            If LoadFromLegacyMysettings(temp, oldFile.Path).Length > 0 Then
                temp = DirectCast(config.Clone, Settings)
            Else
                ' The first file that parses with no errors wins; older files are not read.
                Return temp
            End If
        Next

        ' Reached when the list is empty or every file reported an error.
        Return Nothing
    End Function

    Private Shared Function LoadFromLegacyMysettings(ByVal config As Settings, ByVal filePath As String) As String
        'Cache information about the Settings class
        Dim prop As PropertyInfo() = GetType(Settings).GetProperties
        Dim propDictionary As New Dictionary(Of String, Integer)
        Dim result As New StringBuilder

        For i As Integer = 0 To prop.Length - 1
            ' Keys are lower-cased names, so two properties differing only in case would make Add
            ' throw here, outside any Try.
            propDictionary.Add(prop(i).Name.ToLower, i)
        Next

        'Read in from xml file
        Try
            ' FileShare.ReadWrite lets the file open even while another process has it open for
            ' writing.
            Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using reader As New XmlTextReader(fs)
                    ' With no resolver, external DTDs and entities referenced by the legacy file
                    ' are not fetched.
                    reader.XmlResolver = Nothing
                    Do While reader.Read
                        If reader.NodeType = XmlNodeType.Element AndAlso (reader.Name = "setting") Then
                            ' A "setting" element without a name attribute makes Trim throw. The
                            ' outer Catch then ends reading of the whole file, and the file counts
                            ' as failed.
                            Dim name As String = reader.GetAttribute("name").Trim.ToLower
                            ' Names with no matching property are skipped without error.
                            If propDictionary.ContainsKey(name) Then
                                Dim index As Integer = propDictionary(name)

                                ' ReadSubtree keeps the inner loop within this setting element, so
                                ' a "value" from the next setting cannot be read into this
                                ' property.
                                Dim subreader As XmlReader = reader.ReadSubtree()
                                Do While subreader.Read
                                    Try
                                        If subreader.NodeType = XmlNodeType.Element AndAlso (subreader.Name = "value") Then
                                            ' Types are compared by full name string. A property
                                            ' whose type is none of those listed below is left
                                            ' unchanged and adds no error.
                                            Dim typeName As String = prop(index).PropertyType.ToString

                                            'Special types
                                            If typeName = GetType(String).ToString Then
                                                'String
                                                prop(index).SetValue(config, subreader.ReadString.Trim, Nothing)
                                            ElseIf typeName = GetType(Integer).ToString Then
                                                'Number
                                                prop(index).SetValue(config, Integer.Parse(subreader.ReadString.Trim), Nothing)
                                            ElseIf typeName = GetType(Boolean).ToString Then
                                                'Boolean
                                                prop(index).SetValue(config, Boolean.Parse(subreader.ReadString.Trim), Nothing)
                                            ElseIf typeName = GetType(Date).ToString Then
                                                'DateTime
                                                prop(index).SetValue(config, Date.Parse(subreader.ReadString.Trim()), Nothing)

                                                '-----------------------------------
                                                'Complex types
                                            ElseIf typeName = GetType(Guid).ToString Then
                                                'GUID
                                                prop(index).SetValue(config, New Guid(subreader.ReadString.Trim), Nothing)
                                            ElseIf typeName = GetType(FormWindowState).ToString Then
                                                ' Enum.Parse takes a member name or its number as
                                                ' text, such as "Maximized" or its numeric value.
                                                prop(index).SetValue(config, System.Enum.Parse(GetType(FormWindowState), subreader.ReadString.Trim()), Nothing)
                                            ElseIf typeName = GetType(Keys).ToString Then
                                                ' Comma-separated key names such as "Control, A" are
                                                ' combined into one Keys value.
                                                prop(index).SetValue(config, System.Enum.Parse(GetType(Keys), subreader.ReadString.Trim()), Nothing)
                                            End If
                                        End If
                                    Catch ex As Exception
                                        ' A bad value is recorded and reading goes on, but any
                                        ' entry here makes the caller discard this file.
                                        result.AppendLine("- " & ex.Message)
                                    End Try
                                Loop
                            End If
                        End If
                    Loop
                End Using
            End Using
        Catch ex As Exception
            ' An error opening or reading the file is recorded the same way; either kind ends up
            ' in the returned text.
            result.AppendLine("- " & ex.Message)
        End Try

        'Post load upgrades
        If result.Length > 0 Then
            ' One "- message" line per error; the caller only checks that it is non-empty.
            Return result.ToString
        Else
            ' Applied only to a file that loaded with no errors. These assignments override
            ' whatever the legacy file held for these properties. For example, a 1920x1040 working
            ' area gives 1536x832 detached tab defaults.
            config.AutoUpdateDelay = 10
            config.AutoUpdateRecheckDelay = 12
            config.NewTabsOnRight = True
            config.DetachedTabDefaultWidth = CInt(Screen.PrimaryScreen.WorkingArea.Width * 0.8)
            config.DetachedTabDefaultHeight = CInt(Screen.PrimaryScreen.WorkingArea.Height * 0.8)
            config.TabSelector_ThumbnailWidth = 360
            config.TabSelector_ThumbnailHeight = 210

            Return String.Empty
        End If
    End Function
    ''' <summary>
    ''' Rebuilt by reflection on every call, so each name lookup below scans all properties again.
    ''' Only public instance properties are included, so the Shared ones never appear.
    ''' </summary>
    Private Shared ReadOnly Property PropertyInfoList As List(Of PropertyInfo)
        Get
            Dim allProperties As PropertyInfo() = _settings.GetType.GetProperties(BindingFlags.Public Or BindingFlags.Instance)
            Dim result As New List(Of PropertyInfo)

            For Each prop As PropertyInfo In allProperties
                If Not Attribute.IsDefined(prop, GetType(XmlIgnoreAttribute)) Then
                    result.Add(prop)
                End If
            Next

            Return result
        End Get
    End Property
    ''' <summary>
    ''' Matching ignores case, so "windowwidth" finds WindowWidth. The getter returns Nothing both
    ''' for an unknown name and for a property whose value is Nothing.
    ''' </summary>
    Public Shared Property PropertyValue(ByVal name As String) As Object
        Get
            For Each prop As PropertyInfo In PropertyInfoList
                If String.Equals(prop.Name, name, StringComparison.InvariantCultureIgnoreCase) Then
                    Return prop.GetValue(_settings, Nothing)
                End If
            Next

            Return Nothing
        End Get
        Set(value As Object)
            ' The setter ignores an unknown name without error. A value of the wrong type makes
            ' SetValue throw.
            For Each prop As PropertyInfo In PropertyInfoList
                If String.Equals(prop.Name, name, StringComparison.InvariantCultureIgnoreCase) Then
                    ' Setting through reflection still runs the property setter on the current
                    ' shared instance.
                    prop.SetValue(_settings, value)
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' Uses an XmlSerializer for the value's runtime type, so an Integer 20 becomes a full XML
    ''' document with an int root element.
    ''' </summary>
    Public Shared ReadOnly Property PropertyValueXMLSerialized(ByVal name As String) As String
        Get
            Dim value As Object = PropertyValue(name)
            If value IsNot Nothing Then
                Dim xs As New XmlSerializer(value.GetType)

                Dim serialized As New StringBuilder()
                ' StringWriter reports UTF-16, so the XML declaration written by XmlTextWriter
                ' names utf-16.
                Using writer As New StringWriter(serialized)
                    Using serializerWriter As New XmlTextWriter(writer)
                        xs.Serialize(serializerWriter, value)
                        ' Flushed before the writers are disposed, so the StringBuilder holds the
                        ' complete text when it is returned.
                        serializerWriter.Flush()
                    End Using
                End Using

                Return serialized.ToString
            Else
                ' These checks can occur and are important to UpdateManager which may check the value of
                ' properties that don't exist based on a XML definition.
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the declared type, or Nothing when no property matches, even when the current value
    ''' is Nothing.
    ''' </summary>
    Public Shared ReadOnly Property PropertyType(ByVal name As String) As Type
        Get
            For Each prop As PropertyInfo In PropertyInfoList
                If String.Equals(prop.Name, name, StringComparison.InvariantCultureIgnoreCase) Then
                    Return prop.PropertyType
                End If
            Next

            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Order follows reflection's property order, which is not sorted by name.
    ''' </summary>
    Public Shared ReadOnly Property PropertyNameList() As List(Of String)
        Get
            Dim results As New List(Of String)

            For Each prop As PropertyInfo In PropertyInfoList
                results.Add(prop.Name)
            Next

            Return results
        End Get
    End Property
    ''' <summary>
    ''' Uses the same filter and case-insensitive match as PropertyValue, so it agrees with which
    ''' names PropertyValue can read or write.
    ''' </summary>
    Public Shared ReadOnly Property PropertyExists(ByVal name As String) As Boolean
        Get
            For Each prop As PropertyInfo In PropertyInfoList
                If String.Equals(prop.Name, name, StringComparison.InvariantCultureIgnoreCase) Then
                    Return True
                End If
            Next

            Return False
        End Get
    End Property

#End Region

#Region " ---------- Accessors --------- "

    ''' <summary>
    ''' Each XmlElement name pins the stored element name. Renaming a property would keep XML files
    ''' readable but change the name used by PropertyValue and by legacy loading.
    ''' </summary>
    <XmlElement("DoubleKeypressSuppressionInterval")> Public Property DoubleKeypressSuppressionInterval As Integer = 20
    <XmlElement("AutomaticallyShowConsoleWindowOnOutput")> Public Property AutomaticallyShowConsoleWindowOnOutput As Boolean = True

    <XmlElement("EnableKeyboardHook")> Public Property EnableKeyboardHook As Boolean = True
    <XmlElement("EnableMouseHook")> Public Property EnableMouseHook As Boolean = True

    <XmlElement("LastComputerHash")> Public Property LastComputerHash As String = ""
    ''' <summary>
    ''' Starts as Guid.Empty and stays so until something assigns it or a loaded file supplies one.
    ''' </summary>
    <XmlElement("ErrorReportGUID")> Public Property ErrorReportGUID As Guid = Guid.Empty

    ''' <summary>
    ''' Computed from the primary screen when the instance is constructed, so defaults differ
    ''' between machines; 80% of 1920 gives 1536.
    ''' </summary>
    <XmlElement("WindowWidth")> Public Property WindowWidth As Integer = CInt(Screen.PrimaryScreen.WorkingArea.Width * 0.8)
    <XmlElement("WindowHeight")> Public Property WindowHeight As Integer = CInt(Screen.PrimaryScreen.WorkingArea.Height * 0.8)
    <XmlElement("WindowState")> Public Property WindowState As FormWindowState = FormWindowState.Normal
    <XmlElement("WindowFullScreen")> Public Property WindowFullScreen As Boolean = False
    <XmlElement("WindowX")> Public Property WindowX As Integer = -999
    <XmlElement("WindowY")> Public Property WindowY As Integer = -999
    <XmlElement("FullScreenHideMenuBar")> Public Property FullScreenHideMenuBar As Boolean = False

    ''' <summary>
    ''' The legacy loader resets these two to the same 80% formula after a successful import.
    ''' </summary>
    <XmlElement("DetachedTabDefaultWidth")> Public Property DetachedTabDefaultWidth As Integer = CInt(Screen.PrimaryScreen.WorkingArea.Width * 0.8)
    <XmlElement("DetachedTabDefaultHeight")> Public Property DetachedTabDefaultHeight As Integer = CInt(Screen.PrimaryScreen.WorkingArea.Height * 0.8)

    ''' <summary>
    ''' The same values are forced by the legacy loader after a successful import.
    ''' </summary>
    <XmlElement("TabSelector_ThumbnailWidth")> Public Property TabSelector_ThumbnailWidth As Integer = 360
    <XmlElement("TabSelector_ThumbnailHeight")> Public Property TabSelector_ThumbnailHeight As Integer = 210
    <XmlElement("TabSelector_AutoSelectActiveTab")> Public Property TabSelector_AutoSelectActiveTab As Boolean = False
    <XmlElement("TabSelector_AlwaysHighlightKeyboardFocus")> Public Property TabSelector_AlwaysHighlightKeyboardFocus As Boolean = False

    <XmlElement("HideSplashScreen")> Public Property HideSplashScreen As Boolean = False
    <XmlElement("ShowInTaskBar")> Public Property ShowInTaskBar As Boolean = True
    <XmlElement("ShowIconInTaskTray")> Public Property ShowIconInTaskTray As Boolean = False
    <XmlElement("HiddenMenuBarRequiesClickToReturn")> Public Property HiddenMenuBarRequiesClickToReturn As Boolean = False

    <XmlElement("Favorites_OpenInNewTab")> Public Property Favorites_OpenInNewTab As Boolean = False
    <XmlElement("Favorites_AutoConnect")> Public Property Favorites_AutoConnect As Boolean = True
    <XmlElement("Favorites_AppStartFolder")> Public Property Favorites_AppStartFolder As String = ""
    <XmlElement("Favorites_AppStartFavorite")> Public Property Favorites_AppStartFavorite As String = ""
    <XmlElement("Favorites_AppStartEnabled")> Public Property Favorites_AppStartEnabled As Boolean = False
    <XmlElement("Favorites_AppStartAutoConnect")> Public Property Favorites_AppStartAutoConnect As Boolean = False
    <XmlElement("Favorites_OpenInNewTabException_ActiveTabNotConnected")> Public Property Favorites_OpenInNewTabException_ActiveTabNotConnected As Boolean = False
    <XmlElement("Favorites_OpenInNewTabException_ActiveTabNeverConnected")> Public Property Favorites_OpenInNewTabException_ActiveTabNeverConnected As Boolean = False

    <XmlElement("EncryptionIterations")> Public Property EncryptionIterations As Integer = 1 'DO NOT INCREASE THIS VALUE WITHOUT DIRECT PERMISSION

    <XmlElement("NewTabsOnRight")> Public Property NewTabsOnRight As Boolean = True
    <XmlElement("UseLeftNewTabButton")> Public Property UseLeftNewTabButton As Boolean = False
    <XmlElement("OnTabCloseSwitchFocusToTheRight")> Public Property OnTabCloseSwitchFocusToTheRight As Boolean = True
    <XmlElement("DisplayNameNewConnection")> Public Property DisplayNameNewConnection As String = "New Connection"
    <XmlElement("DisplayNameConnecting")> Public Property DisplayNameConnecting As String = "%D"
    <XmlElement("DisplayNameConnected")> Public Property DisplayNameConnected As String = "%D"
    <XmlElement("DisplayNameDisconnected")> Public Property DisplayNameDisconnected As String = "%D"
    <XmlElement("LimitLengthOfTabTitle")> Public Property LimitLengthOfTabTitle As Boolean = False
    <XmlElement("TabTitleLength")> Public Property TabTitleLength As Integer = 16
    <XmlElement("MiddleClickClosesTab")> Public Property MiddleClickClosesTab As Boolean = True
    <XmlElement("AutomaticallyCloseTabOnDisconnection")> Public Property AutomaticallyCloseTabOnDisconnection As Boolean = False

    <XmlElement("AutoUpdateCheck")> Public Property AutoUpdateCheck As Boolean = True
    ''' <summary>
    ''' The legacy loader also sets this and AutoUpdateRecheckDelay to these default values after an
    ''' import.
    ''' </summary>
    <XmlElement("AutoUpdateDelay")> Public Property AutoUpdateDelay As Integer = 10
    <XmlElement("AutoUpdateRecheckDelay")> Public Property AutoUpdateRecheckDelay As Integer = 12
    <XmlElement("Update_LastCheckTimestamp")> Public Property Update_LastCheckTimestamp As DateTime = DateTime.MinValue
    <XmlElement("Update_LastUpdateReady")> Public Property Update_LastUpdateReady As Boolean = False
    <XmlElement("Update_LastUpdateURL")> Public Property Update_LastUpdateURL As String = ""
    <XmlElement("Update_LastVersion")> Public Property Update_LastVersion As String = ""

    <XmlElement("InlineAutocomplete")> Public Property InlineAutocomplete As Boolean = False
    <XmlElement("RemoveServerFromMRUOnFailure")> Public Property RemoveServerFromMRUOnFailure As Boolean = True
    <XmlElement("RedialPauseInSeconds")> Public Property RedialPauseInSeconds As Integer = 5
    <XmlElement("MRULength")> Public Property MRULength As Integer = 50
    <XmlElement("RedialRetryMax")> Public Property RedialRetryMax As Integer = 0
    <XmlElement("ReconnectionPauseInSeconds")> Public Property ReconnectionPauseInSeconds As Integer = 5
    <XmlElement("ReconnectionRetryMax")> Public Property ReconnectionRetryMax As Integer = 0
    <XmlElement("StealFocusAfterSuccessfullyConnecting")> Public Property StealFocusAfterSuccessfullyConnecting As Boolean = False
    <XmlElement("WarnTSGatewayDisabled")> Public Property WarnTSGatewayDisabled As Boolean = True
    <XmlElement("CacheConnectionProperties")> Public Property CacheConnectionProperties As Boolean = False
    <XmlElement("UseMicrosoftAutoReconnector")> Public Property UseMicrosoftAutoReconnector As Boolean = False

    <XmlElement("SysKey_UseSysKeys")> Public Property SysKey_UseSysKeys As Boolean = False
    <XmlElement("SysKey_ShowNotification")> Public Property SysKey_ShowNotification As Boolean = True
    <XmlElement("SysKey_HideDelay")> Public Property SysKey_HideDelay As Integer = 1000
    ''' <summary>
    ''' Read by the legacy loader through Enum.Parse, so an imported value must be a Keys name or
    ''' number.
    ''' </summary>
    <XmlElement("SysKey_FirstKey")> Public Property SysKey_FirstKey As Keys = Keys.RMenu

    <XmlElement("WarnClosingApplication")> Public Property WarnClosingApplication As Boolean = True
    <XmlElement("WarnClosingTab")> Public Property WarnClosingTab As Boolean = True
    <XmlElement("WarnBeforeClosingAllTabsInATabPane")> Public Property WarnBeforeClosingAllTabsInATabPane As Boolean = True
    <XmlElement("WarnBeforeClosingAllTabsExceptActiveTabInATabPane")> Public Property WarnBeforeClosingAllTabsExceptActiveTabInATabPane As Boolean = True
    <XmlElement("WarnBeforeClosingAllTabsEverywhere")> Public Property WarnBeforeClosingAllTabsEverywhere As Boolean = True

    <XmlElement("CreateFatalExceptionReportOnDesktop")> Public Property CreateFatalExceptionReportOnDesktop As Boolean = False

#End Region

End Class
