Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public Class SystemMenuExtender

    ''' <summary>
    ''' Indicates from which end of the menu to begin counting.
    ''' </summary>
    Public Enum CountFrom
        ''' <summary>
        ''' Start Counting from the top. Top Index = 0, Second Row = 1, and so on.
        ''' </summary>
        Top = 0
        ''' <summary>
        ''' Start counting from the bottom (i.e. second item in bottom group = 1).
        ''' </summary>
        Bottom = 1
    End Enum

    Private Const WM_SYSCOMMAND As Integer = &H112 'Window Message System Command
    Private Const MF_SEPARATOR = &H800 'Menu Seperator                         
    Private Const MF_BYPOSITION = &H400 'Add menu based on existing index number
    Private Const MF_STRING = &H0 'Windows 32 String
    ''' <summary>
    ''' IDs for added items start here and rise by one per item. They are unique only within one
    ''' extender, so two extenders on one window would hand out the same IDs.
    ''' </summary>
    Private Const MENU_START_INDEX = 1069 'Start index for sequencing newly added menu items 

    Private _menuDelegates As New List(Of SystemMenuDelegateMap)
    Private _curIndex As Object = MENU_START_INDEX

    Private Class SystemMenuDelegateMap
        Public index As Integer = 0
        Public del As SystemMenuDelegate = Nothing
    End Class

    <DllImport("user32.dll", CallingConvention:=CallingConvention.StdCall)>
    Private Shared Function GetSystemMenu(hWnd As IntPtr, bRevert As Boolean) As IntPtr
    End Function

    <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function InsertMenu(hMenu As IntPtr,
        uPosition As Integer, uFlags As Integer, uIDNewItem As Integer, <MarshalAs(UnmanagedType.LPTStr)> lpNewItem As String) As Boolean
    End Function

    <DllImport("user32.dll")>
    Private Shared Function GetMenuItemCount(ByVal hMenu As IntPtr) As Integer
    End Function

    Public Delegate Sub SystemMenuDelegate()
    'This adds a menu that is accessed by a right click or alt+spacebar

    ''' <summary>
    ''' Adds a submenu item to the system menu.
    ''' </summary>
    ''' <param name="handle">Handle to window to add item to.</param>
    ''' <param name="title">Title to display to user.</param>
    ''' <param name="del">Delegate to call when notification occurs.</param>
    ''' <param name="offset">Offset from the top of the list. Start Counting from the top. Top Index = 0, Second Row = 1, and so on.</param>
    Public Function AddMenuToTop(handle As IntPtr, title As String, del As SystemMenuDelegate, Optional offset As Integer = 0) As Integer
        ' Passing False gets the window's own system menu for changes rather than restoring the
        ' default one.
        Dim sysMenuHandle As IntPtr = GetSystemMenu(handle, False)

        If (sysMenuHandle <> IntPtr.Zero) Then
            Dim newMenu As New SystemMenuDelegateMap
            newMenu.del = del
            ' An ID is used up and its delegate kept only when the menu handle was found. Entries
            ' are never removed from the list.
            newMenu.index = CInt(_curIndex)
            _curIndex += 1
            _menuDelegates.Add(newMenu)

            Dim count As Integer = GetMenuItemCount(sysMenuHandle)

            ' Offsets past the end are capped so the item is appended. With 7 items, offset 10
            ' inserts at position 7.
            If (offset > count) Then
                offset = count
            End If

            ' MF_BYPOSITION makes offset a zero-based position. The ID is what WM_SYSCOMMAND later
            ' reports in WParam.
            InsertMenu(sysMenuHandle, offset, MF_BYPOSITION, newMenu.index, title)
        End If

        Return -1
    End Function

    ''' <summary>
    ''' Adds a submenu item to the system menu, counting from the bottom.
    ''' </summary>
    ''' <param name="handle">Handle to window to add item to.</param>
    ''' <param name="title">Title to display to user.</param>
    ''' <param name="del">Delegate to call when notification occurs.</param>
    ''' <param name="offset">Offset from the bottom of the list. Start counting from the bottom (i.e. second item in bottom group = 1).</param>
    Public Function AddMenuToBottom(handle As IntPtr, title As String, del As SystemMenuDelegate, Optional offset As Integer = 0) As Integer
        Dim sysMenuHandle As IntPtr = GetSystemMenu(handle, False)

        If (sysMenuHandle <> IntPtr.Zero) Then
            Dim newMenu As New SystemMenuDelegateMap
            newMenu.del = del
            newMenu.index = CInt(_curIndex)
            _curIndex += 1
            _menuDelegates.Add(newMenu)

            ' Counts back from the end. With 7 items, offset 0 appends, offset 1 inserts before
            ' the last item, and offsets of 7 or more go to the top.
            offset = GetMenuItemCount(sysMenuHandle) - offset

            If offset <= 0 Then
                offset = 0
            End If

            InsertMenu(sysMenuHandle, offset, MF_BYPOSITION, newMenu.index, title)
        End If

        Return -1
    End Function

    ''' <summary>
    ''' Must be called from the owning form's WndProc. Only the first delegate whose ID matches
    ''' runs, and the message is left unchanged for the caller to pass on.
    ''' </summary>
    Public Sub ProcessWndProc(ByRef m As Message)
        If m.Msg = WM_SYSCOMMAND Then
            For Each item As SystemMenuDelegateMap In _menuDelegates
                If item.index = m.WParam.ToInt32() Then
                    item.del()
                    Return
                End If
            Next
        End If
    End Sub

End Class
