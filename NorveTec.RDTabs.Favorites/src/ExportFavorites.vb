' Lets the user pick saved connection favorites and export them either to an encrypted .RDTSF file
' or to a plain XML file. The constructor fills a checked list view from a Favorites collection,
' and the export handler later matches checked rows back to that same collection. A one-shot timer
' opens the save dialog, whose file name extension decides the format and whether saved passwords
' can be included. For .RDTSF, the selection is XML-serialized and Rijndael-encrypted behind a
' short plain header that carries the IV.
#Region " Imports "

Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.Serialization
Imports NorveTec.RDTabs.ConnectionProperties

#End Region

Partial Public Class ExportFavorites

#Region " Constants "
    Public Const __RDTSF_HEADER_VER_2_1 As String = "RDTSF00003"
    ''' <summary>
    ''' Signature written as the first 10 ASCII bytes of every encrypted export produced here.
    ''' </summary>
    Public Const __RDTSF_HEADER As String = "RDTSF00004"
    Public Const __XML_VERSION As String = "XML00002"
    Public Const __KEYSIZE_BITS As Integer = 256
    ''' <summary>
    ''' Integer division gives 32, which is used as the derived key length, as the size field
    ''' written to the file and as the number of IV bytes written.
    ''' </summary>
    Public Const __KEYSIZE_BYTES As Integer = 256 \ 8
    Public Const __RDTSF_HEADER_CRYPT_FLAW As String = "RDTSF00002"
#End Region

#Region " Fields "

    Private _favoritesList As Favorites
    ''' <summary>
    ''' Set once from the constructor and never changed, so it caps the checkbox: passwords go out
    ''' only when this is True and the box is also checked.
    ''' </summary>
    Private _savePasswords As Boolean
    Private _encPassword As String = ""

#End Region

#Region " ctor "

    Public Sub New()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Each list row carries the favorite name, a readable folder path and, in the third column,
    ''' the encoded path that ButtonExport_Click compares against to find the favorite again.
    ''' </summary>
    Public Sub New(ByVal favs As Favorites, ByVal exportPWs As Boolean)

        Me.New()

        Me._favoritesList = favs
        Me.CheckBoxExportSavedPasswords.Enabled = exportPWs
        Me.CheckBoxExportSavedPasswords.Checked = exportPWs
        Me._savePasswords = exportPWs
        Dim favItem As ListViewItem

        For Each fav As RDPConnectionProperties In Me._favoritesList.FavoritesList

            favItem = New ListViewItem
            Dim FPath As String = ""
            Dim pathElement As Integer = 0

            ' Element 0 of the decoded array is skipped, so an array of root, "A" and "B" displays
            ' as "\A\B". A Nothing array or a single element shows as "\".
            Dim pathArr = RDPConnectionProperties.DecodePathArray(fav.EncodedFavoriteFolderPath)

            If Not pathArr Is Nothing AndAlso pathArr.Length > 1 Then

                For pathElement = 1 To pathArr.Length - 1

                    FPath &= "\" & pathArr(pathElement)

                Next

            Else

                FPath = "\"

            End If

            favItem.Text = fav.FavoriteName
            favItem.SubItems.Add(FPath)
            favItem.SubItems.Add(fav.EncodedFavoriteFolderPath)
            ' Every favorite starts selected, so exporting without changes writes the whole list.
            favItem.Checked = True

            Me.ListViewFavorites.Items.Add(favItem)

        Next

    End Sub

#End Region

#Region " Event Processors "

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click

        Close()

    End Sub

    Private Sub LinkLabelSelectAll_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelSelectAll.LinkClicked

        For Each itm As ListViewItem In Me.ListViewFavorites.Items

            itm.Checked = True

        Next

    End Sub

    Private Sub LinkLabelSelectNone_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelSelectNone.LinkClicked

        For Each itm As ListViewItem In Me.ListViewFavorites.Items

            itm.Checked = False

        Next

    End Sub

    ''' <summary>
    ''' Seeds the dialog with any typed path. After a non-.XML choice it re-enables the password
    ''' checkbox that the timer may have disabled for an .XML name, restoring it from
    ''' _savePasswords.
    ''' </summary>
    Private Sub ButtonBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBrowse.Click

        If Me.TextBoxExportFile.Text.Length > 0 Then

            Me.SaveFileDialogExport.FileName = Me.TextBoxExportFile.Text

        End If

        Try

            If Not (Me.SaveFileDialogExport.ShowDialog() = System.Windows.Forms.DialogResult.Cancel) Then

                Me.TextBoxExportFile.Text = Me.SaveFileDialogExport.FileName
                If Strings.Right(Me.SaveFileDialogExport.FileName, 4).ToUpper() <> ".XML" AndAlso Not Me.CheckBoxExportSavedPasswords.Enabled Then
                    Me.CheckBoxExportSavedPasswords.Enabled = Me._savePasswords
                    Me.CheckBoxExportSavedPasswords.Checked = Me._savePasswords
                End If

            End If

        Catch ioEx As InvalidOperationException

            MessageBox.Show("The file name specified does not appear to be valid.", "Invalid file name", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub ButtonExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExport.Click

        Dim exportList As New FavoritesExportable

        ' Both conditions are required, so a caller that passed exportPWs = False cannot have
        ' passwords exported even if the checkbox state changes.
        If Me._savePasswords AndAlso Me.CheckBoxExportSavedPasswords.Checked Then

            exportList.SavePasswords = True

        Else

            exportList.SavePasswords = False

        End If

        If Me.TextBoxExportFile.Text.Length > 0 Then

            Try

                For Each itm As ListViewItem In ListViewFavorites.Items

                    If itm.Checked Then

                        ' Favorites are matched by both name and encoded folder path, because
                        ' names alone can repeat across folders. Every favorite matching both
                        ' values is added for each checked row.
                        For Each fav As RDPConnectionProperties In Me._favoritesList.FavoritesList

                            If itm.Text = fav.FavoriteName AndAlso itm.SubItems(2).Text = fav.EncodedFavoriteFolderPath Then

                                exportList.Add(New RDPConnectionPropertiesExportable(fav))

                            End If

                        Next

                    End If

                Next

                ' This check runs before any file is created, so an empty selection leaves an
                ' existing target file untouched.
                If exportList.Count < 1 Then

                    MessageBox.Show("No items were selected for export. Please select at least one favorite.", "Export Favorites", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    Return

                End If

                ' The extension of the dialog's file name picks the format case-insensitively.
                ' ".rdtsf" and ".RDTSF" both take the encrypted branch.
                If Strings.Right(Me.SaveFileDialogExport.FileName, 6).ToUpper() = ".RDTSF" Then

                    Dim ep As New NorveTec.Controls.EnterPasswordx2("Enter a password to encrypt the export file:")

                    If ep.ShowDialog() = DialogResult.Cancel Then

                        Return

                    End If

                    Me._encPassword = ep.Password

                    Dim RijndaelInstance As Rijndael = Rijndael.Create()

                    ' Both key and block size are 256 bits, so GenerateIV yields a 32-byte IV,
                    ' matching the __KEYSIZE_BYTES count written to the header.
                    RijndaelInstance.KeySize = __KEYSIZE_BITS
                    RijndaelInstance.BlockSize = __KEYSIZE_BITS
                    RijndaelInstance.Key = Utility.StrToKey(Me._encPassword, __KEYSIZE_BYTES)

                    RijndaelInstance.GenerateIV()

                    Dim filestrm As New FileStream(Me.TextBoxExportFile.Text, FileMode.Create)
                    Dim binWriter As New BinaryWriter(filestrm)
                    ' The crypto stream writes straight into filestrm, after the plain header that
                    ' binWriter has already placed there.
                    Dim cryptoStreamWriter As New CryptoStream(filestrm, RijndaelInstance.CreateEncryptor(RijndaelInstance.Key, RijndaelInstance.IV), CryptoStreamMode.Write)

                    Try

                        ' The plain prefix is 10 header bytes, a 4-byte little-endian UInt32
                        ' holding 32 and the 32 IV bytes, 46 bytes in all, followed by ciphertext.
                        ' The byte array overload writes no length prefix.
                        binWriter.Write(Encoding.ASCII.GetBytes(__RDTSF_HEADER))
                        binWriter.Write(UInt32.Parse(__KEYSIZE_BYTES.ToString()))
                        binWriter.Write(RijndaelInstance.IV, 0, __KEYSIZE_BYTES)

                        ' The header must reach the file before any ciphertext, or the two writers
                        ' sharing filestrm could interleave.
                        binWriter.Flush()

                        Dim XmlSerializer As New XmlSerializer(GetType(FavoritesExportable))
                        Dim cryptoMemStream As New MemoryStream()

                        ' Serializing into memory first lets the whole XML document be encrypted
                        ' in one write.
                        XmlSerializer.Serialize(cryptoMemStream, exportList)
                        cryptoStreamWriter.Write(cryptoMemStream.ToArray(), 0, cryptoMemStream.ToArray().Length)
                        ' Pads and writes the final cipher block. Without it the last block would
                        ' be missing and the file could not be decrypted.
                        cryptoStreamWriter.FlushFinalBlock()
                        filestrm.Flush()

                        cryptoMemStream.Close()

                    Catch

                        Throw

                    Finally

                        ' Each close sits in its own Try, so a failure closing one wrapper still
                        ' lets the underlying FileStream be closed.
                        Try

                            cryptoStreamWriter.Close()

                        Catch

                        End Try

                        Try

                            binWriter.Close()

                        Catch

                        End Try

                        Try

                            filestrm.Close()

                        Catch

                        End Try

                    End Try

                    MessageBox.Show("Your selected favorites were successfully exported as the ""RD Tabs Secure Exported Favorites"" file type.", "Export Favorites", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()

                ElseIf Strings.Right(Me.SaveFileDialogExport.FileName, 4).ToUpper() = ".XML" Then

                    ' Plain XML never carries saved passwords, whatever the checkbox says.
                    exportList.SavePasswords = False

                    Dim filestrm As New FileStream(Me.TextBoxExportFile.Text, FileMode.Create)
                    Dim xwriter As New XmlTextWriter(filestrm, System.Text.Encoding.UTF8)
                    Dim xmlSerializer As New XmlSerializer(GetType(FavoritesExportable))

                    Try

                        With xwriter

                            .Formatting = Formatting.Indented
                            .Indentation = 1
                            .IndentChar = vbTab
                            ' Chr(&H27) is the apostrophe, so attribute values are quoted with
                            ' single quotes. Indentation is one tab per nesting level.
                            .QuoteChar = Chr(&H27)

                            xmlSerializer.Serialize(xwriter, exportList)
                            xwriter.Flush()
                            filestrm.Flush()

                        End With

                    Catch

                        Throw

                    Finally

                        Try

                            xwriter.Close()

                        Catch

                        End Try

                        Try

                            filestrm.Close()

                        Catch

                        End Try

                    End Try

                    MessageBox.Show("Your selected favorites were successfully exported as the ""Unencrypted XML"" file type.", "Export Favorites", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()

                Else

                    MessageBox.Show("This version of RD Tabs can only export favorites as encrypted ""Secure Exported Favorites (*.RDTSF)"" and unencrypted ""Extensible Markup Language (*.XML)"" files.  Please choose either one of those extensions.  Any other format (determined by file extension) is invalid.", "Invalid file format", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If

            Catch ex As Exception

                MessageBox.Show("An error occurred while exporting your selected favorites.  Details: " & ex.Message, "Export Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

        Else

            MessageBox.Show("Filename cannot be blank!", "Export Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub

    ''' <summary>
    ''' Stopped first so the dialog is shown only once. Cancelling here closes the whole form, while
    ''' an .XML choice clears and locks the password checkbox.
    ''' </summary>
    Private Sub TimerShowFileNameDialog_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerShowFileNameDialog.Tick

        Me.TimerShowFileNameDialog.Stop()

        Try

            If Not (Me.SaveFileDialogExport.ShowDialog() = System.Windows.Forms.DialogResult.Cancel) Then

                Me.TextBoxExportFile.Text = Me.SaveFileDialogExport.FileName
                If Strings.Right(Me.SaveFileDialogExport.FileName, 4).ToUpper() = ".XML" Then
                    Me.CheckBoxExportSavedPasswords.Checked = False
                    Me.CheckBoxExportSavedPasswords.Enabled = False
                End If

            Else

                Me.Close()

            End If

        Catch ioEx As InvalidOperationException

            MessageBox.Show("The file name specified does not appear to be valid.", "Invalid file name", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

#End Region

End Class
