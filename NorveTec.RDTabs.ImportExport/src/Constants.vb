''' <summary>
''' Holds the fixed entry names that mark and identify the export archive, the format version
''' written into it, and the AES key size, block size and mode applied by RDTSXKeys.SetAESKey.
''' </summary>
Public Class Constants
    Public Const __FORMAT_INDICATOR As String = "RD Tabs Secure Export Container"
    Public Const __MAGIC_NUMBER As String = "{969967AF-A434-457E-BE05-2EB692640400}"
    Public Const __FORMAT_VERSION As Integer = 1
    Public Const __KEY_SIZE As Integer = 256
    Public Const __BLOCK_SIZE As Integer = 128
    Public Const __CIPHER_MODE As System.Security.Cryptography.CipherMode = Security.Cryptography.CipherMode.CBC
End Class
