' Shows a dialog that lists drives with short root paths plus a "Dynamic" row, checks them from a
' prior selection string, and returns the user's choice as a compact string. That string is "*"
' for all drives; otherwise it joins uppercase drive letters, with "%" added for the Dynamic row.
' While Load fills the list, a background thread shows a wait dialog until Load clears _isLoading.
' Callers pass the old selection to the constructor, show the dialog, then read DriveSelection.
Imports System.Threading
Imports System.IO

Public Class SelectRedirectDrives
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Sub New(ByVal selectedDrives As String)
        Me.New()
        ' Uppercased so that it matches Load's letter test, which also uppercases.
        _preSelectedDrives = selectedDrives.ToUpper
    End Sub

    Private _preSelectedDrives As String = ""
    ''' <summary>
    ''' Set only by ButtonOK; stays empty if the dialog is cancelled.
    ''' </summary>
    Private _driveSelection As String = ""

    ''' <summary>
    ''' The thread is created along with the form and started in Load; it polls _isLoading and ends
    ''' its loop once Load sets it False.
    ''' </summary>
    Private _pleaseWaitThread As New Thread(AddressOf DoPleaseWaitThread)
    Private _isLoading As Boolean = True

    Private Sub SelectRedirectDrives_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dynamicDriveItem As New ListViewItem(New String() {"", "----", "Dynamic", "Drives added while connected"})

        _pleaseWaitThread.Start()

        For Each drive As DriveInfo In My.Computer.FileSystem.Drives
            ' Keeps only roots of at most three characters, such as "C:\".
            If drive.RootDirectory.FullName.Length <= 3 Then
                Dim lab As String = ""
                ' Reading the label can throw, for example on a drive with no media; the label is
                ' then left blank.
                Try
                    lab = drive.VolumeLabel
                Catch
                End Try
                Me.ListViewDrives.Items.Add(New ListViewItem(New String() {"", drive.RootDirectory.FullName, DriveTypeString(drive.DriveType), lab}))
            End If
        Next

        ' Added after all real drives. Its "----" column lets ButtonOK spot it by the leading "-".
        Me.ListViewDrives.Items.Add(dynamicDriveItem)

        ' An empty or "*" selection checks every row, Dynamic included, and ticks the all-drives
        ' box, which greys out the list.
        If _preSelectedDrives = "" _
        OrElse _preSelectedDrives.Contains("*") Then
            For Each item As ListViewItem In Me.ListViewDrives.Items
                item.Checked = True
            Next
            Me.CheckBoxAllDrives.Checked = True
        Else
            For Each item As ListViewItem In Me.ListViewDrives.Items
                ' Tests the first letter of each root, so "CD%" checks C: and D:. The Dynamic row
                ' is also tested here, but the "%" check below sets its final state.
                If _preSelectedDrives.Contains(item.SubItems(1).Text.Substring(0, 1).ToUpper) Then
                    item.Checked = True
                Else
                    item.Checked = False
                End If
            Next
            If _preSelectedDrives.Contains("%") Then
                dynamicDriveItem.Checked = True
            Else
                dynamicDriveItem.Checked = False
            End If
        End If

        ' Lets the wait thread leave its loop and close its dialog.
        _isLoading = False
    End Sub

    Private Function DriveTypeString(ByVal t As DriveType) As String
        Select Case t
            Case DriveType.CDRom
                Return "CD/DVD-ROM"
            Case DriveType.Fixed
                Return "Hard Drive"
            Case DriveType.Network
                Return "Network Drive"
            Case DriveType.Ram
                Return "RAM Drive"
            Case DriveType.Removable
                Return "Removable Drive"
        End Select
        ' Reached for any other DriveType value, such as Unknown or NoRootDirectory.
        Return "Unknown"
    End Function

    Private Sub CheckBoxAllDrives_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAllDrives.CheckedChanged
        If Me.CheckBoxAllDrives.Checked Then
            ' Row checks are kept but ignored while this box is ticked, because ButtonOK then
            ' returns "*".
            Me.ListViewDrives.Enabled = False
            Me.ListViewDrives.ForeColor = SystemColors.GrayText
            Me.LinkLabelSelectAll.Enabled = False
            Me.LinkLabelSelectNone.Enabled = False
        Else
            Me.ListViewDrives.Enabled = True
            Me.ListViewDrives.ForeColor = SystemColors.WindowText
            Me.LinkLabelSelectAll.Enabled = True
            Me.LinkLabelSelectNone.Enabled = True
        End If
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        If Me.CheckBoxAllDrives.Checked Then
            _driveSelection = "*"
        Else
            _driveSelection = ""
            For Each item As ListViewItem In Me.ListViewDrives.Items
                If item.Checked Then
                    ' With C: and Dynamic checked the result is "C%"; with nothing checked it
                    ' stays "".
                    If item.SubItems(1).Text.Substring(0, 1) = "-" Then
                        _driveSelection &= "%"
                    Else
                        _driveSelection &= item.SubItems(1).Text.Substring(0, 1).ToUpper
                    End If
                End If
            Next
        End If
        Me.Close()
    End Sub

    Public ReadOnly Property DriveSelection() As String
        Get
            Return _driveSelection
        End Get
    End Property

#Region "Please Wait Thread"
    ''' <summary>
    ''' Waits 500 ms so that quick loads show no dialog. Then it pumps its own messages every 5 ms
    ''' until loading ends. Any error skips to the next statement.
    ''' </summary>
    Private Sub DoPleaseWaitThread()
        On Error Resume Next
        Dim pleaseWaitDlg As New PleaseWaitDriveEnumeration
        Thread.Sleep(500)
        If _isLoading Then
            pleaseWaitDlg.Show()
        End If
        While _isLoading
            Application.DoEvents()
            Thread.Sleep(5)
        End While
        pleaseWaitDlg.Hide()
        pleaseWaitDlg.Dispose()
    End Sub
#End Region

    Private Sub LinkLabelSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelSelectAll.LinkClicked
        For Each item As ListViewItem In ListViewDrives.Items
            item.Checked = True
        Next
    End Sub

    Private Sub LinkLabelSelectNone_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelSelectNone.LinkClicked
        For Each item As ListViewItem In ListViewDrives.Items
            item.Checked = False
        Next
    End Sub
End Class
