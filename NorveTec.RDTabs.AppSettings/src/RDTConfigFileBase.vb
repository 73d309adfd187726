' Base for settings classes stored as XML under ConfigInit.ConfigPath, recording on each instance
' where its data came from. The shared Load tries, in order, <name>.xml, <name>.history.1.xml
' through .history.10.xml, <name>.old.<currentVersion>.xml, the legacy callback and finally the
' passed-in defaults, returning the first that succeeds. Called before Save, IncrementSaveHistory
' keeps the previous main file as history.1. ConfigInit.Init must have run first, since ConfigPath
' throws until then.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization

Public MustInherit Class RDTConfigFileBase
	Implements ICloneable

	Protected _LoadedFrom As SettingsLoadedFrom = SettingsLoadedFrom.Normal
	Protected _LoadedConfigDate As Date = Date.MinValue
	Protected _ConfigFileExists As Boolean = False
	Protected _ConfigBackupExists As Boolean = False
	Protected _errorLoading As Boolean = False

	''' <summary>
	''' Defaults shares the value of None (0), so the two compare equal.
	''' </summary>
	Public Enum SettingsLoadedFrom
		None
		Normal
		Backup
		History
		Legacy
		' Nothing was found and the passed-in defaults were used.
		Defaults = None
	End Enum

	<XmlIgnore()> Public ReadOnly Property LoadedFrom As SettingsLoadedFrom
		Get
			Return _LoadedFrom
		End Get
	End Property

	<XmlIgnore()> Public ReadOnly Property LoadedConfigDate As Date
		Get
			Return _LoadedConfigDate
		End Get
	End Property

	<XmlIgnore()> Public ReadOnly Property LoadedFromBackupOrHistory As Boolean
		Get
			Return (_LoadedFrom = SettingsLoadedFrom.Backup Or _LoadedFrom = SettingsLoadedFrom.History)
		End Get
	End Property

	<XmlIgnore()> Public ReadOnly Property ErrorLoading As Boolean
		Get
			Return _errorLoading
		End Get
	End Property

	<XmlIgnore()> Public ReadOnly Property ConfigFileExists As Boolean
		Get
			Return _ConfigFileExists
		End Get
	End Property

	<XmlIgnore()> Public ReadOnly Property ConfigBackupExists As Boolean
		Get
			Return _ConfigBackupExists
		End Get
	End Property

	Public MustOverride Function Clone() As Object Implements System.ICloneable.Clone

	''' <summary>
	''' Paths come from settingsName and currentVersion, e.g. Favorites with version 1 gives
	''' Favorites.xml, Favorites.history.1.xml to Favorites.history.10.xml and Favorites.old.1.xml.
	''' The loaded type is config.GetType(), and upgradeCallback goes to the file loader each time.
	''' </summary>
	Protected Shared Function Load(settingsName As String, configNodeTitle As String, currentVersion As Integer, config As [RDTConfigFileBase], upgradeCallback As RDTConfigFileTools.UpgradeDelegate, loadLegacyCallback As RDTConfigFileTools.LoadLegacyDelegate) As [RDTConfigFileBase]
		Try
			Dim configPath As String = ConfigInit.ConfigPath & "\" & settingsName & ".xml"
			If Io.File.Exists(configPath) Then

				'found the config file in the users app data path
				Dim newConfig As [RDTConfigFileBase] = RDTConfigFileTools.LoadConfigFile(configPath, settingsName, currentVersion, configNodeTitle, config.GetType(), upgradeCallback)
				newConfig._ConfigFileExists = True
				newConfig._ConfigBackupExists = False
				newConfig._LoadedFrom = SettingsLoadedFrom.Normal
				Try
					newConfig._LoadedConfigDate = Io.File.GetLastWriteTime(configPath)
				Catch
					newConfig._LoadedConfigDate = Date.MinValue
				End Try
				Return newConfig
			End If
			' A missing main file becomes this marker so it shares the fallback path with a file
			' that failed to load, while its type tells the two cases apart.
			Throw New SkipToNextSectionException

		Catch ex As Exception
			'config file is not found
			Dim ignoreErrorDialog As Boolean = False
			' True only for a plainly missing main file: then a legacy import or the defaults are
			' not reported as errors, while finding a history or backup file still counts as one.
			If ex.GetType Is GetType(SkipToNextSectionException) Then ignoreErrorDialog = True

			'check the history
			For i As Integer = 1 To 10
				' A history file that fails to load is skipped and the next number tried; the
				' lowest number that loads wins.
				Try
					Dim configPath As String = ConfigInit.ConfigPath & "\" & settingsName & ".history." & i & ".xml"
					If File.Exists(configPath) Then
						ignoreErrorDialog = False
						'found the history!
						Dim newConfig As [RDTConfigFileBase] = RDTConfigFileTools.LoadConfigFile(configPath, settingsName, currentVersion, configNodeTitle, config.GetType(), upgradeCallback)
						newConfig._ConfigFileExists = False
						newConfig._ConfigBackupExists = True
						' Marked as an error even when the main file was simply missing.
						newConfig._errorLoading = True
						newConfig._LoadedFrom = SettingsLoadedFrom.History
						Try
							newConfig._LoadedConfigDate = File.GetLastWriteTime(configPath)
						Catch
							newConfig._LoadedConfigDate = Date.MinValue
						End Try
						ConfigErrorDialog.AddErrorDetail(ex.ToString)
						Return newConfig
					End If
				Catch
				End Try
			Next

			'check for backup from previous upgrade
			Try
				Dim configRollbackPath As String = ConfigInit.ConfigPath & "\" & settingsName & ".old." & currentVersion & ".xml"
				If File.Exists(configRollbackPath) Then
					ignoreErrorDialog = False
					'found the rollback config
					Dim newConfig As [RDTConfigFileBase] = RDTConfigFileTools.LoadConfigFile(configRollbackPath, settingsName, currentVersion, configNodeTitle, config.GetType(), upgradeCallback)
					newConfig._ConfigFileExists = False
					newConfig._ConfigBackupExists = True
					newConfig._errorLoading = True
					newConfig._LoadedFrom = SettingsLoadedFrom.Backup
					Try
						newConfig._LoadedConfigDate = File.GetLastWriteTime(configRollbackPath)
					Catch
						newConfig._LoadedConfigDate = Date.MinValue
					End Try
					ConfigErrorDialog.AddErrorDetail(ex.ToString)
					Return newConfig
				End If
			Catch
			End Try

			'Not found - must be a new user.  Check the legacy location.
			Try
				Dim newConfig As [RDTConfigFileBase] = loadLegacyCallback.Invoke(config)
				If newConfig IsNot Nothing Then
					newConfig._ConfigFileExists = False
					newConfig._ConfigBackupExists = False
					' Legacy data counts as an error only when the caught exception is not the
					' missing-file marker.
					newConfig._errorLoading = Not ignoreErrorDialog
					newConfig._LoadedFrom = SettingsLoadedFrom.Legacy
					If ignoreErrorDialog = False Then ConfigErrorDialog.AddErrorDetail(ex.ToString)
					Return newConfig
				End If
			Catch
			End Try

			'Nothing found...use defaults
			config._errorLoading = Not ignoreErrorDialog
			config._ConfigFileExists = False
			config._ConfigBackupExists = False
			config._LoadedFrom = SettingsLoadedFrom.None
			If ignoreErrorDialog = False Then ConfigErrorDialog.AddErrorDetail(ex.ToString)
			' The defaults returned are the passed-in object itself, updated in place.
			Return config
		End Try

	End Function

	''' <summary>
	''' Writes config, not necessarily Me, to &lt;name&gt;.xml, then marks this instance as loaded
	''' from the normal file.
	''' </summary>
	Protected Sub Save(settingsName As String, configNodeTitle As String, currentVersion As Integer, config As Object)
		'Pass the config through the SaveConfigFile function to convert it to xml, then save it
		Dim configPath As String = ConfigInit.ConfigPath & "\" & settingsName & ".xml"
		RDTConfigFileTools.SaveConfigFile(configPath, currentVersion, configNodeTitle, config)
		_LoadedFrom = SettingsLoadedFrom.Normal
		_ConfigFileExists = True
	End Sub

	Protected Sub IncrementSaveHistory(settingsName As String)
		Dim configPath As String = ConfigInit.ConfigPath
		If configPath Is Nothing Then Exit Sub
		Dim configFilePath As String = configPath & "\" & settingsName & ".xml"
		If File.Exists(configFilePath) Then
			' Walks down from 10 so each file moves before its slot is refilled: with history.1 to
			' .3 present, 3 becomes 4, 2 becomes 3, 1 becomes 2, then the main file is copied to
			' history.1. history.10 is deleted rather than moved, so no history.11 is made.
			For i As Integer = 10 To 1 Step -1
				Dim historyFile As String = configPath & "\" & settingsName & ".history." & i & ".xml"
				Dim fileNew As String = configPath & "\" & settingsName & ".history." & (i + 1) & ".xml"
				If File.Exists(historyFile) Then
					If i = 10 Then
						Try : File.Delete(historyFile) : Catch : End Try
					Else
						Try : File.Move(historyFile, fileNew) : Catch : End Try
					End If
				End If
			Next

			' Errors here and in the loop are swallowed, so a failed rotation step does not reach
			' the caller.
			Try : File.Copy(configFilePath, configPath & "\" & settingsName & ".history.1.xml", True) : Catch : End Try

		End If

	End Sub


End Class

''' <summary>
''' Marker thrown by Load when the main file is absent.
''' </summary>
Public Class SkipToNextSectionException : Inherits Exception
End Class
