''' <summary>
''' Carries the page being closed or detached. Closing handlers may set Cancel; a handler asked
''' for a new tab (RequestUnboundTab) hands it back in ThisPage.
''' </summary>
Public Class TabCloseDetachEventArgs
    Inherits EventArgs

    Public Sub New(p As Page, isDetach As Boolean)
        ThisPage = p
        Me.IsDetach = isDetach
    End Sub

    Public Property ThisPage As Page
    Public Property IsDetach As Boolean
    Public Property Cancel As Boolean = False
End Class

''' <summary>
''' Asks the owning splitter to split a pane. ThisPage is the page for the new pane, or Nothing
''' to have the host make a new one.
''' </summary>
Public Class SplitPageGroupEventArgs
    Inherits EventArgs

    Public Enum Direction
        ToTheRight
        ToTheLeft
        Above
        Below
    End Enum

    Public Sub New(p As Page, newDirection As Direction)
        ThisPage = p
        NewPageGroupDirection = newDirection
    End Sub

    Public ReadOnly Property ThisPage As Page
    Public ReadOnly Property NewPageGroupDirection As Direction
End Class

''' <summary>
''' The host fills in Options for a new pane; unanswered, the pane gets the default options.
''' </summary>
Public Class PageGroupOptionsEventArgs
    Inherits EventArgs

    Public Property Options As PageGroupOptions = New PageGroupOptions()
End Class

Public Class PageGroupSplitStatusChangedEventArgs
    Inherits EventArgs

    Public Sub New(isSplit As Boolean)
        Me.IsSplit = isSplit
    End Sub

    Public ReadOnly Property IsSplit As Boolean
End Class

''' <summary>
''' A pane asks the host whether ThisPage is the application's active page; the host answers in
''' IsActive.
''' </summary>
Public Class CheckActivePageEventArgs
    Inherits EventArgs

    Public Sub New(p As Page)
        ThisPage = p
    End Sub

    Public ReadOnly Property ThisPage As Page
    Public Property IsActive As Boolean = False
End Class

''' <summary>
''' A question for the host; the answer is No until a handler sets Yes.
''' </summary>
Public Class YesOrNoEventArgs
    Inherits EventArgs

    Public Property Yes As Boolean = False
End Class
