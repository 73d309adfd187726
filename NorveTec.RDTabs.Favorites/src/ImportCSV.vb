Imports NorveTec.RDTabs.ConnectionProperties
Imports Microsoft.VisualBasic.FileIO

''' <summary>
''' Shows the favorites read from a CSV file before they are imported. Each line holds
''' name, server, port, user, password, domain, console, authentication, NLA; empty or
''' missing fields take the value of DefaultConnectionProperties. A first line starting with
''' "name" is a header. ImportFavorites reads the rows of ListViewImport after OK.
''' </summary>
Public Class ImportCSV

    ''' <summary>
    ''' Every empty CSV field takes its value from whichever defaults object is set when
    ''' ImportCSVFile runs, so the property below must be assigned before that call to take effect.
    ''' </summary>
    Private _defaultConnectionProperties As New RDPConnectionProperties

    ''' <summary>
    ''' Labels of the authentication column, by level 0, 1 and 2.
    ''' </summary>
    Public Shared ReadOnly AuthenticationLabels As String() = {"Legacy RDP", "Require TLS", "Attempt TLS"}

    Public Property DefaultConnectionProperties As RDPConnectionProperties
        Get
            Return _defaultConnectionProperties
        End Get
        Set(value As RDPConnectionProperties)
            _defaultConnectionProperties = value
        End Set
    End Property

    ''' <summary>
    ''' Fills ListViewImport from the file. A bad port, yes/no or authentication value throws a
    ''' FormatException naming the line.
    ''' </summary>
    Public Sub ImportCSVFile(ByVal path As String)
        ' Clearing first makes each call show only the rows of the newest file instead of adding
        ' to earlier ones.
        ListViewImport.Items.Clear()
        Using parser As New TextFieldParser(path)
            parser.TextFieldType = FieldType.Delimited
            parser.SetDelimiters(",")
            ' Quoted fields may hold commas, so "Lab, 2" stays one field, and spaces around each
            ' field are trimmed.
            parser.HasFieldsEnclosedInQuotes = True
            parser.TrimWhiteSpace = True

            While Not parser.EndOfData
                ' ReadFields moves LineNumber on, so it is saved first to name the line the row
                ' began on in error messages.
                Dim lineNumber As Long = parser.LineNumber
                Dim fields As String() = parser.ReadFields()
                ' Rows whose fields are all empty, such as a blank line or ",,,", are skipped
                ' without error.
                If fields Is Nothing OrElse fields.Length = 0 OrElse String.Join("", fields).Length = 0 Then Continue While
                If lineNumber = 1 AndAlso fields(0).ToUpper() = "NAME" Then Continue While

                ' Resizing to nine slots pads a short row with Nothing, which becomes "" below,
                ' and drops any fields after the ninth, so a four-field row gets five empty
                ' trailing fields.
                ReDim Preserve fields(8)
                For i As Integer = 0 To fields.Length - 1
                    If fields(i) Is Nothing Then fields(i) = ""
                Next

                Try
                    ' An empty name falls back to the server field, so ",host1" is listed as
                    ' "host1".
                    Dim item As New ListViewItem(IIf(fields(0) = "", fields(1), fields(0)).ToString())
                    item.SubItems.Add(fields(1))
                    item.SubItems.Add(IIf(fields(2) = "", _defaultConnectionProperties.RDPPort, fields(2)).ToString())
                    ' The parsed number is discarded; parsing only throws FormatException for a
                    ' non-numeric port such as "33a9", and the port stays stored as text.
                    Int32.Parse(item.SubItems(2).Text)
                    item.SubItems.Add(IIf(fields(3) = "", _defaultConnectionProperties.UserName, fields(3)).ToString())
                    item.SubItems.Add(fields(4))
                    item.SubItems.Add(IIf(fields(5) = "", _defaultConnectionProperties.DomainName, fields(5)).ToString())
                    item.SubItems.Add(ParseYesNo(fields(6), _defaultConnectionProperties.ConnectToConsole).ToString())
                    item.SubItems.Add(ParseAuthentication(fields(7), CInt(_defaultConnectionProperties.AuthenticationLevel)))
                    item.SubItems.Add(ParseYesNo(fields(8), _defaultConnectionProperties.NetworkLevelAuthentication).ToString())
                    ListViewImport.Items.Add(item)
                Catch ex As FormatException
                    Throw New FormatException("Line " & lineNumber & " of the CSV file: " & ex.Message, ex)
                End Try
            End While
        End Using
    End Sub

    Private Shared Function ParseYesNo(ByVal text As String, ByVal defaultValue As Boolean) As Boolean
        ' Upper-casing makes the match ignore case, so "yes", "Y" and "true" all give True.
        Select Case text.ToUpper()
            Case ""
                Return defaultValue
            Case "TRUE", "YES", "Y", "1"
                Return True
            Case "FALSE", "NO", "N", "0"
                Return False
            Case Else
                Throw New FormatException("""" & text & """ is not a yes/no value.")
        End Select
    End Function

    Private Shared Function ParseAuthentication(ByVal text As String, ByVal defaultLevel As Integer) As String
        If text = "" Then Return AuthenticationLabels(defaultLevel)
        For level As Integer = 0 To AuthenticationLabels.Length - 1
            ' Either the label in any case or the bare level digit matches, so "1" and "require
            ' tls" both give "Require TLS", while "01" matches nothing.
            If text.ToUpper() = AuthenticationLabels(level).ToUpper() OrElse text = level.ToString() Then Return AuthenticationLabels(level)
        Next
        Throw New FormatException("""" & text & """ is not an authentication level (0, 1, 2 or " & String.Join(", ", AuthenticationLabels) & ").")
    End Function

    Private Sub ButtonImport_Click(sender As Object, e As EventArgs) Handles ButtonImport.Click
        ' Setting OK before closing lets the code that showed this form see OK and then read the
        ' rows.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
