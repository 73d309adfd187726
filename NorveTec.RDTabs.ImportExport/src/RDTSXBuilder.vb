Imports System.IO
Imports System.IO.Compression

Imports SecurityDriven.Inferno.Extensions

Imports NorveTec.RDTabs.ConnectionProperties

Public Class RDTSXBuilder
    ''' <summary>
    ''' The salt is generated once per builder and stored unencrypted in the KD1 entry, so a reader
    ''' can derive the same keys again from the password; calling Commit twice reuses it.
    ''' </summary>
    Private _salt() As Byte = ProtectedPasswordKey.GenerateRandomSalt()
    ''' <summary>
    ''' PBKDF2 iteration count, written to KD2 next to the salt. A reader needs both values to
    ''' rebuild identical keys.
    ''' </summary>
    Private _iterations As Integer = 25369
    Private _filePath As String = ""
    ''' <summary>
    ''' Script file names queued by AddScript. They are only resolved at Commit, and duplicates are
    ''' not filtered out here.
    ''' </summary>
    Private _scripts As New List(Of String)
    Public Sub New(ByVal path As String)
        _filePath = path
    End Sub

    Public Sub AddScript(name As String)
        _scripts.Add(name)
    End Sub

    ''' <summary>
    ''' Derives the keys and creates or overwrites the file. It then writes unencrypted header
    ''' entries and folder markers. For each queued script it adds an encrypted name entry, using
    ''' the TOC key and IV, and an encrypted content entry, using the data key and IV. On any
    ''' exception the partly written file is deleted and the exception is rethrown. Leaving the
    ''' outer Using zeroes the derived keys.
    ''' </summary>
    Public Sub Commit(ByVal password As String)
        Using keys As New RDTSXKeys(password, _salt, _iterations)
            ' FileShare.None blocks other opens while writing. This is why the stream must be
            ' closed before the file can be deleted in the Catch.
            Using fs As New FileStream(_filePath, FileMode.Create, FileAccess.Write, FileShare.None)
                Try
                    Using zArch As ZipArchive = New ZipArchive(fs, ZipArchiveMode.Create)
                        ' This entry has no content; its name alone marks the archive.
                        zArch.CreateEntry(Constants.__MAGIC_NUMBER, CompressionLevel.NoCompression)

                        Dim header = zArch.CreateEntry(Constants.__FORMAT_INDICATOR, CompressionLevel.NoCompression)
                        Using w As New BinaryWriter(header.Open())
                            ' BinaryWriter writes the Integer as 4 little-endian bytes.
                            w.Write(Constants.__FORMAT_VERSION)
                        End Using
                        header = Nothing

                        Dim info = zArch.CreateEntry("Version", CompressionLevel.NoCompression)
                        Using w As New StreamWriter(info.Open())
                            ' Records the running application's version as one text line.
                            w.WriteLine(My.Application.Info.Version.ToString())
                        End Using
                        info = Nothing

                        Dim saltData = zArch.CreateEntry("KD1", CompressionLevel.NoCompression)
                        Using w As New BinaryWriter(saltData.Open())
                            ' A byte array is written raw with no length prefix, so a reader takes
                            ' the whole entry as the salt.
                            w.Write(_salt)
                        End Using
                        saltData = Nothing

                        Dim iterData = zArch.CreateEntry("KD2", CompressionLevel.NoCompression)
                        Using w As New BinaryWriter(iterData.Open())
                            ' Written as a 4-byte Integer, just like the format version.
                            w.Write(_iterations)
                        End Using
                        iterData = Nothing

                        'Dirty, but works
                        zArch.CreateEntry("TOC/Settings/")
                        ' Names ending in "/" show up as folders in zip tools. Settings and
                        ' Favorites folders are created even though only scripts are filled in
                        ' here.
                        zArch.CreateEntry("TOC/Favorites/")
                        zArch.CreateEntry("TOC/Scripts/")
                        zArch.CreateEntry("Data/Settings/")
                        zArch.CreateEntry("Data/Favorites/")
                        zArch.CreateEntry("Data/Scripts/")

                        ' Each script gets two entries with the same "<name>.rdtscr" name, one
                        ' under TOC/Scripts/ and one under Data/Scripts/, so a reader can pair a
                        ' display name with its contents.
                        For Each s In _scripts
                            ' The ?. yields Nothing when no script matches the file name, and the
                            ' check below then rejects it.
                            Dim name As String = AppSettings.Scripts.GetScriptByFileName(s)?.Name
                            Dim fullName As String = AppSettings.Scripts.ScriptNameToFullPath(s)
                            ' If either lookup fails, the exception thrown here reaches the Catch,
                            ' so the half-built file is removed instead of being left incomplete.
                            If name IsNot Nothing AndAlso fullName IsNot Nothing Then
                                Dim nameEntry As ZipArchiveEntry = zArch.CreateEntry("TOC/Scripts/" & s & ".rdtscr", CompressionLevel.Fastest)
                                ' Names and contents are encrypted under separate key/IV pairs
                                ' that come from the same derivation.
                                WriteStringToEncryptedEntry(name, nameEntry, keys.AESTOCKey, keys.AESTOCIV)
                                Dim dataEntry As ZipArchiveEntry = zArch.CreateEntry("Data/Scripts/" & s & ".rdtscr", CompressionLevel.Fastest)
                                WriteFileToEncryptedEntry(fullName, dataEntry, keys.AESDataKey, keys.AESDataIV)
                            Else
                                Throw New ImportExport.RDTSXExceptions.RDTSXInvalidBuilderDataException("Invalid script file entry, unable to build: " & s)
                            End If
                        Next
                    End Using
                Catch
                    ' Errors during cleanup are swallowed so that the bare Throw passes the
                    ' original exception to the caller.
                    Try
                        fs.Close()  'Release the file so it can be deleted
                    Catch : End Try
                    If IO.File.Exists(_filePath) Then
                        Try
                            IO.File.Delete(_filePath)  'Delete corrupt file
                        Catch : End Try
                    End If
                    Throw  'Re-throw exception
                Finally
                    Try
                        fs.Close()
                    Catch : End Try
                End Try
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Encrypts the string's bytes into the entry. Disposing the CryptoStream when the Using ends
    ''' writes the final padded block and closes the entry stream; the Return still leaves through
    ''' every Using, so that disposal happens.
    ''' </summary>
    Private Sub WriteStringToEncryptedEntry(ByVal str As String, ByVal entry As ZipArchiveEntry, key As Byte(), iv As Byte())
        Using aes As Security.Cryptography.Aes = Security.Cryptography.Aes.Create
            RDTSXKeys.SetAESKey(aes, key, iv)
            Dim encryptor As Security.Cryptography.ICryptoTransform = aes.CreateEncryptor
            Using s As IO.Stream = entry.Open
                Using cs As New Security.Cryptography.CryptoStream(s, encryptor, Security.Cryptography.CryptoStreamMode.Write)
                    Dim b() As Byte = str.ToBytes
                    cs.Write(b, 0, b.Length)
                    Return
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Copies the file through the CryptoStream in 256-byte chunks until a read returns 0. For
    ''' example, a 600-byte file is read as 256, 256 and 88 bytes, and with the default PKCS7
    ''' padding it becomes 608 bytes of ciphertext. An empty file still yields one 16-byte padding
    ''' block.
    ''' </summary>
    Private Sub WriteFileToEncryptedEntry(ByVal fileName As String, ByVal entry As ZipArchiveEntry, key As Byte(), iv As Byte())
        Using aes As Security.Cryptography.Aes = Security.Cryptography.Aes.Create
            RDTSXKeys.SetAESKey(aes, key, iv)
            Dim encryptor As Security.Cryptography.ICryptoTransform = aes.CreateEncryptor
            Using s As IO.Stream = entry.Open
                Using cs As New Security.Cryptography.CryptoStream(s, encryptor, Security.Cryptography.CryptoStreamMode.Write)
                    ' FileShare.Read lets other readers open the script while it is being copied.
                    Using fs As New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                        Dim buf(255) As Byte
                        Dim len As Integer = 0
                        Do
                            len = fs.Read(buf, 0, buf.Length)
                            cs.Write(buf, 0, len)
                        Loop While (len > 0)
                        Return
                    End Using
                End Using
            End Using
        End Using
    End Sub

End Class
