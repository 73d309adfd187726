Imports System.IO
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports SecurityDriven.Inferno.Extensions

''' <summary>
''' Reads an encrypted export archive. The constructor opens the file, checks its header entries and
''' derives keys from the password. After that, GetTOC lists the available items, and
''' WriteEntryToFile or GetEntry decrypts them. Call Dispose when finished, because the file stays
''' open until then.
''' </summary>
Public Class RDTSXReader
    Implements IDisposable

    ''' <summary>
    ''' Path the reader was opened from, kept for the lifetime of the instance.
    ''' </summary>
    Private _filePath As String = ""
    ''' <summary>
    ''' Salt, iteration count, application version and format version are filled from the header
    ''' entries during construction, and are checked before any key is derived.
    ''' </summary>
    Private _salt() As Byte = Nothing
    Private _iterations As Integer = 0
    Private _appVer As New Version(0, 0, 0, 0)
    Private _formatVer As Integer = 0
    ''' <summary>
    ''' The file stream and the archive over it stay open until Dispose, so entries can be read
    ''' later on demand.
    ''' </summary>
    Private _stream As FileStream = Nothing
    Private _zip As ZipArchive = Nothing
    ''' <summary>
    ''' Keys built from the password, salt and iterations; the key and IV pairs for the TOC entries
    ''' and the data entries are read from here.
    ''' </summary>
    Private _keys As RDTSXKeys = Nothing

    Public Sub New(ByVal path As String, ByVal password As String)
        Dim exportFormatIdentified As Boolean
        _filePath = path

        Try
            ' FileShare.Read lets other processes read the file but not write it while this reader
            ' holds it open.
            _stream = New FileStream(_filePath, FileMode.Open, FileAccess.Read, FileShare.Read)
            _zip = New ZipArchive(_stream, ZipArchiveMode.Read)

            exportFormatIdentified = False
            ' Only the presence of the identifier entry is checked; its contents are never read.
            For Each entry As ZipArchiveEntry In _zip.Entries
                If entry.FullName = "{969967AF-A434-457E-BE05-2EB692640400}" Then
                    exportFormatIdentified = True
                    Exit For
                End If
            Next
            If Not exportFormatIdentified Then
                Throw New RDTSXExceptions.InvalidRDTSXFileException("Missing or invalid format identifier GUID")
            End If

            ' One pass picks up all header entries in any order. Unknown names are ignored, and if
            ' a name appears twice, the later entry overwrites the earlier value.
            For Each entry As ZipArchiveEntry In _zip.Entries
                If entry.FullName = "RD Tabs Secure Export Container" Then
                    Using r = New BinaryReader(entry.Open)
                        ' BinaryReader reads the first four bytes as a little-endian Int32. An
                        ' entry shorter than that throws, and the Catch below disposes the reader.
                        _formatVer = r.ReadInt32()
                    End Using
                ElseIf entry.FullName = "Version" Then
                    Using sr = New StreamReader(entry.Open())
                        ' On a parse failure, including an empty entry where ReadLine returns
                        ' Nothing, TryParse sets _appVer to Nothing, which the check further down
                        ' rejects.
                        Version.TryParse(sr.ReadLine(), _appVer)
                    End Using
                ElseIf entry.FullName = "KD1" Then
                    Using br = New BinaryReader(entry.Open())
                        ' Length is the uncompressed size, so the whole entry becomes the salt. An
                        ' empty entry gives a zero-length array rather than Nothing.
                        _salt = br.ReadBytes(CInt(entry.Length))
                    End Using
                ElseIf entry.FullName = "KD2" Then
                    Using br = New BinaryReader(entry.Open())
                        _iterations = br.ReadInt32()
                    End Using
                End If
            Next

            ' The newer-version check runs first, so a file with format 2 reports
            ' RDTSXNewerVersionException instead of being called invalid. A missing container
            ' entry leaves 0 and fails the next check.
            If _formatVer > 1 Then
                Throw New RDTSXExceptions.RDTSXNewerVersionException("RDTSX file has format version " & _formatVer & " but the reader only supports up to version " & 1)
            End If

            If _formatVer <= 0 Then
                Throw New RDTSXExceptions.InvalidRDTSXFileException("Missing or invalid format version")
            End If

            If _salt Is Nothing Then
                Throw New RDTSXExceptions.InvalidRDTSXFileException("Missing or invalid salt")
            End If

            If _iterations <= 0 Then
                Throw New RDTSXExceptions.InvalidRDTSXFileException("Missing or invalid iteration count")
            End If

            If _appVer Is Nothing OrElse _appVer = New Version(0, 0, 0, 0) Then
                Throw New RDTSXExceptions.InvalidRDTSXFileException("Missing or invalid application version")
            End If

            ' Key derivation runs only after every header check has passed.
            _keys = New RDTSXKeys(password, _salt, _iterations)

        Catch
            ' Disposing here releases the stream and archive that were already opened, so a failed
            ' constructor leaves no file handle behind before the exception is rethrown.
            Me.Dispose()
            Throw
        End Try
    End Sub

    Public ReadOnly Property RDTSXFormatVersion As Integer
        Get
            Return _formatVer
        End Get
    End Property

    Public ReadOnly Property ApplicationVersion As Version
        Get
            Return _appVer
        End Get
    End Property

    ''' <summary>
    ''' Immutable description of one listed item. FileName is the name of the TOC entry, which
    ''' WriteEntryToFile reuses under the Data folder; DisplayName is the decrypted TOC text.
    ''' </summary>
    Public Class TOCEntry
        Private _Type As EntryType
        Private _FileName As String
        Private _DisplayName As String

        Public ReadOnly Property Type As EntryType
            Get
                Return _Type
            End Get
        End Property

        Public ReadOnly Property FileName As String
            Get
                Return _FileName
            End Get
        End Property

        Public ReadOnly Property DisplayName As String
            Get
                Return _DisplayName
            End Get
        End Property

        Public Sub New(ByVal newType As EntryType, ByVal newFileName As String, ByVal newDisplayName As String)
            _Type = newType
            _FileName = newFileName
            _DisplayName = newDisplayName
        End Sub
    End Class

    Public Enum EntryType
        Script
        Favorite
        Settings
    End Enum

    ''' <summary>
    ''' Each TOC entry's content is decrypted with the TOC key to give its display name. Folder
    ''' entries have an empty Name and are skipped. The prefix test is case-insensitive, so
    ''' "TOC/Scripts/a" gives Left(…,12) = "TOC/Scripts/", which matches after ToLower.
    ''' </summary>
    Public Function GetTOC() As List(Of TOCEntry)
        Dim resultList As New List(Of TOCEntry)

        If _zip IsNot Nothing Then
            Try
                For Each entry As ZipArchiveEntry In _zip.Entries
                    If Not entry.Name = "" AndAlso Left(entry.FullName, 12).ToLower() = "toc/scripts/" Then
                        Dim displayName As String = ReadEncryptedEntryToString(entry, _keys.AESTOCKey, _keys.AESTOCIV)
                        resultList.Add(New TOCEntry(EntryType.Script, entry.Name, displayName))
                    ElseIf Not entry.Name = "" AndAlso Left(entry.FullName, 14).ToLower() = "toc/favorites/" Then
                        Dim displayName As String = ReadEncryptedEntryToString(entry, _keys.AESTOCKey, _keys.AESTOCIV)
                        resultList.Add(New TOCEntry(EntryType.Favorite, entry.Name, displayName))
                    ElseIf Not entry.Name = "" AndAlso Left(entry.FullName, 13).ToLower() = "toc/settings/" Then
                        Dim displayName As String = ReadEncryptedEntryToString(entry, _keys.AESTOCKey, _keys.AESTOCIV)
                        resultList.Add(New TOCEntry(EntryType.Settings, entry.Name, displayName))
                    End If
                Next
            Catch
                ' Any failure while decrypting disposes the whole reader, so every later call
                ' throws RDTSXFileNotOpenException.
                Me.Dispose()
                Throw
            End Try
        Else
            Throw New RDTSXExceptions.RDTSXFileNotOpenException
        End If

        Return resultList
    End Function

    ''' <summary>
    ''' Scans all entries with a case-insensitive comparison. If several entries match, the last one
    ''' wins.
    ''' </summary>
    Public Sub WriteEntryToFile(ByVal filePath As String, ByVal zipPath As String)
        If _zip IsNot Nothing Then
            Dim zipEntry As ZipArchiveEntry
            zipEntry = Nothing
            For Each entry As ZipArchiveEntry In _zip.Entries
                If String.Equals(entry.FullName, zipPath, StringComparison.InvariantCultureIgnoreCase) Then zipEntry = entry
            Next
            If zipEntry IsNot Nothing Then
                WriteEntryToFile(filePath, zipEntry)
            Else
                Throw New RDTSXExceptions.RDTSXEntryNotFoundException("Entry " & zipPath & " not found in RDTSX file")
            End If
        Else
            Throw New RDTSXExceptions.RDTSXFileNotOpenException
        End If
    End Sub

    ''' <summary>
    ''' Maps the TOC item to its data path. For example, Script with FileName "a.rdt" becomes
    ''' "Data/Scripts/a.rdt", which is then looked up by name.
    ''' </summary>
    Public Sub WriteEntryToFile(ByVal filePath As String, ByVal entry As TOCEntry)
        If _zip IsNot Nothing Then
            If entry IsNot Nothing Then
                Dim zipPath As String = "Data/"
                Select Case entry.Type
                    Case EntryType.Favorite
                        zipPath &= "Favorites/"
                    Case EntryType.Script
                        zipPath &= "Scripts/"
                    Case EntryType.Settings
                        zipPath &= "Settings/"
                    Case Else
                        Throw New RDTSXExceptions.InvalidRDTSXFileException("Unknown data file type in entry")
                End Select
                zipPath &= entry.FileName
                WriteEntryToFile(filePath, zipPath)
            Else
                Throw New RDTSXExceptions.RDTSXEntryNotFoundException("Entry is not found in RDTSX file")
            End If
        Else
            Throw New RDTSXExceptions.RDTSXFileNotOpenException
        End If
        Return
    End Sub

    ''' <summary>
    ''' Data entries are decrypted with the data key and IV, not the TOC pair.
    ''' </summary>
    Public Sub WriteEntryToFile(ByVal filePath As String, ByVal zipEntry As ZipArchiveEntry)
        If _zip IsNot Nothing Then
            If zipEntry IsNot Nothing Then
                ReadEncryptedEntryToFile(filePath, zipEntry, _keys.AESDataKey, _keys.AESDataIV)
            Else
                Throw New RDTSXExceptions.RDTSXEntryNotFoundException("Entry object not found in RDTSX file")
            End If
        Else
            Throw New RDTSXExceptions.RDTSXFileNotOpenException
        End If
        Return
    End Sub

    ''' <summary>
    ''' Uses ZipArchive.GetEntry for an exact-name lookup, then decrypts the content with the data
    ''' key and returns it as a string.
    ''' </summary>
    Public Function GetEntry(ByVal zipPath As String) As String
        If _zip IsNot Nothing Then
            Dim zipEntry As ZipArchiveEntry = _zip.GetEntry(zipPath)
            If zipEntry IsNot Nothing Then
                GetEntry = ReadEncryptedEntryToString(zipEntry, _keys.AESDataKey, _keys.AESDataIV)
            Else
                Throw New RDTSXExceptions.RDTSXEntryNotFoundException("Entry " & zipPath & " not found in RDTSX file")
            End If
        Else
            Throw New RDTSXExceptions.RDTSXFileNotOpenException
        End If
    End Function

    ''' <summary>
    ''' Decrypts the whole entry into memory in 256-byte chunks, then converts the bytes with the
    ''' Inferno FromBytes extension. A single key and IV pair is shared by every entry of the same
    ''' kind.
    ''' </summary>
    Private Function ReadEncryptedEntryToString(ByVal entry As ZipArchiveEntry, ByVal key() As Byte, ByVal iv() As Byte) As String
        Using aes As Aes = Aes.Create()
            RDTSXKeys.SetAESKey(aes, key, iv)
            Dim tf As ICryptoTransform = aes.CreateDecryptor()
            Using zs As Stream = entry.Open
                Using cs As New CryptoStream(zs, tf, CryptoStreamMode.Read)
                    Using ms As New MemoryStream
                        Dim buf(255) As Byte
                        Dim bufLen As Integer = 0
                        Do
                            bufLen = cs.Read(buf, 0, buf.Length)
                            ms.Write(buf, 0, bufLen)
                        Loop While bufLen > 0
                        ' An empty plaintext gives ms.Length 0, so the bounds are 0 To -1, an
                        ' empty array.
                        Dim bytes(0 To CInt(ms.Length - 1)) As Byte
                        ' The write loop left the position at the end, so it must be rewound
                        ' before copying out.
                        ms.Seek(0, SeekOrigin.Begin)
                        ms.Read(bytes, 0, bytes.Length)
                        Return bytes.FromBytes()
                    End Using
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Streams the decrypted content straight to disk without buffering the whole entry.
    ''' FileMode.Create overwrites any existing file.
    ''' </summary>
    Private Sub ReadEncryptedEntryToFile(ByVal fileName As String, ByVal entry As ZipArchiveEntry, ByVal key() As Byte, ByVal iv() As Byte)
        Using aes As Aes = Aes.Create()
            RDTSXKeys.SetAESKey(aes, key, iv)
            Dim tf As ICryptoTransform = aes.CreateDecryptor()
            Using zs As Stream = entry.Open
                Using cs As New CryptoStream(zs, tf, CryptoStreamMode.Read)
                    Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write, FileShare.None)
                        Dim buf(255) As Byte
                        Dim bufLen As Integer = 0
                        Do
                            bufLen = cs.Read(buf, 0, buf.Length)
                            ' The last pass writes zero bytes, which does nothing, before the loop
                            ' ends.
                            fs.Write(buf, 0, bufLen)
                        Loop While bufLen > 0
                    End Using
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Set once cleanup has run, so repeated Dispose calls do nothing.
    ''' </summary>
    Private disposedValue As Boolean

    ''' <summary>
    ''' Releases the keys, then the archive, then the file. Each step is wrapped so that one failure
    ''' does not skip the rest. Fields are set to Nothing so the public methods see _zip as Nothing
    ''' and throw RDTSXFileNotOpenException.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If _keys IsNot Nothing Then
                    Try
                        _keys.Dispose()
                    Catch
                    End Try
                    _keys = Nothing
                End If
                If _zip IsNot Nothing Then
                    Try
                        _zip.Dispose()
                    Catch
                    End Try
                    _zip = Nothing
                End If
                If _stream IsNot Nothing Then
                    Try
                        ' Close already disposes a FileStream, so the Dispose that follows is a
                        ' harmless repeat.
                        _stream.Close()
                    Catch

                    End Try
                    Try
                        _stream.Dispose()
                    Catch

                    End Try
                    _stream = Nothing
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Also called from the constructor's and GetTOC's error paths, so it can run on a reader that
    ''' was only partly built.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
    End Sub
End Class
