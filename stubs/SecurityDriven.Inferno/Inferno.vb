' Stand-in for the SecurityDriven.Inferno library, which the package registry does not serve.
' It holds only what the RDTSX archive code (the ImportExport part) calls: Kdf.PBKDF2, a DeriveBytes that
' derives key bytes from a password, salt and iteration count with the HMAC the given factory
' makes (HMAC.Create gives HMAC-SHA1), done by the framework's Rfc2898DeriveBytes; and the
' Extensions ToBytes / FromBytes, which turn a String into its UTF-16LE bytes and back.
Imports System.Runtime.CompilerServices

Namespace SecurityDriven.Inferno.Kdf

    Public Class PBKDF2
        Inherits DeriveBytes

        Private ReadOnly _rfc As Rfc2898DeriveBytes

        Public Sub New(hmacFactory As Func(Of HMAC), password As String, salt As Byte(), iterations As Integer)
            Dim hashName As String
            Using h As HMAC = hmacFactory()
                hashName = h.HashName
            End Using
            _rfc = New Rfc2898DeriveBytes(password, salt, iterations, New HashAlgorithmName(hashName))
        End Sub

        Public Overrides Function GetBytes(cb As Integer) As Byte()
            Return _rfc.GetBytes(cb)
        End Function

        Public Overrides Sub Reset()
            _rfc.Reset()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _rfc.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

Namespace SecurityDriven.Inferno.Extensions

    Public Module StringExtensions
        <Extension()>
        Public Function ToBytes(str As String) As Byte()
            Return System.Text.Encoding.Unicode.GetBytes(str)
        End Function

        <Extension()>
        Public Function FromBytes(bytes As Byte()) As String
            Return System.Text.Encoding.Unicode.GetString(bytes)
        End Function
    End Module

End Namespace
