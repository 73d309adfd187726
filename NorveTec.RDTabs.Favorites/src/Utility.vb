''' <summary>
''' Contains some procedures to extend the utility
''' </summary>
''' <remarks></remarks>
Module Utility
    ''' <summary>
    ''' Converts a string to an array of bytes
    ''' </summary>
    ''' <param name="str">The string to convert</param>
    ''' <param name="size">The size of the array</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function StrToKey(str As String, size As Integer) As Byte()
        Dim bytes(size - 1) As Byte
        ''' Fill the array from the string
        For i As Integer = 0 To bytes.Length - 1
            ' Characters past size are dropped, so "abcdef" with size 4 keeps "abcd".
            If i < str.Length Then
                ' CByte throws an OverflowException for any character code above 255.
                bytes(i) = CByte(Asc(str(i)))
            Else
                ' Short strings are padded, so "ab" with size 4 gives 97, 98, 69, 69.
                bytes(i) = CByte(Asc("E"))
            End If
        Next

        ''' Return the byte array
        Return bytes
    End Function
End Module
