''' <summary>
''' Shows a message either as a standard Windows Forms message box or, in command-line mode, as text
''' written through My.Application.ConsoleWriteLine with the answer chosen in advance. In console
''' mode Display adds an error or warning prefix based on the icon. It also appends the available
''' choices and the answer being taken, then wraps the result at about 80 columns with
''' AutoLineBreakAt80. It returns the matching DialogResult without waiting for input. The mode
''' comes from the constructor or the InvokedHow property, can be changed between calls, and
''' defaults to Forms.
''' </summary>
Public Class MessageShow
    Public Enum InvokedFrom
        Forms
        CommandLine
    End Enum

    Private _invokedHow As InvokedFrom = InvokedFrom.Forms

    Public Sub New(Optional ByVal newInvokedHow As InvokedFrom = InvokedFrom.Forms)
        _invokedHow = newInvokedHow
    End Sub

    Public Property InvokedHow As InvokedFrom
        Get
            Return _invokedHow
        End Get
        Set(ByVal value As InvokedFrom)
            _invokedHow = value
        End Set
    End Property

    ''' <summary>
    ''' In Forms mode the user answers and defaultResponse is ignored; in CommandLine mode
    ''' defaultResponse picks the returned answer, and the caption is never written.
    ''' </summary>
    Public Function Display(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, Optional defaultResponse As Boolean = True) As DialogResult
        If _invokedHow = InvokedFrom.CommandLine Then
            Dim prefix As String = ""
            ' MessageBoxIcon.Hand and Stop share Error's value and Exclamation shares Warning's,
            ' so those icons get the same prefixes; Information, Question and None get no prefix.
            If icon = MessageBoxIcon.Error OrElse icon = MessageBoxIcon.Error Then
                prefix = "** Error ** "
            ElseIf icon = MessageBoxIcon.Warning OrElse icon = MessageBoxIcon.Exclamation Then
                prefix = "* Warning * "
            End If
            ' True picks the affirmative choice (Yes, Retry or OK) and False the negative one; for
            ' YesNoCancel the negative answer is Cancel, not No.
            If buttons = MessageBoxButtons.YesNo Then
                My.Application.ConsoleWriteLine(False)
                If defaultResponse = True Then
                    My.Application.ConsoleWriteLine(AutoLineBreakAt80(prefix + text + " [Yes/No] <- ""Yes"" is the response from the command line for this question." + vbNewLine), False)
                    Return System.Windows.Forms.DialogResult.Yes
                Else
                    My.Application.ConsoleWriteLine(AutoLineBreakAt80(prefix + text + " [Yes/No] <- ""No"" is the response from the command line for this question." + vbNewLine), False)
                    Return System.Windows.Forms.DialogResult.No
                End If
            ElseIf buttons = MessageBoxButtons.YesNoCancel Then
                My.Application.ConsoleWriteLine(False)
                If defaultResponse = True Then
                    My.Application.ConsoleWriteLine(AutoLineBreakAt80(prefix + text + " [Yes/No/Cancel] <- ""Yes"" is the response from the command line for this question." + vbNewLine), False)
                    Return System.Windows.Forms.DialogResult.Yes
                Else
                    My.Application.ConsoleWriteLine(AutoLineBreakAt80(prefix + text + " [Yes/No/Cancel] <- ""Cancel"" is the response from the command line for this question." + vbNewLine), False)
                    Return System.Windows.Forms.DialogResult.Cancel
                End If
            ElseIf buttons = MessageBoxButtons.RetryCancel Then
                My.Application.ConsoleWriteLine(False)
                If defaultResponse = True Then
                    My.Application.ConsoleWriteLine(AutoLineBreakAt80(prefix + text + " [Retry/Cancel] <- ""Retry"" is the response from the command line for this question." + vbNewLine), False)
                    Return System.Windows.Forms.DialogResult.Retry
                Else
                    My.Application.ConsoleWriteLine(AutoLineBreakAt80(prefix + text + " [Retry/Cancel] <- ""Cancel"" is the response from the command line for this question." + vbNewLine), False)
                    Return System.Windows.Forms.DialogResult.Cancel
                End If
            ElseIf buttons = MessageBoxButtons.OKCancel Then
                My.Application.ConsoleWriteLine(False)
                If defaultResponse = True Then
                    My.Application.ConsoleWriteLine(AutoLineBreakAt80(prefix + text + " [OK/Cancel] <- ""OK"" is the response from the command line for this question." + vbNewLine), False)
                    Return System.Windows.Forms.DialogResult.OK
                Else
                    My.Application.ConsoleWriteLine(AutoLineBreakAt80(prefix + text + " [OK/Cancel] <- ""Cancel"" is the response from the command line for this question." + vbNewLine), False)
                    Return System.Windows.Forms.DialogResult.Cancel
                End If
            ElseIf buttons = MessageBoxButtons.AbortRetryIgnore Then
                My.Application.ConsoleWriteLine(False)
                ' This set maps differently: True yields Ignore and False yields Abort, so Retry
                ' is never returned.
                If defaultResponse = True Then
                    My.Application.ConsoleWriteLine(AutoLineBreakAt80(prefix + text + " [Abort/Retry/Ignore] <- ""Ignore"" is the response from the command line for this question." + vbNewLine), False)
                    Return System.Windows.Forms.DialogResult.Ignore
                Else
                    My.Application.ConsoleWriteLine(AutoLineBreakAt80(prefix + text + " [Abort/Retry/Ignore] <- ""Abort"" is the response from the command line for this question." + vbNewLine), False)
                    Return System.Windows.Forms.DialogResult.Abort
                End If
            Else
                ' OK and any button set not handled above print the bare text, with no choice list
                ' or trailing newline, and report OK.
                My.Application.ConsoleWriteLine(AutoLineBreakAt80(prefix + text), False)
                Return System.Windows.Forms.DialogResult.OK
            End If
        Else
            Return MessageBox.Show(text, caption, buttons, icon)
        End If
    End Function

    ''' <summary>
    ''' Wraps text for console width by breaking at the last space, tab, CR or LF before column 80,
    ''' or by cutting hard at 79 characters when a stretch has no separator. Text shorter than 80
    ''' characters comes back unchanged. Example: 70 letters, a space, 14 letters, a space and 9
    ''' letters (95 characters) give the 70 letters, then CrLf, then the remaining 24 characters.
    ''' </summary>
    Private Function AutoLineBreakAt80(ByVal text As String) As String
        If text.Length < 80 Then
            Return text
        Else
            Dim result As String = ""

            Dim CrLfTab() As Char = {CChar(" "), vbTab(0), vbCr(0), vbLf(0)}
            Dim NeedFirstCrLf As Boolean = True

            Dim LastBreak As Integer = 0
            Dim breakat As Integer = 0

            breakat = text.IndexOfAny(CrLfTab, breakat)
            While breakat > -1
                ' A separator at column 80 or later means the current line is too long, so the
                ' line is closed at the previous separator, LastBreak.
                If breakat >= 80 Then
                    If LastBreak > 0 Then
                        'break at the last position we can
                        If NeedFirstCrLf Then
                            result = result + text.Substring(0, LastBreak).TrimEnd
                            NeedFirstCrLf = False
                        Else
                            result = result + vbCrLf + text.Substring(0, LastBreak).Trim
                        End If

                        text = text.Substring(LastBreak).TrimStart
                        breakat = 0
                    Else
                        'no break point, just insert our own
                        result = result + vbCrLf + text.Substring(0, 79).Trim
                        text = text.Substring(79).Trim
                        breakat = 0
                        NeedFirstCrLf = False
                    End If
                End If
                LastBreak = breakat
                Try
                    ' Right after a cut, text can be empty, so a start index of 1 exceeds its
                    ' length; IndexOfAny then throws and the catch ends the scan.
                    breakat = text.IndexOfAny(CrLfTab, breakat + 1)

                    If breakat > -1 Then
                        ' An embedded CR ends the current line at that point, regardless of width;
                        ' only the CR is consumed, so a following LF stays at the front of text.
                        If text(breakat) = vbCr(0) Then
                            result = result + vbCrLf + text.Substring(0, breakat).Trim
                            text = text.Substring(breakat + 1)
                            breakat = 0
                        End If
                    End If
                Catch
                    breakat = -1
                End Try
            End While
            'maybe there is more to this entry ??
            While text.Length > 0
                If text.Length > 80 Then
                    result = result + vbCrLf + text.Substring(0, 79).Trim
                    text = text.Substring(79).Trim
                Else
                    result = result + vbCrLf + text.Trim
                    text = ""
                End If
            End While
            Return result
        End If
    End Function
End Class
