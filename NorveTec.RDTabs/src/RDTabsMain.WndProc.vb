Imports NorveTec
Imports NorveTec.RDTabs.AppSettings
Imports NorveTec.RDTabs.RDPControls
Imports NorveTec.RDTabs.Display
Imports NorveTec.RDTabs.RDPControls.RDPBase
Imports NorveTec.RDTabs.KeysCollection
Imports NorveTec.RDTabs.Favorites
Imports System.Collections.ObjectModel
Imports System.Management
Imports NorveTec.Windows.InputHook
Imports System.Runtime.InteropServices
Imports NorveTec.WindowManagement
Imports NorveTec.Windows.GroupPolicy
Imports NorveTec.RDTabs.MRU
Imports NorveTec.RDTabs.Update

Partial Public Class RDTabsMain
    Inherits Form
    Implements IDPIAwareWindow

    Private Delegate Sub EnableAndVisibleUpdateButtonDelegate()


    Private Sub NotifyIconUpdate_MouseClick(sender As Object, e As MouseEventArgs) Handles NotifyIconUpdate.MouseClick
        DownloadUpdateLink()
    End Sub

    Public Sub NotifyIconOpen()

        Me.Show()

        If Me.WindowState = FormWindowState.Minimized Then

            ' The saved window state replaces the minimized one. A borderless form is put back
            ' into full screen.
            Me.WindowState = Settings.Properties.WindowState

            If Me.FormBorderStyle = FormBorderStyle.None Then
                FullScreen(True)
            End If

        End If

        Me.Activate()

    End Sub

    Private Sub ExitRDTabsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NIExitRDTabsToolStripMenuItem.Click

        ' The window is shown and restored before exiting, so shutdown never starts from a hidden
        ' or minimized window.
        NotifyIconOpen()
        Application.Exit()

    End Sub
    Delegate Sub StartNewTabsFromCommandLineOnMainThreadDelegate(cmdline As ReadOnlyCollection(Of String))


    Public ReadOnly Property NumberOfCachedTabs As Integer

        Get

            Try
                Return TabManagerMain.NumberOfCachedTabs
            Catch
                ' Any failure, such as the manager not existing yet, is reported as -1 rather than
                ' thrown.
                Return -1
            End Try

        End Get

    End Property

    Public ReadOnly Property NumberOfOpenTabs As Integer

        Get

            Try
                Return TabManagerMain.NumberOfOpenTabs
            Catch
                ' Any failure is reported as -1 rather than thrown.
                Return -1
            End Try

        End Get

    End Property


    Public ReadOnly Property IsLoaded As Boolean

        Get
            Return _isLoaded
        End Get

    End Property

    ''' <summary>
    ''' Hooks run only while the app is active, so input is not captured while another application
    ''' has focus. Default processing always follows at the end.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)

        Const WM_ACTIVATEAPP As Integer = &H1C
        Const WM_EXITSIZEMOVE As Integer = &H232

        Select Case m.Msg

            Case WM_ACTIVATEAPP

                ' A nonzero wParam means the app is being activated; zero means it is being
                ' deactivated.
                _appActive = m.WParam.ToInt32 <> 0

                ' Nothing is started or stopped before loading finishes, even though the active
                ' flag is always recorded.
                If _inputHook IsNot Nothing AndAlso My.Application.FinishedLoading Then

                    If _appActive Then
                        _inputHook.Start(Settings.Properties.EnableMouseHook, Settings.Properties.EnableKeyboardHook)

                    Else
                        _inputHook.Stop(True, True, False)
                    End If

                End If


            Case WM_EXITSIZEMOVE

                ' The position is saved only for a normal, sizable, visible window, so minimized,
                ' maximized or borderless full screen bounds never overwrite it.
                If Me.WindowState = FormWindowState.Normal AndAlso _
                   My.Application.FinishedLoading AndAlso _
                   Me.FormBorderStyle = FormBorderStyle.Sizable AndAlso
                   Me.Visible Then

                    Settings.Properties.WindowX = Me.Left
                    Settings.Properties.WindowY = Me.Top

                End If


        End Select

        MyBase.WndProc(m)

    End Sub

End Class


Public Class ListViewColumnSorter
    Implements System.Collections.IComparer
    ''' <summary>
    ''' Specifies the column to be sorted
    ''' </summary>
    Private ColumnToSort As Integer
    ''' <summary>
    ''' Specifies the order in which to sort (i.e. 'Ascending').
    ''' </summary>
    Private OrderOfSort As SortOrder
    ''' <summary>
    ''' Case insensitive comparer object
    ''' </summary>
    Private ObjectCompare As CaseInsensitiveComparer
    ''' <summary>
    ''' Class constructor.  Initializes various elements
    ''' </summary>
    Public Sub New()
        ' Initialize the column to '0'.
        ColumnToSort = 0

        ' Initialize the sort order to 'none'.
        OrderOfSort = SortOrder.None
        ' Initialize the CaseInsensitiveComparer object.
        ObjectCompare = New CaseInsensitiveComparer()
    End Sub
    ''' <summary>
    ''' This method is inherited from the IComparer interface. It compares the two objects passed using a case insensitive comparison.
    ''' </summary>
    ''' <param name="x">First object to be compared</param>
    ''' <param name="y">Second object to be compared</param>
    ''' <returns>The result of the comparison. "0" if equal, negative if 'x' is less than 'y' and positive if 'x' is greater than 'y'</returns>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim compareResult As Integer
        Dim listviewX As ListViewItem
        Dim listviewY As ListViewItem

        ' Cast the objects to be compared to ListViewItem objects
        listviewX = CType(x, ListViewItem)
        ' Anything other than a ListViewItem makes the cast throw.
        listviewY = CType(y, ListViewItem)

        ' If either item lacks the sort column, the result stays 0 and the two items count as
        ' equal.
        If listviewX.SubItems.Count > ColumnToSort AndAlso listviewY.SubItems.Count > ColumnToSort Then
            ' Compare the two items
            compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)
        End If

        ' Calculate correct return value based on object comparison
        If OrderOfSort = SortOrder.Ascending Then
            ' Ascending sort is selected, return normal result of compare operation
            Return compareResult
        ElseIf OrderOfSort = SortOrder.Descending Then
            ' Descending sort is selected, return negative result of compare operation
            Return (-compareResult)
        Else
            ' Return '0' to indicate they are equal
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Gets or sets the number of the column to which to apply the sorting operation (Defaults to '0').
    ''' </summary>
    Public Property SortColumn() As Integer
        Set(ByVal Value As Integer)
            ' The value is not range checked. An index past the subitems only makes every pair
            ' compare equal.
            ColumnToSort = Value
        End Set
        Get
            Return ColumnToSort
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets the order of sorting to apply (for example, 'Ascending' or 'Descending').
    ''' </summary>
    Public Property Order() As SortOrder
        Set(ByVal Value As SortOrder)
            OrderOfSort = Value
        End Set
        Get
            Return OrderOfSort
        End Get
    End Property
End Class
