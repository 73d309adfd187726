Public Class EnterPasswordx2
    ''' <summary>
    ''' Password strength categories.
    ''' </summary>
    Public Enum PasswordStrength
        ''' <summary>
        ''' Keep these weakest to strongest; callers compare them with &gt;=.
        ''' </summary>
        NA
        VeryWeak
        Weak
        Strong
        VeryStrong
    End Enum

    Public Sub New(Optional caption As String = "")
        ' This call is required by the designer.
        InitializeComponent()

        ' Nothing equals "" in VB, so it also keeps the designer's title.
        If caption <> "" Then
            Text = caption
        End If

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' ButtonOK has no DialogResult in the designer, so the form stays open on a mismatch or a No
    ''' until a result is set here.
    ''' </summary>
    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        If TextBoxPassword.Text <> TextBoxConfirm.Text Then
            MessageBox.Show("The passwords you entered do not match. Please try again.", "Password", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' Relies on the enum order; NA sorts below Strong, so an empty entry takes the warning
        ' path.
        If DetectPasswordStrength(TextBoxPassword.Text) >= PasswordStrength.Strong Then
            DialogResult = DialogResult.OK
            Close()
        Else
            If MessageBox.Show("It is highly recommended that you use a strong complex password to protect sensitive data.  Are you sure you want to continue?", "Password", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.No Then
                DialogResult = DialogResult.OK
                Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only the first box drives the rating; the confirm box is compared only on OK.
    ''' </summary>
    Private Sub TextBoxPassword_TextChanged(sender As Object, e As EventArgs) Handles TextBoxPassword.TextChanged
        UpdatePasswordStrength()
    End Sub

    Private Sub UpdatePasswordStrength()
        Select Case DetectPasswordStrength(TextBoxPassword.Text)
            Case PasswordStrength.VeryStrong
                LabelNA.BackColor = Color.Lime
                LabelNA.Text = "Very Strong"
            Case PasswordStrength.Strong
                LabelNA.BackColor = Color.LightGreen
                LabelNA.Text = "Strong"
            Case PasswordStrength.Weak
                LabelNA.BackColor = Color.Yellow
                LabelNA.Text = "Weak"
            Case PasswordStrength.VeryWeak
                LabelNA.BackColor = Color.Salmon
                LabelNA.Text = "Very Weak"
            Case Else
                LabelNA.BackColor = SystemColors.ControlLight
                LabelNA.Text = "N/A"
        End Select
    End Sub

    ''' <summary>
    ''' Calculates the complexity of a password.
    ''' </summary>
    ''' <param name="pw">The password to evaluate.</param>
    ''' <returns>The strength category of the password.</returns>
    Public Shared Function DetectPasswordStrength(pw As String) As PasswordStrength
        ' For example, "Password1!" is 10 long for 20 points, plus 6 each for letters, mixed case,
        ' a digit and a symbol, for 44, one short of VeryStrong. Below 8 characters the top score
        ' is 24, always VeryWeak.
        Dim PasswordScore As Integer = 0
        Dim LetterScore As Integer = 0
        ' Counts letters plus digits, not points, so the symbol test can subtract it from the
        ' length.
        Dim LetterAndNumberScore As Integer

        'If a password is empty return N/A
        If pw.Length <= 0 Then Return PasswordStrength.NA

        'PASSWORD LENGTH
        Select Case pw.Length
            Case Is >= 20
                PasswordScore = pw.Length * 3
            Case Is >= 10
                PasswordScore = pw.Length * 2
            Case Is >= 8
                ' Only lengths 8 and 9 land here; CInt rounds half to even, so 8 gives 12 and 9
                ' gives 13.5, then 14.
                PasswordScore = CInt(pw.Length + pw.Length / 2)
            Case Else
                PasswordScore = 0
        End Select

        'Decrease the score if the password repeats only a few different characters
        If pw.Length >= 8 Then
            Select Case UniqueCharCountInString(pw)
                Case Is <= 1
                    PasswordScore = 0
                Case Is <= 3
                    ' Division goes through Double and rounds back to Integer: length 12 scores
                    ' 24, and 3 distinct characters cut that to 4.
                    PasswordScore /= 6
                Case Is <= 5
                    PasswordScore /= 3
            End Select
        End If

        'LETTERS
        'Check for letters
        LetterScore = LetterCount(pw)
        LetterAndNumberScore += LetterScore
        If LetterScore > 0 Then
            'Give 6 points for including at least one letter
            PasswordScore += 6

            'Add 6 bonus points if there are both upper and lower case letters
            If UpperAndLowerLetter(pw) = True Then
                PasswordScore += 6
            End If
        End If

        'NUMBERS
        'Check for numbers
        Dim NumberScore = NumberCount(pw) 'Get a count of numbers in the string
        LetterAndNumberScore += NumberScore ' Add that score to the LetterAndNumberScore
        If NumberScore > 0 Then
            PasswordScore += 6  'Give 6 points for including at least one number
        End If


        'SYMBOLS - give 6 points if there are characters that are neither letters nor numbers
        If pw.Length - LetterAndNumberScore > 0 Then
            PasswordScore += 6
        End If


        'Limit the score if the password uses very few different characters
        Select Case UniqueCharCountInString(pw)
            Case Is <= 2
                PasswordScore = 0
            Case Is <= 4
                If PasswordScore > 25 Then
                    PasswordScore = 25
                End If
        End Select

        Select Case PasswordScore
            Case Is >= 45
                Return PasswordStrength.VeryStrong
            Case Is >= 35
                Return PasswordStrength.Strong
            Case Is >= 25
                Return PasswordStrength.Weak
            Case Else
                Return PasswordStrength.VeryWeak
        End Select


    End Function

    ''' <summary>
    ''' Counts how many letters are in a string.  This ignores all other characters except for 26 standard ANSI characters.
    ''' </summary>
    ''' <param name="str">The string to evaluate.</param>
    ''' <returns>Returns an integer of the total number of letters</returns>
    Public Shared Function LetterCount(str As String) As Integer
        LetterCount = 0
        Dim Letters As String = "abcdefghijklmnopqrstuvwxyz"
        ' Accents are stripped so é counts as e; letters without a decomposition, such as ø or ß,
        ' are not counted.
        str = RemoveDiacritics(str)
        str = str.ToLower()

        Dim CharArray As Char() = str.ToCharArray()
        For Each ch As Char In CharArray
            If Letters.Contains(ch) Then
                LetterCount += 1
            End If
        Next
    End Function

    ''' <summary>
    ''' Checks a string for the existence of both upper case letters (UCL) and lower case letters (LCL) are in a string.
    ''' </summary>
    ''' <param name="str">The string to evaluate.</param>
    ''' <returns>Returns True if both UCL and LCL are present, False otherwise.</returns>
    Public Shared Function UpperAndLowerLetter(str As String) As Boolean
        Dim low = str.ToLower()
        Dim up = str.ToUpper()
        ' Uncased characters survive both calls, so digits and symbols alone give False; any cased
        ' script counts, not only a–z.
        If low = str OrElse up = str Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Counts the numbers in a string.
    ''' </summary>
    ''' <param name="str">The string to evaluate.</param>
    ''' <returns>Returns the number of numbers found in the string.</returns>
    Public Shared Function NumberCount(str As String) As Integer
        NumberCount = 0
        Dim Numbers As String = "0123456789"

        Dim CharArray As Char() = str.ToCharArray()
        For Each ch As Char In CharArray
            If Numbers.Contains(ch) Then
                NumberCount += 1
            End If
        Next
    End Function

    ''' <summary>
    ''' Removes the diacritical marks from the characters of a string.
    ''' </summary>
    ''' <param name="str">The string to evaluate.</param>
    ''' <returns>Returns the string without its diacritical marks.</returns>
    Public Shared Function RemoveDiacritics(str As String) As String
        Dim sb = New System.Text.StringBuilder()
        str = str.Normalize(System.Text.NormalizationForm.FormD)
        Dim CharArray As Char() = str.ToCharArray()

        For Each ch As Char In CharArray
            ' Filter out all NonSpacingMark characters.
            If (Globalization.CharUnicodeInfo.GetUnicodeCategory(ch) <> Globalization.UnicodeCategory.NonSpacingMark) Then
                sb.Append(ch)
            End If
        Next

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Quadratic scan over UTF-16 chars; the dialog's boxes cap input at 32.
    ''' </summary>
    Public Shared Function UniqueCharCountInString(str As String) As Integer
        Dim uniqueChars = New List(Of Char)()
        For Each i As Char In str.ToCharArray()
            Dim exists = False
            For Each j As Char In uniqueChars
                If (j = i) Then
                    exists = True
                    Exit For
                End If
            Next

            If exists = False Then
                uniqueChars.Add(i)
            End If
        Next

        Return uniqueChars.Count
    End Function

    Public ReadOnly Property Password As String
        Get
            Return TextBoxPassword.Text
        End Get
    End Property

End Class
