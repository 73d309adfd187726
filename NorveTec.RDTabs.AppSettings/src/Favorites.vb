' Keeps the application's favorites (a default connection template, the favorites collection and
' the folder tree) in one shared instance that the static properties read and write, and persists
' it through the base class as Favorites.xml. Load takes whatever the base class's fallback chain
' yields, then blanks the identity fields of the default connection. Save writes the file and
' takes a snapshot into _lastFavorites, which Reset copies back, so Reset drops every edit since
' the last Save, or since type initialization if Save has not run.
Option Explicit On

Imports System.IO
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports NorveTec.RDTabs.ConnectionProperties
Imports FavoritesFolder = NorveTec.RDTabs.Favorites.FavoritesFolder

<XmlRoot("RDTabsFavorites"), XmlType("RDTabsFavorites")> Public Class Favorites
	Inherits RDTConfigFileBase

	''' <summary>
	''' Written with the file and handed to the upgrade callback; with the file name it gives paths
	''' such as &lt;ConfigPath&gt;\Favorites.xml.
	''' </summary>
	Private Const FAVORITES_VERSION As Integer = 1
	Private Const FAVORITES_NODE_TITLE As String = "RDTabsFavoritesConfiguration"
	Private Const FAVORITES_FILENAME As String = "Favorites"

	''' <summary>
	''' The live instance behind every shared property; Reset always, and Load usually, put another
	''' object here, so parts fetched earlier may no longer be the live ones.
	''' </summary>
	Private Shared _favorites As Favorites = New Favorites
	''' <summary>
	''' Snapshot for Reset, taken here from the freshly built defaults and refreshed after each
	''' Save.
	''' </summary>
	Private Shared _lastFavorites As Favorites = DirectCast(_favorites.Clone(), Favorites)

	<XmlElement("DefaultConnection")> Public Property ___FavoritesDefaultConnection As RDPConnectionProperties = New RDPConnectionProperties

	<XmlIgnore()> Public Shared Property DefaultConnection() As RDPConnectionProperties
		Get
			' Each read stamps a fresh GUID on the template before returning it, so the FavID
			' differs from one read to the next.
			_favorites.___FavoritesDefaultConnection.FavID = Guid.NewGuid
			Return _favorites.___FavoritesDefaultConnection
		End Get
		Set(value As RDPConnectionProperties)
			_favorites.___FavoritesDefaultConnection = value
		End Set
	End Property

	<XmlElement("Collection")> Public Property ___FavoritesCollection As NorveTec.RDTabs.Favorites.Favorites = New NorveTec.RDTabs.Favorites.Favorites

	<XmlIgnore()> Public Shared Property Collection() As NorveTec.RDTabs.Favorites.Favorites
		Get
			Return _Favorites.___FavoritesCollection
		End Get
		Set(value As NorveTec.RDTabs.Favorites.Favorites)
			_Favorites.___FavoritesCollection = value
		End Set
	End Property

	<XmlElement("Folders")> Public Property ___FavoritesFolders As FavoritesFolder = New FavoritesFolder("ROOT")

	<XmlIgnore()> Public Shared Property Folders() As FavoritesFolder
		Get
			Return _Favorites.___FavoritesFolders
		End Get
		Set(value As FavoritesFolder)
			_Favorites.___FavoritesFolders = value

			'In case this was imported from another machine, reset the root folder name
			_Favorites.___FavoritesFolders.FolderName = "ROOT"
		End Set
	End Property

	<XmlIgnore()> Public Shared ReadOnly Property InitialErrorLoading As Boolean
		Get
			Return _favorites.ErrorLoading
		End Get
	End Property

	<XmlIgnore()> Public Shared ReadOnly Property RestoredFromBackupOrHistory As Boolean
		Get
			Return _favorites.LoadedFromBackupOrHistory
		End Get
	End Property

	<XmlIgnore()> Public Shared ReadOnly Property LoadedConfigDate As Date
		Get
			Return _favorites._LoadedConfigDate
		End Get
	End Property

	''' <summary>
	''' Shadows the inherited instance property with a shared one; the cast to the base type reaches
	''' the instance property of the live object.
	''' </summary>
	<XmlIgnore()> Public Shared Shadows ReadOnly Property LoadedFrom As SettingsLoadedFrom
		Get
			Return DirectCast(_favorites, RDTConfigFileBase).LoadedFrom
		End Get
	End Property

	''' <summary>
	''' MemberwiseClone copies the fields, then the collection and folders are replaced by their own
	''' Clone results and the default connection by a new object built from it, so the snapshot does
	''' not hold these three objects of the original.
	''' </summary>
	Public Overrides Function Clone() As Object
		Dim newFavoritesConfig As Favorites = DirectCast(MemberwiseClone(), Favorites)

		newFavoritesConfig.___FavoritesCollection = DirectCast((___FavoritesCollection.Clone()), NorveTec.RDTabs.Favorites.Favorites)
		newFavoritesConfig.___FavoritesFolders = DirectCast((___FavoritesFolders.Clone()), FavoritesFolder)
		newFavoritesConfig.___FavoritesDefaultConnection = New RDPConnectionProperties(___FavoritesDefaultConnection)

		Return newFavoritesConfig
	End Function


	Public Shared Sub Load()
		_Favorites = DirectCast(RDTConfigFileBase.Load(FAVORITES_FILENAME, FAVORITES_NODE_TITLE, FAVORITES_VERSION, _Favorites, AddressOf UpgradeSettings, AddressOf LoadFromLegacyMysettings), Favorites)
		' Cleared after every load, whatever the source, so the default template carries no
		' server, name or folder of its own.
		_favorites.___FavoritesDefaultConnection.ServerName = String.Empty
		_favorites.___FavoritesDefaultConnection.FavoriteName = String.Empty
		_favorites.___FavoritesDefaultConnection.EncodedFavoriteFolderPath = String.Empty
	End Sub


	Public Overloads Shared Sub Save()
		_favorites.Save(FAVORITES_FILENAME, FAVORITES_NODE_TITLE, FAVORITES_VERSION, _favorites)
		_lastFavorites = DirectCast(_favorites.Clone(), Favorites)
	End Sub


	Public Overloads Shared Sub IncrementSaveHistory()
		_Favorites.IncrementSaveHistory(FAVORITES_FILENAME)
	End Sub

	Public Shared Sub Reset()
		_favorites = DirectCast(_lastFavorites.Clone(), Favorites)
	End Sub


	''' <summary>
	''' For a file version below 1, copies the existing Favorites.xml to
	''' Favorites.old.&lt;fileVer&gt;.xml, e.g. Favorites.old.0.xml for version 0, overwriting an
	''' earlier copy; copy errors are ignored and it returns Nothing.
	''' </summary>
	Private Shared Function UpgradeSettings(fileVer As Integer)
		If fileVer < 1 Then
			Dim oldFilePath As String = ConfigInit.ConfigPath & "\" & FAVORITES_FILENAME & ".xml"
			Try
				If (File.Exists(oldFilePath)) Then File.Copy(oldFilePath, ConfigInit.ConfigPath & "\" & FAVORITES_FILENAME & ".old." & fileVer & ".xml", True)
			Catch
			End Try
		End If
		Return Nothing
	End Function


	''' <summary>
	''' Legacy fallback for the base Load: tries the legacy files in descending sort order, each on
	''' a fresh clone of config, and returns the first clone that loads without errors, discarding
	''' partial results of failed files. Returning Nothing lets the base Load go on to the defaults.
	''' </summary>
	Private Shared Function LoadFromLegacyMysettings(config As Favorites)
		'Load elements from MySettings
		Dim oldConfigFiles As List(Of RDTConfigFileTools.OldConfigFile) = RDTConfigFileTools.FindAllLegacyConfigFiles()

		oldConfigFiles.Sort()
		oldConfigFiles.Reverse()

		Dim newFavoritesConfig As Favorites = DirectCast(config.Clone(), Favorites)
		For Each oldConfigFile As RDTConfigFileTools.OldConfigFile In oldConfigFiles
			Dim errors As String = LoadFromLegacyMysettings(newFavoritesConfig, oldConfigFile.Path)
			If errors.Length > 0 Then
				newFavoritesConfig = DirectCast(config.Clone(), Favorites)
			Else : Return newFavoritesConfig
			End If
		Next

		Return Nothing
	End Function

	''' <summary>
	''' Fills config from one legacy settings file and returns the collected error messages, one "-
	''' message" line each, or an empty string when all went well.
	''' </summary>
	Private Shared Function LoadFromLegacyMysettings(config As Favorites, file As String) As String
		Dim settingNodes As New List(Of String)
		Dim errors As New Text.StringBuilder

		' Only setting elements whose name attribute, trimmed and lower-cased, matches an entry
		' here are read.
		settingNodes.Add("favoritesfolders")
		settingNodes.Add("favoritescollection")

		ProtectedPasswordKey.InitializeLegacyKey()

		Using fs As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
			Using reader As New XmlTextReader(fs)
				' No resolver, so DTDs and external entities referenced by the file are not
				' fetched.
				reader.XmlResolver = Nothing
				Do While reader.Read
					Dim valueReader As XmlReader
					If reader.NodeType = XmlNodeType.Element Then
						If reader.Name = "setting" Then
							Dim settingName As String = reader.GetAttribute("name").Trim.ToLower
							If settingNodes.Contains(settingName) Then
								' ReadSubtree confines the inner loop to this setting element, so
								' the outer reader resumes after it.
								valueReader = reader.ReadSubtree()
								Do While valueReader.Read
									Try
										If valueReader.NodeType = XmlNodeType.Element Then
											If valueReader.Name = "value" Then
												'Process the actual data
												valueReader.Read()

												' valueReader now sits on the first child of
												' <value>; XmlSerializer reads that node into the
												' matching field, using the field's current runtime
												' type.
												Select Case settingName
													Case "defaultconnection"
														Dim serialize As New XmlSerializer((config.___FavoritesDefaultConnection).GetType())
														config.___FavoritesDefaultConnection = DirectCast(serialize.Deserialize(valueReader), RDPConnectionProperties)
													Case "favoritescollection"
														Dim serialize As New XmlSerializer((config.___FavoritesCollection).GetType())
														config.___FavoritesCollection = DirectCast(serialize.Deserialize(valueReader), NorveTec.RDTabs.Favorites.Favorites)
													Case "favoritesfolders"
														Dim serialize As New XmlSerializer((config.___FavoritesFolders).GetType())
														config.___FavoritesFolders = DirectCast(serialize.Deserialize(valueReader), FavoritesFolder)
												End Select
											End If
										End If
									Catch ex As Exception
										' The failure is recorded and the scan goes on; the caller
										' judges the file only by whether any message came back.
										errors.AppendLine("- " & ex.Message)
									End Try
								Loop
							End If
						End If
					End If
				Loop
			End Using
		End Using

		'Reset some properties
		_favorites.___FavoritesDefaultConnection.ServerName = String.Empty
		_favorites.___FavoritesDefaultConnection.FavoriteName = String.Empty
		_favorites.___FavoritesDefaultConnection.EncodedFavoriteFolderPath = String.Empty

		'Decrypt passwords
		config.___FavoritesDefaultConnection.SetPassword(config.___FavoritesDefaultConnection.GetDecryptedPassword)
		' Each password of the default connection and of every favorite is read through its
		' decrypt getter and stored again with its setter, after the legacy key was initialized
		' above.
		config.___FavoritesDefaultConnection.SetTSGatewayPassword(config.___FavoritesDefaultConnection.GetDecryptedTSGatewayPassword)
		For Each favorite As RDPConnectionProperties In config.___FavoritesCollection.FavoritesList
			favorite.SetPassword(favorite.GetDecryptedPassword)
			favorite.SetTSGatewayPassword(favorite.GetDecryptedTSGatewayPassword)
		Next

		If errors.Length > 0 Then
			Return errors.ToString
		Else
			Return String.Empty
		End If
	End Function
End Class
