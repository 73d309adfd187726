''' <summary>
''' Builds a display title from a template by replacing percent codes with values from a TitleData
''' object, optionally shortening the result; Parse does the expansion and uses SecurityString for
''' the authentication level.
''' </summary>
Public Class TitleXlate

  Public Class TitleData
    Public DisplayName As String = ""
    Public RemoteComputer As String = ""
    Public Username As String = ""
    Public Port As Integer = 3389
    Public Security As Enums.RDPAuthLevel = Enums.RDPAuthLevel.None
    Public Sub New()
    End Sub
    Public Sub New(ByVal newDisplayName As String, ByVal newRemoteComputer As String, ByVal newUsername As String, ByVal newPort As Integer, ByVal newSecurity As Enums.RDPAuthLevel)
      DisplayName = newDisplayName
      RemoteComputer = newRemoteComputer
      Username = newUsername
      Port = newPort
      Security = newSecurity
    End Sub
  End Class

  ''' <summary>
  ''' Codes match case-insensitively, so "%d:%p" with DisplayName "Web" and Port 3389 gives
  ''' "Web:3389"; a len of zero or less disables truncation.
  ''' </summary>
  Public Shared Function Parse(ByVal s As String, ByVal d As TitleData, ByVal len As Integer) As String
    Dim ret As String = ""
    For i As Integer = 0 To s.Length - 1
      If s(i) = "%"c Then
        If (i + 1) < s.Length Then
          Select Case Char.ToUpper(s(i + 1))
            Case "D"c
              ret &= d.DisplayName
            Case "R"c
              ret &= d.RemoteComputer
            Case "U"c
              ret &= d.Username
            Case "T"c
              ret &= SecurityString(d.Security)
            Case "P"c
              ret &= d.Port.ToString
            Case "%"c
              ret &= "%"
            Case Else
              ret &= "%" & s(i + 1)
          End Select
          ' Skips the code letter so it is not copied again as a literal on the next pass.
          i += 1
        Else
          ' A lone percent sign at the very end of the template is kept as-is.
          ret &= "%"
        End If
      Else
        ret &= s(i)
      End If
    Next
    If (len > 0) Then
      If ret.Length > len Then
        ' The ellipsis is appended after cutting, so "Web:3389" with len 4 becomes "Web:...",
        ' which is len plus three characters.
        ret = ret.Substring(0, len)
        ret &= "..."
      End If
    End If
    Return ret
  End Function

  Private Shared Function SecurityString(ByVal sec As Enums.RDPAuthLevel) As String
    Select Case sec
      Case Enums.RDPAuthLevel.Require
        Return "TLS"
      Case Enums.RDPAuthLevel.Attempt
        Return "Attempt TLS"
      Case Else
        Return "RDP"
    End Select
  End Function

End Class
