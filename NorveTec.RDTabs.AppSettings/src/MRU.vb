' Keeps the most-recently-used server list in one shared MRU instance and exposes its collection
' through shared members. Load swaps that instance for whatever the base-class loader returns,
' handing it a version-upgrade callback and a legacy-settings fallback; Save writes the instance
' back while holding a lock. The legacy fallback tries old settings files one by one and keeps the
' first that reads without errors.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Keeps the last N accessed servers/connection parameters
''' </summary>
<XmlRoot("RDTabsMRU")>
<XmlType("RDTabsMRU")>
Public Class MRU
    Inherits RDTConfigFileBase

    Public Overrides Function Clone() As Object
        ' This is a shallow copy, so a clone shares the original's ___MRUServers collection until
        ' that property is reassigned.
        Return Me.MemberwiseClone()
    End Function

    Public Sub New()
        ___MRUServers = New Global.NorveTec.RDTabs.MRU.MRUCollection()
    End Sub

    ''' <summary>
    ''' Created when the type initializes, so Servers returns an empty collection even before Load
    ''' runs.
    ''' </summary>
    Private Shared _mru As MRU = New MRU()

    <XmlIgnore>
    Public Shared ReadOnly Property Servers As Global.NorveTec.RDTabs.MRU.MRUCollection
        Get
            Return _mru.___MRUServers
        End Get
    End Property

    <XmlIgnore>
    Public Shared ReadOnly Property LoadedFrom As RDTConfigFileBase.SettingsLoadedFrom
        Get
            Return DirectCast(_mru, RDTConfigFileBase).LoadedFrom
        End Get
    End Property

    <XmlIgnore>
    Public Shared ReadOnly Property ToXMLSerializedString As String
        Get
            ' Only the collection is serialized, not this wrapper, so the root element comes from
            ' MRUCollection rather than RDTabsMRU.
            Dim serial As New XmlSerializer(Servers.GetType)
            Dim builder As New StringBuilder()


            Using writer As New StringWriter(builder)
                Using xmlWriter As New XmlTextWriter(writer)
                    serial.Serialize(xmlWriter, Servers)
                    xmlWriter.Flush()
                End Using
            End Using

            Return builder.ToString()
        End Get
    End Property

    ''' <summary>
    ''' Load MRU list
    ''' </summary>
    Public Shared Sub Load()
        ' The base loader receives the current instance as a starting point, and its return value
        ' becomes the new shared instance.
        _mru = RDTConfigFileBase.Load(MRU_FILENAME, MRU_NODE_TITLE, MRU_VERSION, _mru, AddressOf UpgradeSettings, AddressOf LoadFromLegacyMySettings)
    End Sub

    ''' <summary>
    ''' Save MRU list
    ''' </summary>
    Public Overloads Shared Sub Save()
        ' Locks on the collection's Type object, so Save calls exclude each other and any other
        ' code that locks that same object.
        SyncLock GetType(Global.NorveTec.RDTabs.MRU.MRUCollection)
            _mru.Save(MRU_FILENAME, MRU_NODE_TITLE, MRU_VERSION, _mru)
        End SyncLock
    End Sub


#Region "Upgrade logic here"
    Private Shared Function UpgradeSettings(ByVal fileVer As Integer) As Object
        ' Returns Nothing for every file version.
        Return Nothing
    End Function
#End Region

    ''' <summary>
    ''' Try to read from legacy files, if existing
    ''' </summary>
    ''' <param name="config"></param>
    Private Shared Function LoadFromLegacyMySettings(ByVal config As MRU) As MRU
        Dim legacyFiles As List(Of RDTConfigFileTools.OldConfigFile) = RDTConfigFileTools.FindAllLegacyConfigFiles()
        legacyFiles.Sort()
        ' After Sort, Reverse puts the files in descending order under OldConfigFile's own
        ' comparison.
        legacyFiles.Reverse()

        Dim result As MRU = config.Clone()

        For Each file In legacyFiles
            ' Any error discards the partly filled result and starts again from a fresh clone. A
            ' file with no matching setting also reports no error, so it returns a clone that
            ' still shares config's collection.
            If LoadFromLegacyMySettings(result, file.Path).Length > 0 Then
                result = config.Clone()
            Else
                Return result
            End If
        Next

        ' Reached when there are no legacy files or every file reported an error.
        Return Nothing

    End Function

    ''' <summary>
    ''' Load legacy options from specific file
    ''' </summary>
    ''' <param name="config"></param>
    ''' <param name="file"></param>
    Private Shared Function LoadFromLegacyMySettings(ByVal config As MRU, ByVal file As String) As String
        Dim errorBuilder As StringBuilder = New StringBuilder()

        ' <setting name="MRUServers" serializeAs="Xml">
        Using stream As FileStream = New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using settingsFile As XmlTextReader = New XmlTextReader(stream)
                ' Turns off resolution of external DTDs and entities while the file is read.
                settingsFile.XmlResolver = Nothing
                While settingsFile.Read()
                    ' The setting name is compared after trimming and lowercasing, so spacing and
                    ' letter case do not matter.
                    If settingsFile.NodeType = XmlNodeType.Element AndAlso settingsFile.Name = "setting" AndAlso settingsFile.GetAttribute("name").Trim().ToLower = "mruservers" Then
                        Dim r As XmlReader = settingsFile.ReadSubtree()
                        While r.Read()
                            Try

                                If r.NodeType = XmlNodeType.Element AndAlso r.Name = "value" Then
                                    ' Steps past the value start tag so the deserializer begins on
                                    ' the collection's root element.
                                    r.Read()

                                    Dim serial As XmlSerializer = New XmlSerializer(config.___MRUServers.GetType())
                                    ' Reassigning the property gives this clone its own
                                    ' collection, which leaves the caller's original untouched.
                                    config.___MRUServers = serial.Deserialize(r)

                                End If
                            Catch ex As Exception
                                ' Each failure is recorded and reading goes on, so a single file
                                ' can report several messages.
                                errorBuilder.AppendLine("- " + ex.Message)
                            End Try

                        End While

                    End If
                End While
            End Using
        End Using


        If errorBuilder.Length > 0 Then
            Return errorBuilder.ToString()

        End If
        ' An empty string is how the caller learns the file read without errors.
        Return String.Empty
    End Function

#Region "for MRUControl"
    ' keep the MRU configuration
    <XmlElement("MRUServers")>
    Public Property ___MRUServers As Global.NorveTec.RDTabs.MRU.MRUCollection

#End Region

    Private Const MRU_VERSION As Integer = 1
    Private Const MRU_NODE_TITLE As String = "RDTabsMRU"
    Private Const MRU_FILENAME As String = "MRU"
End Class
