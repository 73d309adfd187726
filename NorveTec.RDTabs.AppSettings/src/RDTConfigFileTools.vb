' Reads and writes versioned XML config files and finds older per-version settings files on disk.
' SaveConfigFile writes a root element named by the caller, then a ConfigVersion element, then the
' serialized config object. LoadConfigFile expects that same layout. It validates the file against
' an .xsd beside the application, checks the root name and version, and either hands an older file
' to the upgrade callback or deserializes the element named by the config type's XmlRoot. The
' legacy region scans the roaming and local application-data folders for versioned subfolders that
' hold a user.config file.
Imports System.Xml
Imports System.Xml.Serialization

Public Class RDTConfigFileTools
    Public Delegate Function UpgradeDelegate(fileVersion As Integer) As Object
    Public Delegate Function LoadLegacyDelegate(config As RDTConfigFileBase) As RDTConfigFileBase


    ''' <summary>
    ''' Collapses doubled backslashes, then creates each folder prefix of the path in turn but never
    ''' the last piece, which is the file name. For example, "C:\A\B\f.xml" splits into C:, A, B and
    ''' f.xml; the loop runs v=1..2 and ensures "C:\A" and then "C:\A\B" exist. Piece 0, the drive,
    ''' is never created.
    ''' </summary>
    Friend Shared Sub BuildFolderTreeForFile(filename As String)
        ' Create the directory if required (split path from filename and check each element if they exist,
        ' if not then create them.)
        Do While filename.Contains("\\")
            filename = filename.Replace("\\", "\")
        Loop
        Dim pieces = filename.Split("\"c)
        Dim cumulative = pieces(0)
        For v As Integer = 1 To pieces.Length - 2
            cumulative &= "\" & pieces(v)
            If (Not IO.Directory.Exists(cumulative)) Then
                IO.Directory.CreateDirectory(cumulative)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Any failure, including one while building the folder tree, is rethrown as
    ''' ConfigFileUnableToSaveFileException with the cause as its inner exception. FileMode.Create
    ''' truncates an existing file, so a failed save can leave it empty or partial.
    ''' </summary>
    Friend Shared Sub SaveConfigFile(filename As String, currentVersion As Integer, configNodeTitle As String, config As Object)
        ' Prepare the folder tree structure.
        Try
            Call BuildFolderTreeForFile(filename)

            ' --> Open the file and save.
            Using fp As New IO.FileStream(filename, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.Read)

                ' Create the writer settings and writer.
                Dim xwSet As New XmlWriterSettings
                xwSet.Indent = True
                xwSet.IndentChars = vbTab

                Using xw As XmlWriter = XmlWriter.Create(fp, xwSet)

                    ' Write the starting element.
                    xw.WriteStartElement(configNodeTitle)

                    ' Write the config version and then let the config structure write itself in.
                    xw.WriteElementString("ConfigVersion", CStr(currentVersion))

                    ' Namespace is empty to prevent it from being written out.
                    Dim ns As New System.Xml.Serialization.XmlSerializerNamespaces()
                    ns.Add("", "")

                    ' Building the serializer from the runtime type rather than a declared base
                    ' type makes derived config classes write their own members.
                    Dim xs As New System.Xml.Serialization.XmlSerializer(config.GetType, "")
                    xs.Serialize(xw, config, ns)

                    ' Close the root element.
                    xw.WriteEndElement()

                End Using
                ' Runs after the XmlWriter has been disposed, so everything the writer buffered
                ' has already reached the stream.
                fp.Flush()

            End Using
        Catch ex As Exception
            Throw New ConfigFileUnableToSaveFileException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The schema file name is the bare config name, a dot, the current version and ".xsd", looked
    ''' up in the application base folder; for example "RemoteComputerInfo" at version 1 gives
    ''' "RemoteComputerInfo.1.xsd". Validation failures surface as exceptions thrown from the
    ''' handler while the reader advances.
    ''' </summary>
    Friend Shared Function LoadConfigFile(configFilePath As String, configFileNameOnly As String, currentVersion As Integer, configNodeTitle As String, configType As Type, upgradeCallback As UpgradeDelegate) As RDTConfigFileBase

        Using fp As New IO.FileStream(configFilePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)

            ' Setup the readers.
            Dim xrSet As New XmlReaderSettings
            xrSet.Schemas.Add(Nothing, IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, configFileNameOnly + "." & currentVersion & ".xsd"))
            xrSet.ValidationType = ValidationType.Schema
            ' With this flag, warnings also reach the handler, and it rethrows them because they
            ' are not of Error severity.
            xrSet.ValidationFlags = Schema.XmlSchemaValidationFlags.ReportValidationWarnings
            AddHandler xrSet.ValidationEventHandler, AddressOf ConfigSchemaValidationEventHandler

            Using xr As XmlReader = XmlReader.Create(fp, xrSet)

                ' Move to the root element.
                xr.MoveToContent()
                xr.MoveToElement()
                ' Any other root name raises ConfigFileInvalidRootElementException before anything
                ' else is read.
                If (xr.Name = configNodeTitle) Then

                    ' Look for the first element which contains the version number.
                    Do While (xr.Read)
                        If (xr.NodeType = XmlNodeType.Element) Then Exit Do
                    Loop

                    ' Check the version only if the first node is the version number.
                    If (xr.Name = "ConfigVersion") Then

                        ' Read that element which has the version number.
                        Dim fileVersion As Integer = xr.ReadElementContentAsInt()
                        ' Older file: a non-Nothing callback result is returned as-is, and a
                        ' Nothing result, or no callback, falls through to reading the file in the
                        ' current layout. Newer file: always rejected. Equal version: read
                        ' normally. ReadElementContentAsInt has already moved past the version
                        ' element, so the next scan finds the settings node.
                        If (fileVersion < currentVersion) Then

                            ' Version is older, call callback to upgrade.
                            If (upgradeCallback IsNot Nothing) Then
                                Dim result As Object = upgradeCallback(fileVersion)
                                If (result IsNot Nothing) Then Return DirectCast(result, RDTConfigFileBase)

                            End If

                        ElseIf (fileVersion > currentVersion) Then

                            ' Version is newer, upgrade not possible.
                            Throw New ConfigFileVersionIsNewerException

                        End If
                    End If

                    ' Scan forward to the settings node.
                    Do While (xr.Read)
                        If (xr.NodeType = XmlNodeType.Element) Then Exit Do
                    Loop

                    ' Grab the actual config type that we are reading.
                    Dim t As Type = configType
                    ' The lookup includes inherited XmlRoot attributes, and the element found must
                    ' carry that exact name; for example, RemoteComputerInfo declares
                    ' XmlRoot("RemoteComputerInfo").
                    Dim ct() As XmlRootAttribute = DirectCast(t.GetCustomAttributes(GetType(XmlRootAttribute), True), XmlRootAttribute())
                    If (ct IsNot Nothing) Then
                        If (xr.Name = ct(0).ElementName) Then

                            ' Deserialize the config class direct from the reader.
                            Dim xs As New System.Xml.Serialization.XmlSerializer(t, "")
                            Return DirectCast(xs.Deserialize(xr), RDTConfigFileBase)
                        Else
                            Throw New ConfigFileInvalidConfigElementException()
                        End If
                    Else
                        Throw New ConfigFileSerializerConfigElementMissing()
                    End If
                Else
                    Throw New ConfigFileInvalidRootElementException
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Swallows only an Error-severity XmlSchemaValidationException whose message text matches the
    ''' invalid-child-element pattern, so extra elements added by derived types pass. Every other
    ''' case, warnings included, is rethrown and ends the load.
    ''' </summary>
    Private Shared Sub ConfigSchemaValidationEventHandler(sender As Object, e As System.Xml.Schema.ValidationEventArgs)
        ' If the validation error is for unknown elements then accept. This allows for proper inheritance 
        ' where a member may not be aware of the derived member.
        If (e.Severity <> Schema.XmlSeverityType.Error) OrElse
           (e.Exception.GetType IsNot GetType(Schema.XmlSchemaValidationException)) OrElse
           (Not New Text.RegularExpressions.Regex("^The element '.*' has invalid child element '.*'\. List of possible elements expected:.*").IsMatch(e.Exception.Message)) Then

            ' Throw the exception back up the line.
            Throw e.Exception
        End If
    End Sub

#Region "Legacy Settings File Processing"
    ''' <summary>
    ''' Pairs a user.config path with the four-part version parsed from its folder name. CompareTo
    ''' orders by that version, so sorting a list puts the oldest first; a different object type
    ''' compares as equal (0).
    ''' </summary>
    Friend Class OldConfigFile
        Implements IComparable

        Public Path As String = String.Empty
        Public Ver As New Version(0, 0, 0, 0)

        Public Sub New(newPath As String, newVer As Version)
            Path = newPath
            Ver = newVer
        End Sub

        Public Sub New()

        End Sub
        Public Function CompareTo(other As Object) As Integer Implements IComparable.CompareTo
            If (other.GetType Is GetType(OldConfigFile)) Then
                Return Ver.CompareTo(DirectCast(other, OldConfigFile).Ver)

            End If
            Return 0
        End Function

    End Class

    ''' <summary>
    ''' Collects entries from every scanned root into one unsorted list.
    ''' </summary>
    Friend Shared Function FindAllLegacyConfigFiles() As List(Of OldConfigFile)
        Dim result = New List(Of OldConfigFile)

        FindLegacyConfigFiles(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\NorveTec", result)
        FindLegacyConfigFiles(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NorveTec", result)

        FindLegacyConfigFiles(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\NorveTec", result)
        FindLegacyConfigFiles(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NorveTec", result)

        FindLegacyConfigFiles(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\NorveTec", result)
        FindLegacyConfigFiles(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NorveTec", result)

        FindLegacyConfigFiles(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\XS", result)
        FindLegacyConfigFiles(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\XS", result)


        Return result
    End Function

    ''' <summary>
    ''' Mid is 1-based while LastIndexOf is 0-based, so "+2" starts just after the last backslash:
    ''' for "C:\X\abc", LastIndexOf gives 4 and Mid from 6 yields "abc". Only the first ten
    ''' characters, uppercased, are compared to the prefix. Any error, such as a missing root
    ''' folder, is swallowed, which keeps whatever was added so far.
    ''' </summary>
    Friend Shared Sub FindLegacyConfigFiles(root As String, ocfs As List(Of OldConfigFile))
        Try


            For Each root2 In My.Computer.FileSystem.GetDirectories(root)
                If (Left(Mid(root2, root2.LastIndexOf("\") + 2), 10).ToUpper() = "RDTABS.EXE") Then
                    Dim x = GetLegacyConfigFiles(root2)
                    If (x IsNot Nothing) Then
                        ocfs.AddRange(x)
                    End If
                End If
            Next
        Catch
        End Try
    End Sub


    Friend Shared Function GetLegacyConfigFiles(path As String) As List(Of OldConfigFile)
        Try

            Dim ocfs = New List(Of OldConfigFile)
            For Each dir As String In My.Computer.FileSystem.GetDirectories(path)
                Dim ocf = New OldConfigFile
                Dim potentialVersion = Mid(dir, dir.LastIndexOf("\") + 2)
                If (potentialVersion.Split("."c).Length = 4) Then
                    ocf.Ver = New Version(potentialVersion)
                Else
                    Return Nothing
                End If

                ocf.Path = dir & "\user.config"
                ocfs.Add(ocf)

            Next
            Return ocfs
        Catch
            Return Nothing
        End Try
    End Function
#End Region

End Class
