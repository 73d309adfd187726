Imports NorveTec.RDTabs.ConnectionProperties

''' <summary>
''' Lists the favorites directly in one folder and returns the chosen one's name. The folder is
''' given the way Options stores the start-up folder: "" for the top folder, otherwise the
''' encoded path without its leading "ROOT", e.g. "\Servers".
''' </summary>
Public Class SelectFavoritesFromFolder

    Public Sub New(ByVal folder As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Normalized the same way RDTabsMain reads Favorites_AppStartFolder at start-up.
        If folder Is Nothing OrElse folder = "" Then
            folder = "ROOT"
        ElseIf Strings.Left(folder, 5).ToUpper <> "ROOT\" Then
            folder = "ROOT" & folder
        End If

        If AppSettings.Favorites.Collection IsNot Nothing Then
            For Each fav As RDPConnectionProperties In AppSettings.Favorites.Collection.SortedFavoritesList
                If String.Equals(fav.EncodedFavoriteFolderPath, folder, StringComparison.InvariantCultureIgnoreCase) Then
                    ListBoxFavorites.Items.Add(fav.FavoriteName)
                End If
            Next
        End If
        If ListBoxFavorites.Items.Count > 0 Then
            ListBoxFavorites.SelectedIndex = 0
        Else
            LabelPrompt.Text = "There are no favorites in this folder."
        End If
        ButtonOK.Enabled = ListBoxFavorites.SelectedIndex >= 0
    End Sub

    ''' <summary>
    ''' The name of the chosen favorite ("" when none is selected).
    ''' </summary>
    Public ReadOnly Property SelectedFavorite As String
        Get
            If ListBoxFavorites.SelectedItem Is Nothing Then Return ""
            Return ListBoxFavorites.SelectedItem.ToString
        End Get
    End Property

    Private Sub ListBoxFavorites_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBoxFavorites.SelectedIndexChanged
        ButtonOK.Enabled = ListBoxFavorites.SelectedIndex >= 0
    End Sub

    Private Sub ListBoxFavorites_DoubleClick(sender As Object, e As EventArgs) Handles ListBoxFavorites.DoubleClick
        If ListBoxFavorites.SelectedIndex >= 0 Then DialogResult = DialogResult.OK
    End Sub

End Class
