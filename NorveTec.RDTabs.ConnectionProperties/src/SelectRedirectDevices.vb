' A dialog for choosing which devices to redirect. The constructor stores the device list and any
' previously chosen IDs. Load shows one row per device plus a "Dynamic" row, and ticks rows from
' the earlier choice. OK turns the ticks into DeviceSelection and AnySelected, which callers read
' once the dialog has closed.
Imports System.Collections.Specialized
Imports System.Windows.Forms

Public Class SelectRedirectDevices

    Public Class DeviceInfo
        Public ID As String = ""
        Public Name As String = ""
        Public Description As String = ""
    End Class

    Public Class DeviceInfoCollection
        Inherits List(Of DeviceInfo)
        Public EnumerationNotSupported As Boolean = False
    End Class

    Public Sub New(ByVal deviceList As DeviceInfo())
        InitializeComponent()
        Me._deviceList = deviceList
    End Sub

    ''' <summary>
    ''' selectedDevices must not be Nothing, because its enumerator is read directly. Its IDs are
    ''' copied, so later changes to the caller's collection do not affect this dialog.
    ''' </summary>
    Public Sub New(ByVal deviceList As DeviceInfo(), ByVal selectedDevices As StringCollection)
        Me.New(deviceList)
        Me._preSelectedDevices.Clear()

        Dim d As StringEnumerator = selectedDevices.GetEnumerator
        While d.MoveNext()
            Dim Current As String = d.Current
            Me._preSelectedDevices.Add(Current)
        End While
    End Sub


    Private _preSelectedDevices As New StringCollection
    Private _deviceSelection As New StringCollection
    Private _deviceList As DeviceInfo()
    ''' <summary>
    ''' Set only by OK. It stays False after Cancel or closing the window, and also when OK is
    ''' pressed with no rows ticked.
    ''' </summary>
    Private _anySelected As Boolean = False

    Private Sub SelectRedirectDrives_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The dynamic row uses "----" in the ID column, so a saved selection containing "----"
        ' ticks it again like any other device.
        Dim dynamicDevices As New ListViewItem(New String() {"", "----", "Dynamic", "Devices added while connected"})

        For Each d As DeviceInfo In _deviceList
            Me.ListViewDrives.Items.Add(New ListViewItem(New String() {"", d.ID, d.Name, d.Description}))
        Next
        Me.ListViewDrives.Items.Add(dynamicDevices)

        'preselect drives
        If _preSelectedDevices.Count <= 0 Then
            'check all
            For Each dr As ListViewItem In Me.ListViewDrives.Items
                dr.Checked = True
            Next
            Me.CheckBoxAllDevices.Checked = True
        Else
            'preselect some

            For Each dr As ListViewItem In Me.ListViewDrives.Items
                dr.Checked = False

                Dim d As StringEnumerator = _preSelectedDevices.GetEnumerator
                While d.MoveNext()
                    ' IDs match after trimming and case folding. OK saves IDs in lower case, so an
                    ' ID like "C:" is saved as "c:" and still ticks its row next time.
                    If d.Current.Trim.ToUpper = dr.SubItems(1).Text.Trim.ToUpper Then
                        dr.Checked = True
                        Exit While
                    End If
                End While
            Next

        End If

    End Sub

    ''' <summary>
    ''' While "all devices" is ticked, the list and the select links are disabled. The row ticks are
    ''' kept but ignored by OK.
    ''' </summary>
    Private Sub CheckBoxAllDevices_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAllDevices.CheckedChanged
        If Me.CheckBoxAllDevices.Checked Then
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
        _anySelected = False
        Me._deviceSelection.Clear()
        ' With "all devices" ticked, DeviceSelection stays empty while AnySelected is True.
        ' Callers must read that pair as "every device".
        If Not Me.CheckBoxAllDevices.Checked Then
            For Each dr As ListViewItem In Me.ListViewDrives.Items

                If dr.Checked Then
                    _deviceSelection.Add(dr.SubItems(1).Text.Trim.ToLower)
                    _anySelected = True
                End If
            Next
        Else
            _anySelected = True
        End If
        Me.Close()
    End Sub

    Public ReadOnly Property DeviceSelection() As StringCollection
        Get
            Return Me._deviceSelection
        End Get
    End Property

    Public ReadOnly Property AnySelected() As Boolean
        Get
            Return _anySelected
        End Get
    End Property

    Private Sub LinkLabelSelectAll_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelSelectAll.LinkClicked
        For Each l As ListViewItem In Me.ListViewDrives.Items
            l.Checked = True
        Next
    End Sub

    Private Sub LinkLabelSelectNone_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelSelectNone.LinkClicked
        For Each l As ListViewItem In Me.ListViewDrives.Items
            l.Checked = False
        Next
    End Sub
End Class
