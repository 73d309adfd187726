Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Reads a key from a key.dat file and offers shared helpers for text/byte conversion, array
''' joining, salts and DPAPI password protection for the current user.
''' </summary>
Public Class ProtectedPasswordKey

    ''' <summary>
    ''' Set only in the constructor; Nothing when no path is set or reading fails.
    ''' </summary>
    Private ReadOnly _key As Byte() = Nothing
    ''' <summary>
    ''' Shared by all instances and set only by InitializeLegacyKey.
    ''' </summary>
    Private Shared __keyFileFullPath As String = Nothing

    Public Sub New()
        Try
            If Not __keyFileFullPath Is Nothing Then
                Dim fs As New FileStream(__keyFileFullPath, FileMode.Open, FileAccess.Read)
                Dim br As New BinaryReader(fs)
                _key = br.ReadBytes(1024)
                br.Close()
                fs.Close()
            Else
                _key = Nothing
            End If
        Catch ex As Exception
            ' Any open or read failure, including an empty path, leaves the key Nothing.
            _key = Nothing
        End Try
    End Sub

    Public Shared Sub InitializeLegacyKey()
        ' Searches only once: afterwards the path is not Nothing, even when it is empty because no
        ' file matched.
        If __keyFileFullPath Is Nothing Then
            Dim newestWriteTime As DateTime = DateTime.MinValue
            Dim newestfile As String = ""
            ' Looks in every folder named RDTabs at any depth under the local application data
            ' IsolatedStorage folder.
            For Each dir As String In Directory.GetDirectories(My.Computer.FileSystem.CombinePath(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), _
"IsolatedStorage"), "RDTabs", SearchOption.AllDirectories)
                Dim f As String = My.Computer.FileSystem.CombinePath(dir, "key.dat")
                If My.Computer.FileSystem.FileExists(f) Then
                    Dim fi As FileInfo = My.Computer.FileSystem.GetFileInfo(f)
                    ' Only 1024-byte files count; a strictly newer write time is needed, so on
                    ' equal times the first file found wins.
                    If fi.Length = 1024 And fi.LastWriteTime > newestWriteTime Then
                        newestfile = f
                        newestWriteTime = fi.LastWriteTime
                    End If
                End If
            Next
            __keyFileFullPath = newestfile
            ' Calls KeyModule.Reinitialize so the shared key is reread from the chosen file.
            Reinitialize()
        End If
    End Sub

    Public ReadOnly Property Key() As Byte()
        Get
            ' Returns the stored array itself, not a copy.
            Return _key
        End Get
    End Property

    Public Shared Function ConvertStringToByteArray(ByVal stringToConvert As String) As Byte()
        If Not stringToConvert Is Nothing Then
            Return (New UTF8Encoding()).GetBytes(stringToConvert)
        Else
            Return Nothing
        End If
    End Function

    Public Shared Function ConvertByteArrayToString(ByVal array As Byte()) As String
        If Not array Is Nothing Then
            Return (New UTF8Encoding()).GetString(array)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' A Nothing side gives a clone of the other; for example, 3 and 2 bytes give 5, with b2
    ''' starting at index 3.
    ''' </summary>
    Public Shared Function ConcatByteArrays(ByVal b1 As Byte(), ByVal b2 As Byte()) As Byte()
        If b1 Is Nothing AndAlso b2 Is Nothing Then
            Return Nothing
        ElseIf b1 Is Nothing Then
            Return DirectCast(b2.Clone(), Byte())
        ElseIf b2 Is Nothing Then
            Return DirectCast(b1.Clone(), Byte())
        Else
            Dim b As Byte() = New Byte(b1.Length + b2.Length - 1) {}
            Buffer.BlockCopy(b1, 0, b, 0, b1.Length)
            Buffer.BlockCopy(b2, 0, b, b1.Length, b2.Length)
            Return b
        End If
    End Function
    Public Shared Function GenerateRandomSalt() As Byte()
        Dim rng As New RNGCryptoServiceProvider()
        ' 0 To 31 makes a 32-byte salt.
        Dim salt(0 To 31) As Byte
        rng.GetBytes(salt)
        Return salt
    End Function

    Public Shared Function EncryptPassword(ByVal password As String, ByVal salt As Byte()) As Byte()
        Return EncryptPassword(ConvertStringToByteArray(password), salt)
    End Function
    Public Shared Function EncryptPassword(ByVal password As Byte(), ByVal salt As Byte()) As Byte()
        ' The salt is used as DPAPI entropy, so decrypting needs the same salt and the same
        ' Windows user.
        Return ProtectedData.Protect(password, salt, DataProtectionScope.CurrentUser)
    End Function

    Public Shared Function DecryptPassword(ByVal encryptedPassword As Byte(), ByVal salt As Byte()) As String
        Dim encryptedPasswordArray As Byte() = ProtectedData.Unprotect(encryptedPassword, _
            salt, DataProtectionScope.CurrentUser)
        ' Salts of 255 to 258 bytes get a second Unprotect pass over the first result.
        If salt.Length >= 255 AndAlso salt.Length <= 258 Then
            encryptedPasswordArray = ProtectedData.Unprotect(encryptedPasswordArray, salt, DataProtectionScope.CurrentUser)
        End If
        Return ConvertByteArrayToString(encryptedPasswordArray)
    End Function
End Class
