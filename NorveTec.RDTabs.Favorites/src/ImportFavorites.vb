' Lets the user pick an exported favorites file, reads it into a list of connection favorites,
' shows them as checked rows, and hands the checked subset plus an overwrite choice back to the
' caller. On load the form keeps reopening the file dialog until LoadExportedFavorites succeeds or
' the user cancels. That function picks a reader by file extension (encrypted .rdtsf, plain .xml,
' .rtfavs, or .csv through the ImportCSV dialog) and fills _favoritesList and the list view.
' ButtonImport_Click maps checked rows back to _favoritesList, stores them in
' _selectedFavoritesList and sets _overwriteMode, which the caller reads through FavoritesToImport
' and OverwriteMode after an OK result.
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.ConnectionProperties.Enums
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization

Public Class ImportFavorites

    ''' <summary>
    ''' Raised only on the CSV path; the handler must fill DefaultConnectionProperties, which
    ''' becomes the template every imported CSV row is copied from.
    ''' </summary>
    Public Event GetDefaultConnectionProperties(ByVal sender As Object, ByVal e As GetDefaultConnectionProperties_EventArgs)
    ''' <summary>
    ''' Raised after the CSV dialog returns OK; the handler supplies the EncodedFavoriteFolderPath
    ''' given to every CSV favorite, or sets Cancel.
    ''' </summary>
    Public Event SelectFavoriteFolder(ByVal sender As Object, ByVal e As SelectFavoriteFolder_EventArgs)

    ''' <summary>
    ''' Everything read from the chosen file; each row shown in ListViewFavorites comes from this
    ''' list.
    ''' </summary>
    Private _favoritesList As New Favorites()
    Private _overwriteMode As FavoriteOverwriteMode
    ''' <summary>
    ''' Filled only by ButtonImport_Click and exposed through FavoritesToImport.
    ''' </summary>
    Private _selectedFavoritesList As New Favorites()

    ''' <summary>
    ''' The loop ends only when LoadExportedFavorites returns True or the user cancels the file
    ''' dialog, so any failed read (bad password, wrong version, unsupported extension) brings the
    ''' file dialog back.
    ''' </summary>
    Private Sub ImportFavorites_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Do
            Try
                If OpenFileDialogImport.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
                    TextBoxImportFile.Text = OpenFileDialogImport.FileName
                Else
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    Me.Close()
                    Exit Do
                End If
            Catch ex As InvalidOperationException
                ' On this error the loop condition still runs LoadExportedFavorites against the
                ' dialog's current FileName.
                MessageBox.Show("The file name specified does not appear to be valid.", "Invalid file name", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TextBoxImportFile.Text = ""
            End Try
        Loop Until LoadExportedFavorites() = True


    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Checking every row means a following import selects every favorite loaded from the file.
    ''' </summary>
    Private Sub LinkLabelSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelSelectAll.LinkClicked

        For Each item As ListViewItem In ListViewFavorites.Items
            item.Checked = True
        Next

    End Sub

    Private Sub LinkLabelSelectNone_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelSelectNone.LinkClicked

        For Each item As ListViewItem In ListViewFavorites.Items
            item.Checked = False
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the selection from scratch on each click, so pressing Import again after the
    ''' empty-selection error does not keep stale entries.
    ''' </summary>
    Private Sub ButtonImport_Click(sender As Object, e As EventArgs) Handles ButtonImport.Click
        Try
            _selectedFavoritesList.Clear()
            For Each item As ListViewItem In ListViewFavorites.Items
                If item.Checked = True Then
                    For Each favoriteInList As RDPConnectionProperties In _favoritesList.FavoritesList
                        ' Column 2 holds the encoded folder path, so two favorites with the same
                        ' name in different folders are told apart; every favorite matching both
                        ' name and path is added for a checked row.
                        If item.Text = favoriteInList.FavoriteName AndAlso item.SubItems(2).Text = favoriteInList.EncodedFavoriteFolderPath Then
                            _selectedFavoritesList.Add(favoriteInList)
                        End If
                    Next
                End If
            Next
            ' The form stays open on an empty selection, so the caller never receives OK with
            ' nothing to import.
            If _selectedFavoritesList.Count() < 1 Then
                MessageBox.Show("No items were selected to import. Please select at least one favorite.", "Import Favorites", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If RadioButtonIgnore.Checked Then
                    _overwriteMode = FavoriteOverwriteMode.IgnoreNewFavorite
                ElseIf RadioButtonOverwrite.Checked Then
                    _overwriteMode = FavoriteOverwriteMode.OverwriteOldFavorite
                Else
                    ' Neither ignore nor overwrite chosen falls through to asking per favorite.
                    _overwriteMode = FavoriteOverwriteMode.AskEachTime
                End If
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("An error occurred while importing your selected favorites. Details: " & ex.Message, "Import Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Returns True only after _favoritesList is filled and every favorite is listed; every handled
    ''' failure shows a message and returns False, which makes the load loop ask for another file.
    ''' </summary>
    Private Function LoadExportedFavorites() As Boolean
        Try
            ' The extension test is case-insensitive through ToUpper, so "backup.RdTsf" takes this
            ' branch.
            If Strings.Right(OpenFileDialogImport.FileName, 6).ToUpper = ".RDTSF" Then
                Dim oFileStream As FileStream = New FileStream(OpenFileDialogImport.FileName, FileMode.Open, FileAccess.Read)
                Dim oBinaryReader As BinaryReader = New BinaryReader(oFileStream)
                Try
                    ' The header is read as many bytes as the identifier strings are long (ten),
                    ' and all accepted identifiers share that length.
                    Dim formatIdentifier As Byte() = oBinaryReader.ReadBytes("RDTSF00004".Length)
                    Dim formatVersion As String = ASCIIEncoding.ASCII.GetString(formatIdentifier)
                    If formatVersion = "RDTSF00002" Then
                        MessageBox.Show("The version of the RD Tabs Secure Exported Favorites file you selected was " _
                                        & "generated by a version of RD Tabs that had a cryptographic flaw and created vulnerable RDTSF " _
                                        & "files. The version you are currently using does not have this vulnerability. It is recommended " _
                                        & "that you delete this file for your security. This version of RD Tabs cannot import this file because " _
                                        & "the algorithm used to create it is broken with the afforementioned flaw (data corruption would occur " _
                                        & "if RD Tabs continued). I apologize for the inconvenience this causes you. Rest assured I am doing my " _
                                        & "best to prevent errors such as this from appearing in RD Tabs again!  " _
                                        & "For more information see: http://forums.example/?g=posts&m=372", "Import Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' Files with this identifier are refused outright rather than decrypted.
                        Return False
                    ElseIf formatVersion <> "RDTSF00004" AndAlso formatVersion <> "RDTSF00003" Then
                        MessageBox.Show("The RD Tabs Secure Exported Favorites file you selected is either from a different version of RD Tabs " _
                                        & "than this version or is corrupt. Was it created with a newer or older version of RD Tabs? If so, then " _
                                        & "this file is not compatible with this version.", "Import Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    ' BinaryReader reads these four bytes as a little-endian UInt32 giving the
                    ' cipher block size in bytes.
                    Dim rijBlockSize As UInt32 = oBinaryReader.ReadUInt32()

                    Try
                        Dim oRijndael As Rijndael = Rijndael.Create()
                        ' The same byte count sets both key and block size in bits, for example 32
                        ' bytes gives 256; a size Rijndael does not support throws here and is
                        ' rethrown up to the handler that reports a read error.
                        oRijndael.KeySize = rijBlockSize * 8
                        oRijndael.BlockSize = rijBlockSize * 8
                        ' The IV is the next rijBlockSize bytes; the CryptoStream below wraps the
                        ' same FileStream, so decryption starts at the byte right after the IV.
                        oRijndael.IV = oBinaryReader.ReadBytes(rijBlockSize)

                        Using passwordEntry As New Controls.EnterPassword("Enter the password used to encrypt the file:")
                            ' Cancelling returns False, so the Using block disposes the dialog,
                            ' the Finally blocks close the streams, and the file dialog is shown
                            ' again.
                            If passwordEntry.ShowDialog = DialogResult.Cancel Then
                                Return False
                            Else
                                oRijndael.Key = Utility.StrToKey(passwordEntry.Password, rijBlockSize)
                            End If
                        End Using

                        Dim oCryptoStream As CryptoStream = New CryptoStream(oFileStream, _
                                                                            oRijndael.CreateDecryptor(oRijndael.Key, oRijndael.IV), _
                                                                            CryptoStreamMode.Read)
                        Try
                            Dim oXmlSerializer2 As New XmlSerializer(GetType(FavoritesExportable))
                            Dim oFavoritesExportable As New FavoritesExportable()

                            oFavoritesExportable = DirectCast(oXmlSerializer2.Deserialize(oCryptoStream), FavoritesExportable)
                            ' Only the XML00002 export layout is accepted after decryption; any
                            ' other version string is reported as incompatible.
                            If oFavoritesExportable.DeserializedExportVersion <> "XML00002" Then
                                Throw New ExportVersionMismatchException(oFavoritesExportable.DeserializedExportVersion)
                            Else
                                _favoritesList.Clear(oFavoritesExportable.NormalFavoritesList, False)
                            End If

                        Catch ex As ExportVersionMismatchException
                            MessageBox.Show("The file you selected appears to contain data from a newer version of RD Tabs which is not compatible with this version. The favorites in this file cannot be imported into this version of RD Tabs.", "Import Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        Catch ex As Exception
                            ' A wrong password normally surfaces here as a padding or XML parse
                            ' failure, so every non-version error is reported as a decryption
                            ' problem.
                            MessageBox.Show("Unable to decrypt the file. Did you enter the correct password? You will also receive this error if the encrypted portion of this file has become corrupted or truncated. Please try again...", "Import Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        Finally
                            Try
                                ' Streams close innermost first: crypto stream, then file stream,
                                ' then the binary reader, each with close errors swallowed.
                                oCryptoStream.Close()
                            Catch
                                ' Ignore close errors.
                            End Try
                        End Try

                    Catch
                        ' Rethrown unhandled errors reach the outer handler at the end of the
                        ' function, which shows the details and returns False.
                        Throw
                    Finally
                        Try
                            oFileStream.Close()
                        Catch

                        End Try
                    End Try
                Catch
                    Throw
                Finally
                    Try
                        oBinaryReader.Close()
                    Catch
                        ' Ignore close errors.
                    End Try
                End Try
            ElseIf Strings.Right(OpenFileDialogImport.FileName, 4).ToUpper = ".XML" Then
                Dim fileReader As StreamReader = New StreamReader(OpenFileDialogImport.FileName)
                Try
                    Dim oXmlSerializer As New XmlSerializer(GetType(FavoritesExportable))
                    Dim oFavoritesExportable As New FavoritesExportable()

                    ' XmlSerializer throws InvalidOperationException for XML that does not match
                    ' FavoritesExportable, which the handler below reports as an unsupported file.
                    oFavoritesExportable = DirectCast(oXmlSerializer.Deserialize(fileReader), FavoritesExportable)
                    If oFavoritesExportable.DeserializedExportVersion <> "XML00002" Then
                        Throw New ExportVersionMismatchException(oFavoritesExportable.DeserializedExportVersion)
                    Else
                        _favoritesList.Clear(oFavoritesExportable.NormalFavoritesList, False)
                    End If

                Catch ex As ExportVersionMismatchException
                    MessageBox.Show("The XML file you selected is either from a different version of RD Tabs " _
                                        & "than this version or is not a type of XML file supported by RD Tabs for importing " _
                                        & "favorites. Was it created with a newer version of RD Tabs? If so, then this file is not backward " _
                                        & "compatible with this version.", "Import Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Catch ex As InvalidOperationException
                    MessageBox.Show("The XML file you selected does not appear to be a type of XML file supported by RD Tabs " _
                                        & "for importing favorites. This file may be corrupted or it was not generated by a compatible version of RD Tabs.", "Import Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Catch ex As Exception
                    ' Anything other than the two handled exceptions goes to the outer handler
                    ' after the reader is closed.
                    Throw
                Finally
                    Try
                        fileReader.Close()
                    Catch

                    End Try
                End Try
            ElseIf Strings.Right(OpenFileDialogImport.FileName, 7).ToUpper = ".RTFAVS" Then
                ' This format is the Favorites type serialized directly, with no header or version
                ' check.
                Dim serializer As XmlSerializer = New XmlSerializer(GetType(Favorites))
                Dim file As StreamReader = New StreamReader(OpenFileDialogImport.FileName)
                Try
                    ' The deserialized object replaces the whole _favoritesList instance; the
                    ' Object result is converted late-bound to Favorites.
                    _favoritesList = serializer.Deserialize(file)
                Finally
                    file.Close()
                End Try
            ElseIf Strings.Right(OpenFileDialogImport.FileName, 4).ToUpper = ".CSV" Then

                Dim getPropEventArgs As New GetDefaultConnectionProperties_EventArgs
                Dim importCSVDialog As New ImportCSV
                ' The defaults must be obtained before ImportCSVFile so the CSV dialog can fill in
                ' values missing from the file.
                RaiseEvent GetDefaultConnectionProperties(Me, getPropEventArgs)
                importCSVDialog.DefaultConnectionProperties = getPropEventArgs.DefaultConnectionProperties
                importCSVDialog.ImportCSVFile(OpenFileDialogImport.FileName)
                If importCSVDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Dim selectFolderEventArgs As New SelectFavoriteFolder_EventArgs
                    RaiseEvent SelectFavoriteFolder(Me, selectFolderEventArgs)
                    If selectFolderEventArgs.Cancel Then
                        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                        Me.Close()
                    End If

                    ' Starts empty so only rows from the CSV dialog are imported.
                    _favoritesList.Clear()
                    For Each item As ListViewItem In importCSVDialog.ListViewImport.Items
                        Dim newFavorite As New RDPConnectionProperties(getPropEventArgs.DefaultConnectionProperties)
                        newFavorite.EncodedFavoriteFolderPath = selectFolderEventArgs.EncodedFavoriteFolderPath
                        newFavorite.FavoriteName = item.SubItems(0).Text
                        newFavorite.ServerName = item.SubItems(1).Text
                        ' Int32.Parse and Boolean.Parse throw on malformed cells; the outer
                        ' handler then reports the error and the whole CSV import returns False.
                        newFavorite.RDPPort = Int32.Parse(item.SubItems(2).Text)
                        newFavorite.UserName = item.SubItems(3).Text
                        newFavorite.SetPassword(item.SubItems(4).Text)
                        newFavorite.DomainName = item.SubItems(5).Text
                        newFavorite.ConnectToConsole = Boolean.Parse(item.SubItems(6).Text)
                        newFavorite.NetworkLevelAuthentication = Boolean.Parse(item.SubItems(8).Text)
                        ' Column 7 holds the authentication text: "Legacy RDP" maps to None,
                        ' "Require TLS" to Require, and any other text to Attempt.
                        Select Case item.SubItems(7).Text
                            Case "Legacy RDP"
                                newFavorite.AuthenticationLevel = RDPAuthLevel.None
                            Case "Require TLS"
                                newFavorite.AuthenticationLevel = RDPAuthLevel.Require
                            Case Else
                                newFavorite.AuthenticationLevel = RDPAuthLevel.Attempt
                        End Select

                        _favoritesList.Add(newFavorite)

                    Next
                Else
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    Me.Close()
                End If
            Else
                ' Extensions other than the four above are refused, and the file dialog reopens.
                MessageBox.Show("The selected file is not a supported way to import favorites into RD Tabs.", "Import Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch exi As Exception
            MessageBox.Show("An error occurred while reading the favorites import file. Details: " & exi.Message, "Import Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        ' Each favorite becomes one checked row: name, readable folder path, then the encoded path
        ' that ButtonImport_Click matches on.
        For Each favorite As RDPConnectionProperties In _favoritesList.FavoritesList
            Dim item As New ListViewItem
            Dim folderPath As String = ""
            Dim splitString() As String
            Dim i As Integer = 0

            ' The first decoded segment is skipped and the rest are joined with backslashes, so
            ' segments {"root","Servers","Lab"} display as "\Servers\Lab"; Nothing or a single
            ' segment displays as "\".
            splitString = RDPConnectionProperties.DecodePathArray(favorite.EncodedFavoriteFolderPath)
            If Not (splitString Is Nothing) AndAlso splitString.Length > 1 Then
                For i = 1 To splitString.Length - 1
                    folderPath = folderPath & "\" & splitString(i)
                Next
            Else
                folderPath = "\"
            End If

            item.Text = favorite.FavoriteName
            item.SubItems.Add(folderPath)
            item.SubItems.Add(favorite.EncodedFavoriteFolderPath)
            ' Rows start checked, so importing without changes takes every favorite in the file.
            item.Checked = True
            ListViewFavorites.Items.Add(item)

        Next

        Return True
    End Function

    ''' <summary>
    ''' Set only when Import closes the form with OK; read it after that result.
    ''' </summary>
    Public ReadOnly Property OverwriteMode As FavoriteOverwriteMode
        Get
            Return _overwriteMode
        End Get
    End Property

    ''' <summary>
    ''' The favorites whose rows were checked when Import was pressed; empty until then.
    ''' </summary>
    Public ReadOnly Property FavoritesToImport As Favorites
        Get
            Return _selectedFavoritesList
        End Get
    End Property

    ''' <summary>
    ''' Values are numbered explicitly, so the numbers stay fixed if members are reordered.
    ''' </summary>
    Public Enum FavoriteOverwriteMode
        IgnoreNewFavorite = 0
        OverwriteOldFavorite = 1
        AskEachTime = 2
    End Enum

End Class
