Imports SecurityDriven.Inferno.Kdf

''' <summary>
''' Holds two key/IV pairs derived from one password: one for table-of-contents entries and one for
''' data entries. After Dispose zeroes them, every property throws.
''' </summary>
Public Class RDTSXKeys : Implements IDisposable
#Region "Implementation of IDisposable"
    Private _aesTOCKey() As Byte = Nothing
    Private _aesTOCIV() As Byte = Nothing
    Private _aesDataKey() As Byte = Nothing
    Private _aesDataIV() As Byte = Nothing

    ''' <summary>
    ''' Successive GetBytes calls continue one PBKDF2 output stream. Bytes 0–31 become the TOC key,
    ''' 32–47 the TOC IV, 48–79 the data key and 80–95 the data IV. Changing the order or the
    ''' lengths changes every value, so files written before and after the change would no longer
    ''' match.
    ''' </summary>
    Public Sub New(ByVal password As String, ByVal salt As Byte(), ByVal iterations As Integer)
        Using k As New PBKDF2(AddressOf System.Security.Cryptography.HMAC.Create, password, salt, iterations)
            _aesTOCKey = k.GetBytes(32)
            _aesTOCIV = k.GetBytes(16)
            _aesDataKey = k.GetBytes(32)
            _aesDataIV = k.GetBytes(16)
        End Using
    End Sub

    ''' <summary>
    ''' The constructor always sets this field, so it is only Nothing after Dispose.
    ''' </summary>
    Public ReadOnly Property AESTOCKey As Byte()
        Get
            ' The field's own array is returned, so arrays handed to callers are zeroed by Dispose
            ' as well.
            If _aesTOCKey IsNot Nothing Then
                Return _aesTOCKey
            Else
                Throw New InvalidOperationException("RDTSXKeys are not initialized.")
            End If
        End Get
    End Property

    Public ReadOnly Property AESTOCIV As Byte()
        Get
            If _aesTOCIV IsNot Nothing Then
                Return _aesTOCIV
            Else
                Throw New InvalidOperationException("RDTSXKeys are not initialized.")
            End If
        End Get
    End Property

    Public ReadOnly Property AESDataKey As Byte()
        Get
            If _aesDataKey IsNot Nothing Then
                Return _aesDataKey
            Else
                Throw New InvalidOperationException("RDTSXKeys are not initialized.")
            End If
        End Get
    End Property

    Public ReadOnly Property AESDataIV As Byte()
        Get
            If _aesDataIV IsNot Nothing Then
                Return _aesDataIV
            Else
                Throw New InvalidOperationException("RDTSXKeys are not initialized.")
            End If
        End Get
    End Property

    ''' <summary>
    ''' KeySize and BlockSize are set before Key and IV because changing a size discards any key or
    ''' IV already set. 256 bits fits the 32-byte keys and 128 bits fits the 16-byte IVs.
    ''' </summary>
    Public Shared Sub SetAESKey(ByVal aesObj As Security.Cryptography.Aes, key As Byte(), iv As Byte())
        aesObj.Mode = Constants.__CIPHER_MODE
        aesObj.KeySize = Constants.__KEY_SIZE
        aesObj.BlockSize = Constants.__BLOCK_SIZE
        aesObj.Key = key
        aesObj.IV = iv
    End Sub

    ' To detect redundant calls
    Private disposedValue As Boolean = False

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The arrays are cleared in place before their references are dropped, so the derived
        ' bytes do not stay in memory until collection.
        If Not Me.disposedValue Then
            If disposing Then
                ' dispose managed state (managed objects).
                If _aesTOCKey IsNot Nothing Then Array.Clear(_aesTOCKey, 0, _aesTOCKey.Length)
                If _aesTOCIV IsNot Nothing Then Array.Clear(_aesTOCIV, 0, _aesTOCIV.Length)
                If _aesDataKey IsNot Nothing Then Array.Clear(_aesDataKey, 0, _aesDataKey.Length)
                If _aesDataIV IsNot Nothing Then Array.Clear(_aesDataIV, 0, _aesDataIV.Length)
                _aesTOCKey = Nothing
                _aesTOCIV = Nothing
                _aesDataKey = Nothing
                _aesDataIV = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub


    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
    End Sub
#End Region
End Class
