' Shows a connection history as a sortable list of timestamp, server, status and details rows,
' puts the selected row's fields into a text box and lets them be copied to the clipboard. The
' form keeps a reference to the caller's list, not a copy, so later additions appear only after
' RefreshHistory runs again. Each row stores its index in that list as DefaultOrder, and the
' comparer uses it to break ties so that rows with equal keys keep their list order. A column
' click builds a new comparer with the chosen column and direction, and _sortColumn remembers the
' last column clicked. ConnectionHistoryItem is the record type and orders itself by timestamp.
Imports System.Text

Public Class ConnectionHistory
    Inherits Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal tabtitle As String, ByRef history As List(Of ConnectionHistoryItem))
        Me.New()

        ' A title that is blank or only whitespace keeps the caption set in the designer.
        If tabtitle.Trim.Length > 0 Then
            Me.Text = "History for """ + tabtitle.Trim + """ - RD Tabs"
        End If

        ' Just take a reference to the history list
        _history = history

        RefreshHistory()

        ' Sort by decending timestamp
        ListViewHistory.Sorting = SortOrder.Descending
        ' Column 0 holds the timestamp, so the history opens newest first.
        Me.ListViewHistory.ListViewItemSorter = New ConnectionHistoryLVIComparer(0, ListViewHistory.Sorting)
        Me.ListViewHistory.Sort()
    End Sub

    Public Sub RefreshHistory()
        Me.ListViewHistory.Items.Clear()
        ' Each row gets its position in _history, so the third item gets 2. The comparer falls
        ' back to this value when the sort keys are equal.
        Dim defaultOrderCounter As Integer = 0
        For Each conn As ConnectionHistoryItem In _history
            Dim lvi As New ConnectionHistoryListViewItem
            lvi.DefaultOrder = defaultOrderCounter
            ' Uses the current culture's format, which DateTime.TryParse in the comparer reads
            ' back with the same culture. This lets column 0 sort by time instead of by text.
            lvi.Text = conn.Timestamp.ToString
            lvi.SubItems.Add(conn.Server)
            lvi.SubItems.Add(conn.Status)
            lvi.SubItems.Add(conn.Details)
            ListViewHistory.Items.Add(lvi)
            defaultOrderCounter += 1
        Next
    End Sub

    Private Sub ListViewHistory_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ListViewHistory.ItemSelectionChanged
        If e.IsSelected = True Then
            Dim sb As New StringBuilder
            ' SubItems(0) is the item's own Text, the timestamp. Indices 1 to 3 follow the order
            ' of the Add calls in RefreshHistory.
            sb.AppendLine("Time: " + e.Item.SubItems(0).Text)
            sb.AppendLine("Computer: " + e.Item.SubItems(1).Text)
            sb.AppendLine("Status: " + e.Item.SubItems(2).Text)
            sb.AppendLine("Details: " + e.Item.SubItems(3).Text)
            Me.TextBoxDetails.Text = sb.ToString
            Me.ButtonClipboard.Enabled = True
        Else
            ' Deselecting a row also raises this event, which clears the details and disables
            ' copying.
            Me.TextBoxDetails.Text = ""
            Me.ButtonClipboard.Enabled = False
        End If
    End Sub

    Private Sub ListViewHistory_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles ListViewHistory.ColumnClick
        ' Clicking the sorted column again reverses its direction, and any other column starts
        ' ascending. Because _sortColumn starts at -1, the first click on column 0 sorts
        ' ascending, even though the list opened descending.
        If e.Column = _sortColumn Then
            ' Reverse current sort direction
            If ListViewHistory.Sorting = SortOrder.Ascending Then
                ListViewHistory.Sorting = SortOrder.Descending
            Else
                ListViewHistory.Sorting = SortOrder.Ascending
            End If
        Else
            ' Sort new column in ascending order
            ListViewHistory.Sorting = SortOrder.Ascending
        End If
        ' Set the ListView's sorter
        Me.ListViewHistory.ListViewItemSorter = New ConnectionHistoryLVIComparer(e.Column, ListViewHistory.Sorting)
        ' Sort the list
        Me.ListViewHistory.Sort()
        ' This is stored after sorting so that the next click can tell whether the same column was
        ' clicked.
        _sortColumn = e.Column
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Private Sub ButtonClipboard_Click(sender As Object, e As EventArgs) Handles ButtonClipboard.Click
        ' Clipboard.SetText rejects an empty string, so nothing is copied while no row is
        ' selected.
        If Me.TextBoxDetails.Text.Length > 0 Then
            My.Computer.Clipboard.SetText(Me.TextBoxDetails.Text)
        End If
    End Sub

#Region "Private and Public variables"
    Private _history As List(Of ConnectionHistoryItem)
    Private _sortColumn As Integer = -1
#End Region

#Region "Subclasses"
    Public Class ConnectionHistoryListViewItem
        Inherits ListViewItem

        Public Sub New()

        End Sub

        Private _DefaultOrder As Integer
        Public Property DefaultOrder As Integer
            Get
                Return _DefaultOrder
            End Get
            Set(value As Integer)
                _DefaultOrder = value
            End Set
        End Property
    End Class

    Public Class ConnectionHistoryLVIComparer
        Implements System.Collections.IComparer

        Private _column As Integer = 0
        Private _order As SortOrder

        Public Sub New()
            'Start with no initialisation
        End Sub

        Public Sub New(ByVal column As Integer, Optional ByVal order As SortOrder = SortOrder.Ascending)
            ' Specify the sorting column and order direction
            _column = column
            _order = order
        End Sub

        ''' <summary>
        ''' Both arguments are cast to ConnectionHistoryListViewItem, which is the only row type
        ''' that RefreshHistory adds. Column 0 compares parsed dates when both texts parse, and it
        ''' falls back to string comparison otherwise, just like the other columns.
        ''' </summary>
        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim result As Integer = -1

            Dim xText As String = CType(x, ConnectionHistoryListViewItem).SubItems(_column).Text
            Dim yText As String = CType(y, ConnectionHistoryListViewItem).SubItems(_column).Text
            Dim xDate As DateTime
            Dim yDate As DateTime
            If _column = 0 AndAlso DateTime.TryParse(xText, xDate) AndAlso DateTime.TryParse(yText, yDate) Then
                result = DateTime.Compare(xDate, yDate)
            Else
                result = String.Compare(xText, yText)
            End If
            ' For a tie between rows with DefaultOrder 1 and 4, the result here is -1, so row 1
            ' comes first.
            If result = 0 Then
                ' Values are the same under the key being sorted upon, use default order.
                If CType(x, ConnectionHistoryListViewItem).DefaultOrder < CType(y, ConnectionHistoryListViewItem).DefaultOrder Then
                    result = -1
                ElseIf CType(x, ConnectionHistoryListViewItem).DefaultOrder = CType(y, ConnectionHistoryListViewItem).DefaultOrder Then
                    result = 0
                Else
                    result = 1
                End If
            End If

            ' The negation also covers the tie-break, so in a descending sort the tied rows 1 and
            ' 4 come out as 4 first.
            If _order = SortOrder.Descending Then
                ' Invert result
                result = result * -1
            End If

            Return result
        End Function
    End Class
#End Region
End Class


''' <summary>
''' The parameterless and three-argument constructors stamp the current local time, and the
''' four-argument constructor takes the given time.
''' </summary>
Public Class ConnectionHistoryItem
    Implements IComparable(Of ConnectionHistoryItem)

    Public Sub New()
        _timestamp = DateTime.Now
    End Sub

    Public Sub New(ByVal newserver As String, ByVal newstatus As String, ByVal newdetails As String)
        _server = newserver
        _status = newstatus
        _details = newdetails
        _timestamp = DateTime.Now
    End Sub

    Public Sub New(ByVal newserver As String, ByVal newstatus As String, ByVal newdetails As String, ByVal newtimestamp As DateTime)
        _server = newserver
        _status = newstatus
        _details = newdetails
        _timestamp = newtimestamp
    End Sub

    ''' <summary>
    ''' Only Timestamp is compared, so List.Sort puts the oldest item first, and items with equal
    ''' times return 0 whatever their other fields hold.
    ''' </summary>
    Public Function CompareTo(other As ConnectionHistoryItem) As Integer Implements IComparable(Of ConnectionHistoryItem).CompareTo
        If Me.Timestamp > other.Timestamp Then
            Return 1
        ElseIf Me.Timestamp = other.Timestamp Then
            Return 0
        Else
            Return -1
        End If
    End Function

    Private _timestamp As DateTime = DateTime.MinValue
    Public Property Timestamp As DateTime
        Get
            Return _timestamp
        End Get
        Set(value As DateTime)
            _timestamp = value
        End Set
    End Property

    ''' <summary>
    ''' The empty-string defaults mean an item built with the parameterless constructor shows blank
    ''' cells rather than Nothing.
    ''' </summary>
    Private _server As String = ""
    Public Property [Server] As String
        Get
            Return _server
        End Get
        Set(value As String)
            _server = value
        End Set
    End Property

    Private _status As String = ""
    Public Property [Status] As String
        Get
            Return _status
        End Get
        Set(value As String)
            _status = value
        End Set
    End Property

    Private _details As String = ""
    Public Property Details As String
        Get
            Return _details
        End Get
        Set(value As String)
            _details = value
        End Set
    End Property
End Class
