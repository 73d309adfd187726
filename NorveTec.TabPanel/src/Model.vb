Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

''' <summary>
''' Defines options to use for the PageGroup class.
''' </summary>
Public Class PageGroupOptions

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The new-tab button goes on the left unless this is set to False.
    ''' </summary>
    Private _useNewTabButtonOnLeft As Boolean = True
    Public Property UseNewTabButtonOnLeft() As Boolean
        Get
            Return _useNewTabButtonOnLeft
        End Get
        Set(value As Boolean)
            _useNewTabButtonOnLeft = value
        End Set
    End Property
End Class

''' <summary>
''' Use to hold information about the current drag and drop operation.
''' </summary>
Public Class PageDragDrop

    ''' <summary>
    ''' Both values are set only by the constructor and stay fixed for the whole drag.
    ''' </summary>
    Private _PageDragging As Page
    Public ReadOnly Property PageDragging() As Page
        Get
            Return _PageDragging
        End Get
    End Property

    Private _OldPageGroupOwner As PageGroup
    Public ReadOnly Property OldPageGroupOwner() As PageGroup
        Get
            Return _OldPageGroupOwner
        End Get
    End Property

    Public Sub New(p As Page, pg As PageGroup)
        _PageDragging = p
        ' pg is the group the page was dragged from, not the group it lands in.
        _OldPageGroupOwner = pg
    End Sub
End Class
