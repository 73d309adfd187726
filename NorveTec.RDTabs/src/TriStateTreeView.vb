' Tree view whose nodes show a check state (unchecked, checked, indeterminate or disabled) as
' their image, so each node's ImageIndex also stores that state. Clicking a node's icon, or
' pressing space on the selected node, toggles it. The new state then goes down to every
' non-disabled descendant, and each ancestor is recomputed from its children. Every change passes
' through one setter that raises the standard BeforeCheck and AfterCheck events.
Imports System.Runtime.InteropServices

Public Class TriStateTreeView
    Inherits TreeView
    ' tristate support
    Public Enum TriState
        Unchecked = 0
        Checked = 1
        Indeterminate = 2
        Disabled = 3
    End Enum

    ''' <summary>
    ''' Images are added in enum order, so a TriState value used as an index picks its own picture;
    ''' default index 0 makes nodes without their own index look unchecked.
    ''' </summary>
    Public Sub New()
        Me.ImageList = New ImageList
        Me.ImageList.Images.Add(My.Resources.Tristate_unchecked)
        Me.ImageList.Images.Add(My.Resources.Tristate_checked)
        Me.ImageList.Images.Add(My.Resources.Tristate_indeterminate)
        Me.ImageList.Images.Add(My.Resources.Tristate_None)
        Me.ImageIndex = 0
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)

        ' determine if click is on item icon
        Dim hti As New TV_HITTESTINFO
        ' The hit test uses the current cursor position in client coordinates, and the returned
        ' flags limit toggling to clicks on the icon rather than the label.
        hti.pt = PointToClient(Control.MousePosition)
        SendMessage(Me.Handle, TVM_HITTEST, 0, hti)
        If (hti.flags And TVHT_Flags.TVHT_ONITEMICON) = TVHT_Flags.TVHT_ONITEMICON Then
            Dim tn As TreeNode = Me.GetNodeAt(hti.pt)
            If tn IsNot Nothing AndAlso Not Me.GetTristate(tn) = TriState.Disabled Then
                ChangeNodeState(tn)
            End If
        End If
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)

        If e.KeyCode = Keys.Space AndAlso Not Me.SelectedNode Is Nothing AndAlso Not Me.GetTristate(Me.SelectedNode) = TriState.Disabled Then
            ChangeNodeState(Me.SelectedNode)
        End If
    End Sub

    Protected Sub ChangeNodeState(ByVal n As TreeNode)
        If n Is Nothing Then Return

        Me.BeginUpdate()

        ' Unchecked or unset (-1) becomes Checked, while Checked and Indeterminate both become
        ' Unchecked, so clicking a partly checked node clears its subtree.
        If n.ImageIndex = 0 OrElse n.ImageIndex < 0 Then
            CheckNode(n, TriState.Checked)
        Else
            CheckNode(n, TriState.Unchecked)
        End If

        ChangeParent(n.Parent)

        Me.EndUpdate()
    End Sub

    ''' <summary>
    ''' A parent's state comes from its direct children, ignoring disabled ones: one Checked and one
    ''' Unchecked child gives Indeterminate, and no children or only disabled ones gives Unchecked.
    ''' </summary>
    Private Sub ChangeParent(ByVal n As TreeNode)
        If n Is Nothing Then Return

        Dim hasUnchecked As Boolean = False
        Dim hasChecked As Boolean = False
        Dim hasIndeterminate As Boolean = False

        For Each cn As TreeNode In n.Nodes
            If Me.GetTristate(cn) = TriState.Unchecked Then
                hasUnchecked = True
            ElseIf Me.GetTristate(cn) = TriState.Checked Then
                hasChecked = True
            ElseIf Me.GetTristate(cn) = TriState.Indeterminate Then
                hasIndeterminate = True
            End If
        Next

        Dim TriStateStatus As TriState

        If hasIndeterminate OrElse (hasUnchecked AndAlso hasChecked) Then
            TriStateStatus = TriState.Indeterminate
        ElseIf hasChecked Then
            TriStateStatus = TriState.Checked
        Else
            TriStateStatus = TriState.Unchecked
        End If

        ' Climbing stops at the root or when a BeforeCheck handler cancels this node.
        If InternalSetChecked(n, TriStateStatus) Then
            ChangeParent(n.Parent)
        End If
    End Sub

    ''' <summary>
    ''' A disabled child is skipped together with its whole subtree, and a cancelled set on one node
    ''' does not stop the descent into its children.
    ''' </summary>
    Private Sub CheckNode(ByVal n As TreeNode, ByVal s As TriState)
        InternalSetChecked(n, s)

        For Each cn As TreeNode In n.Nodes
            If Not Me.GetTristate(cn) = TriState.Disabled Then
                CheckNode(cn, s)
            End If
        Next
    End Sub

    Private Function InternalSetChecked(ByVal n As TreeNode, ByVal s As TriState) As Boolean
        ' fire before check event - can cancel
        Dim e As New TreeViewCancelEventArgs(n, False, TreeViewAction.Unknown)
        ' Handlers receive a cancellable event, and setting Cancel leaves the node's image and
        ' state unchanged.
        OnBeforeCheck(e)
        If e.Cancel Then Return False

        n.ImageIndex = s
        n.SelectedImageIndex = s

        OnAfterCheck(New TreeViewEventArgs(n, TreeViewAction.Unknown))
        Return True
    End Function

    ''' <summary>
    ''' Any index outside 1 to 3, including -1, reads as Unchecked.
    ''' </summary>
    Public Function GetTristate(ByVal n As TreeNode) As TriState
        Select Case n.ImageIndex
            Case TriState.Checked
                Return TriState.Checked
            Case TriState.Indeterminate
                Return TriState.Indeterminate
            Case TriState.Disabled
                Return TriState.Disabled
            Case Else
                Return TriState.Unchecked
        End Select
    End Function

    Public Overloads Sub SetTristate(ByVal n As TreeNode, ByVal s As TriState)
        ' If this first set is cancelled nothing else changes; otherwise descendants take s and
        ' ancestors are recomputed.
        If InternalSetChecked(n, s) Then
            CheckNode(n, s)
            ChangeParent(n.Parent)
        End If
    End Sub

    <Flags()> _
    Public Enum TVHT_Flags As UInteger
        TVHT_ABOVE = &H100
        TVHT_BELOW = &H200
        TVHT_NOWHERE = &H1
        ''' <summary>
        ''' &amp;H46 is ONITEMICON, ONITEMLABEL and ONITEMSTATEICON combined (&amp;H2 Or &amp;H4 Or
        ''' &amp;H40).
        ''' </summary>
        TVHT_ONITEM = &H46
        TVHT_ONITEMBUTTON = &H10
        TVHT_ONITEMICON = &H2
        TVHT_ONITEMINDENT = &H8
        TVHT_ONITEMLABEL = &H4
        TVHT_ONITEMRIGHT = &H20
        TVHT_ONITEMSTATEICON = &H40
        TVHT_TORIGHT = &H400
        TVHT_TOLEFT = &H800
    End Enum

    ''' <summary>
    ''' Sequential layout matches the native hit-test structure: pt goes in, and flags and hItem
    ''' come back.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure TV_HITTESTINFO
        Public pt As Point
        Public flags As TVHT_Flags
        Public hItem As IntPtr
    End Structure

    Public Const TVM_HITTEST As UInt32 = &H1111

    ''' <summary>
    ''' Passing lParam ByRef hands over the structure's address, so the control can write flags and
    ''' hItem back into it.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As UInt32, ByVal wParam As UInt32, ByRef lParam As TV_HITTESTINFO) As IntPtr
    End Function

End Class
