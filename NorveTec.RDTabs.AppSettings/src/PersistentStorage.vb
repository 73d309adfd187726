Option Explicit On

Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization

<XmlRoot("PersistentStorage"), XmlType("PersistentStorage")> Public Class PersistentStorage
	Inherits RDTConfigFileBase

	Private Const PERSISTENT_STORAGE_VERSION As Integer = 1
	Private Const PERSISTENT_STORAGE_NODE_TITLE As String = "PersistentStorage"
	Private Const PERSISTENT_STORAGE_FILENAME As String = "PersistentStorage"

	Private Shared _persistentStorage As PersistentStorage = New PersistentStorage

	<XmlElement("Collection")> Public Property ___persistentStorageExportable As ConcurrentDictionaryXMLSerializable = New ConcurrentDictionaryXMLSerializable

	''' <summary>
	''' Each read goes through whichever instance Load last installed.
	''' </summary>
	<XmlIgnore()> Public Shared ReadOnly Property Variables As Concurrent.ConcurrentDictionary(Of String, String)
		Get
			Return _persistentStorage.___persistentStorageExportable.Dictionary
		End Get
	End Property

	<XmlIgnore()> Public Shared ReadOnly Property InitialErrorLoading As Boolean
		Get
			Return _persistentStorage.ErrorLoading
		End Get
	End Property

	<XmlIgnore()> Public Shared ReadOnly Property RestoredFromBackupOrHistory As Boolean
		Get
			Return _persistentStorage.LoadedFromBackupOrHistory
		End Get
	End Property

	<XmlIgnore()> Public Shared ReadOnly Property LoadedConfigDate As Date
		Get
			Return _persistentStorage._LoadedConfigDate
		End Get
	End Property

	<XmlIgnore()> Public Shared Shadows ReadOnly Property LoadedFrom As SettingsLoadedFrom
		Get
			Return DirectCast(_persistentStorage, RDTConfigFileBase).LoadedFrom
		End Get
	End Property

	''' <summary>
	''' A shallow copy: the clone and the original share the same collection object.
	''' </summary>
	Public Overrides Function Clone() As Object
		Return MemberwiseClone()
	End Function

	Public Shared Sub Load()
		_PersistentStorage = DirectCast(rdtConfigFileBase.Load(PERSISTENT_STORAGE_FILENAME, PERSISTENT_STORAGE_NODE_TITLE, PERSISTENT_STORAGE_VERSION, _PersistentStorage, AddressOf UpgradeSettings, AddressOf LoadFromLegacyMySettings), PersistentStorage)
	End Sub

	Public Overloads Shared Sub Save()
		' Locking on the type object makes concurrent Save calls from this class write the file
		' one at a time.
		SyncLock GetType(PersistentStorage)
			_PersistentStorage.Save(PERSISTENT_STORAGE_FILENAME, PERSISTENT_STORAGE_NODE_TITLE, PERSISTENT_STORAGE_VERSION, _PersistentStorage)
		End SyncLock
	End Sub

	Private Shared Function UpgradeSettings(fileVer As Integer)
		Return Nothing
	End Function

	Public Overloads Shared Sub IncrementSaveHistory()
		_PersistentStorage.IncrementSaveHistory(PERSISTENT_STORAGE_FILENAME)
	End Sub

	''' <summary>
	''' Returning Nothing tells the base Load that no legacy data exists, so it goes on to the
	''' defaults.
	''' </summary>
	Private Shared Function LoadFromLegacyMySettings(config As PersistentStorage) As PersistentStorage
		Return Nothing
	End Function

	''' <summary>
	''' Key/value record for XML; the empty constructor is what XmlSerializer needs to create it.
	''' </summary>
	<XmlRoot("Pair")> Public Class Pair
		<XmlElement("Key")> Public Key As String = String.Empty
		<XmlElement("Value")> Public Value As String = String.Empty

		Public Sub New()

		End Sub

		Public Sub New(k As String, v As String) 'Constructor

			Key = k
			Value = v

		End Sub
	End Class

End Class
