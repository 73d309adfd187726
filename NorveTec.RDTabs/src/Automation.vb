' Exposes the tab panel manager to the PowerShell automation base class by overriding its stub
' methods. Each stub either moves itself onto the manager's UI thread or does the work on that
' thread. Setters and actions test InvokeRequired and, when called from another thread, call
' themselves again through a matching private delegate passed to Control.Invoke, which blocks
' until the work is done. Getters always go through Invoke to a private worker and cast the boxed
' result back. The manager given to the constructor is the only shared state, and every
' window-targeting method finds its target the same way, through an ActiveWindowClass built at
' call time.
Imports NorveTec.RDTabs.PowerShell.Enumerations
Imports NorveTec.RDTabs.PowerShell

Public Class Automation : Inherits NorveTec.RDTabs.PowerShell.AutomationBase

	''' <summary>
	''' Set once by the constructor. Every stub reads or changes this manager's pages and windows,
	''' and its Invoke moves every call onto the thread that owns those forms.
	''' </summary>
	Private _manager As RDTabPanelManager

	Public Sub New(ByVal manager As RDTabPanelManager)
		_manager = manager
	End Sub

	''' <summary>
	''' Has the same signature as the stub, so the stub can wrap itself in this delegate and run
	''' again on the UI thread.
	''' </summary>
	Private Delegate Function GetDefaultConnectionPropertiesDelegate() As RDTabs.ConnectionProperties.RDPConnectionProperties
	''' <summary>
	''' Returns a new RDPConnectionProperties built from the favorites' default connection on each
	''' call, not the stored default object itself. Off the UI thread, the object built there comes
	''' back boxed from Invoke and is cast back.
	''' </summary>
	Protected Overrides Function GetDefaultConnectionPropertiesStub() As RDTabs.ConnectionProperties.RDPConnectionProperties
		Dim props As RDTabs.ConnectionProperties.RDPConnectionProperties
		If _manager.InvokeRequired Then
			Dim deleg As New GetDefaultConnectionPropertiesDelegate(AddressOf Me.GetDefaultConnectionPropertiesStub)
			props = CType(_manager.Invoke(deleg), RDTabs.ConnectionProperties.RDPConnectionProperties)
		Else
			props = New RDTabs.ConnectionProperties.RDPConnectionProperties(RDTabs.AppSettings.Favorites.DefaultConnection)
		End If
		Return props
	End Function

	''' <summary>
	''' May execute in other threads.
	''' </summary>
	Private Delegate Sub CreateRDPTabDelegate(ByVal absoluteTabPaneLocation As TabPaneAbsoluteLocation, ByVal relativeTabPaneLocation As TabPaneRelativeLocation, ByVal curRdpProperties As RDTabs.ConnectionProperties.RDPConnectionProperties, ByVal autoConnect As Boolean)
	''' <summary>
	''' Works in three steps. It picks a page group from the absolute location, uses the default
	''' connection properties when the caller passes none, then places a new tab relative to that
	''' group. Example: ActiveTabPane with ToTheRight, when the active page sits in group G, creates
	''' a page with no group and has G open a new pane to its right holding that page.
	''' </summary>
	Protected Overrides Sub CreateRDPTabStub(ByVal absoluteTabPaneLocation As TabPaneAbsoluteLocation, ByVal relativeTabPaneLocation As TabPaneRelativeLocation, ByVal curRdpProperties As RDTabs.ConnectionProperties.RDPConnectionProperties, ByVal autoConnect As Boolean)
		If _manager.InvokeRequired Then
			Dim deleg As New CreateRDPTabDelegate(AddressOf Me.CreateRDPTabStub)
			' The arguments are boxed in declared order to match the delegate. Control.Invoke
			' passes exceptions thrown below back to the calling thread, so a script sees the
			' PowerShellAutomationRuntimeException messages.
			_manager.Invoke(deleg, New Object() {absoluteTabPaneLocation, relativeTabPaneLocation, curRdpProperties, autoConnect})
		Else
			Dim tempPG As TabPanel.PageGroup = Nothing
			Dim newRDP As RDTabs.ConnectionProperties.RDPConnectionProperties = Nothing

			Select Case absoluteTabPaneLocation
				Case TabPaneAbsoluteLocation.FirstTabPane
					tempPG = _manager.FindFirstPageGroup()
				Case TabPaneAbsoluteLocation.ActiveTabPane
					' The active page's group is used, so the new tab follows whichever pane has
					' focus. With no tab open, the first pane is used, as for the menu's new tab.
					If _manager.ActivePage IsNot Nothing Then
						tempPG = _manager.ActivePage.MyParentPageGroup
					Else
						tempPG = _manager.FindFirstPageGroup()
					End If
				Case Else
					Throw New PowerShellAutomationRuntimeException("Invalid value for TabPaneAbsoluteLocation.")
			End Select

			' The pane lookup runs before the relative location is checked, so even a Detached
			' request fails here when no group is found.
			If tempPG Is Nothing Then
				Throw New PowerShellAutomationRuntimeException("Unable to locate Tab Window.  This error should not be encountered unless you are somehow executing a script while RD Tabs itself is terminating.  If this is not the case, please inform the developer on how to reproduce this error.")
			End If


			' These two checks leave newRDP as the caller's own object when one is given.
			' Otherwise it is a new object built from the default favorites connection, the same
			' value GetDefaultConnectionPropertiesStub returns.
			If Not curRdpProperties Is Nothing Then
				newRDP = curRdpProperties
			End If

			If newRDP Is Nothing Then
				newRDP = New RDTabs.ConnectionProperties.RDPConnectionProperties(RDTabs.AppSettings.Favorites.DefaultConnection)
			End If


			Select Case relativeTabPaneLocation
				Case TabPaneRelativeLocation.InCurrentTabPane
					' InCurrentTabPane adds the tab to the existing pane without making a new one.
					_manager.CreateTab(tempPG, False, newRDP, autoConnect, False, True)
				Case TabPaneRelativeLocation.Below
					' Each directional case creates the page with Nothing for the group and True
					' for the fifth argument. It then hands the page to tempPG, whose
					' NewTabAndPane method for that side puts it in a new pane next to the group.
					Dim tempPage As TabPanel.Page = _manager.CreateTab(Nothing, False, newRDP, autoConnect, True, True)
					tempPG.NewTabAndPaneBelow(tempPage)
				Case TabPaneRelativeLocation.Above
					Dim tempPage As TabPanel.Page = _manager.CreateTab(Nothing, False, newRDP, autoConnect, True, True)
					tempPG.NewTabAndPaneAbove(tempPage)
				Case TabPaneRelativeLocation.ToTheRight
					Dim tempPage As TabPanel.Page = _manager.CreateTab(Nothing, False, newRDP, autoConnect, True, True)
					tempPG.NewTabAndPaneToTheRight(tempPage)
				Case TabPaneRelativeLocation.ToTheLeft
					Dim tempPage As TabPanel.Page = _manager.CreateTab(Nothing, False, newRDP, autoConnect, True, True)
					tempPG.NewTabAndPaneToTheLeft(tempPage)
				Case TabPaneRelativeLocation.Detached
					' Detached does not use tempPG. The manager opens the new tab as a floating
					' tab instead of adding it to any pane.
					_manager.CreateNewFloatingTab(newRDP, autoConnect, True)
				Case Else
					Throw New PowerShellAutomationRuntimeException("Invalid value for TabPaneRelativeLocation.")
			End Select
		End If
	End Sub

	''' <summary>
	''' May execute in other threads.
	''' </summary>
	Private Delegate Sub NoArgumentSubDelegate()
	Private Delegate Sub SingleArgumentStringSubDelegate(ByVal x As String)
	''' <summary>
	''' Used by SetActiveTabIndexStub to send its index across to the UI thread.
	''' </summary>
	Private Delegate Sub SingleArgumentIntSubDelegate(ByVal x As Integer)
	''' <summary>
	''' This stub and the focus and navigation stubs after it share one shape: run again on the UI
	''' thread if needed, then make a single manager call.
	''' </summary>
	Protected Overrides Sub NextTabStub()
		If _manager.InvokeRequired Then
			Dim deleg As New NoArgumentSubDelegate(AddressOf Me.NextTabStub)
			_manager.Invoke(deleg)
		Else
			_manager.MoveToNextTab()
		End If
	End Sub
	Protected Overrides Sub PreviousTabStub()
		If _manager.InvokeRequired Then
			Dim deleg As New NoArgumentSubDelegate(AddressOf Me.PreviousTabStub)
			_manager.Invoke(deleg)
		Else
			_manager.MoveToPreviousTab()
		End If
	End Sub
	Protected Overrides Sub NextDetachedTabStub()
		If _manager.InvokeRequired Then
			Dim deleg As New NoArgumentSubDelegate(AddressOf Me.NextDetachedTabStub)
			_manager.Invoke(deleg)
		Else
			_manager.MoveToNextFloatingTab()
		End If
	End Sub
	Protected Overrides Sub PreviousDetachedTabStub()
		If _manager.InvokeRequired Then
			Dim deleg As New NoArgumentSubDelegate(AddressOf Me.PreviousDetachedTabStub)
			_manager.Invoke(deleg)
		Else
			_manager.MoveToPreviousFloatingTab()
		End If
	End Sub
	Protected Overrides Sub SetFocusToDetachedTabsStub()
		If _manager.InvokeRequired Then
			Dim deleg As New NoArgumentSubDelegate(AddressOf Me.SetFocusToDetachedTabsStub)
			_manager.Invoke(deleg)
		Else
			_manager.SetFocusToFloatingTabs()
		End If
	End Sub
	Protected Overrides Sub SetFocusToTabWindowsStub()
		If _manager.InvokeRequired Then
			Dim deleg As New NoArgumentSubDelegate(AddressOf Me.SetFocusToTabWindowsStub)
			_manager.Invoke(deleg)
		Else
			_manager.SetFocusToDockedTabs()
		End If
	End Sub
	Protected Overrides Sub NextTabPaneStub()
		If _manager.InvokeRequired Then
			Dim deleg As New NoArgumentSubDelegate(AddressOf Me.NextTabPaneStub)
			_manager.Invoke(deleg)
		Else
			_manager.MoveToNextTabPane()
		End If
	End Sub
	Protected Overrides Sub PreviousTabPaneStub()
		If _manager.InvokeRequired Then
			Dim deleg As New NoArgumentSubDelegate(AddressOf Me.PreviousTabPaneStub)
			_manager.Invoke(deleg)
		Else
			_manager.MoveToPreviousTabPane()
		End If
	End Sub
	''' <summary>
	''' Looks through the pages of the active page's own group and activates the first one whose
	''' GetRealIndex equals index. Example: with index 2, the page whose GetRealIndex returns 2 is
	''' activated, wherever it sits in the Pages enumeration. If nothing matches, or there is no
	''' active page or group, the selection stays as it is and no error is raised.
	''' </summary>
	Protected Overrides Sub SetActiveTabIndexStub(index As Integer)
		If _manager.InvokeRequired Then
			Dim deleg As New SingleArgumentIntSubDelegate(AddressOf Me.SetActiveTabIndexStub)
			_manager.Invoke(deleg, New Object() {index})
		Else
			Dim tempPage As TabPanel.Page = _manager.ActivePage
			If tempPage IsNot Nothing AndAlso tempPage.MyParentPageGroup IsNot Nothing AndAlso tempPage.MyParentPageGroup.Pages IsNot Nothing Then
				For Each p As TabPanel.Page In tempPage.MyParentPageGroup.Pages
					If tempPage.MyParentPageGroup.GetRealIndex(p) = index Then
						p.SetMeAsActivePage()
						Exit For
					End If
				Next
			End If
		End If
	End Sub

	Private Delegate Function NoArgumentFunctionIntegerDelegate() As Integer
	''' <summary>
	''' Calls Invoke without checking InvokeRequired. On the UI thread, Control.Invoke simply runs
	''' the worker in place. The boxed Integer is unboxed with CInt into the ByRef argument.
	''' </summary>
	Protected Overrides Sub GetActiveTabIndexStub(ByRef index As Integer)
		Dim deleg As New NoArgumentFunctionIntegerDelegate(AddressOf Me.GetActiveTabIndexStubWorker)
		index = CInt(_manager.Invoke(deleg))
	End Sub

	''' <summary>
	''' Uses the same GetRealIndex numbering that SetActiveTabIndexStub matches against, so a value
	''' read here and passed back selects the same page. With no active page or group, the function
	''' ends without a Return and VB gives the Integer default, 0.
	''' </summary>
	Private Function GetActiveTabIndexStubWorker() As Integer
		Dim tempPage As TabPanel.Page = _manager.ActivePage
		If tempPage IsNot Nothing AndAlso tempPage.MyParentPageGroup IsNot Nothing Then
			Return tempPage.MyParentPageGroup.GetRealIndex(tempPage)
		End If
	End Function

	''' <summary>
	''' Follows the same always-Invoke pattern as GetActiveTabIndexStub. The count comes from the
	''' manager's ActivePanePageCount.
	''' </summary>
	Protected Overrides Sub GetActiveTabPaneTabCountStub(ByRef count As Integer)
		Dim deleg As New NoArgumentFunctionIntegerDelegate(AddressOf Me.GetActiveTabPaneTabCountWorker)
		count = CInt(_manager.Invoke(deleg))
	End Sub

	Private Function GetActiveTabPaneTabCountWorker() As Integer
		Return _manager.ActivePanePageCount()
	End Function

	Private Delegate Function GetWindowStateDelegate(ByVal window As Enumerations.TargetWindow) As Enumerations.WindowState
	Protected Overrides Sub GetWindowStateStub(window As Enumerations.TargetWindow, ByRef state As Enumerations.WindowState)
		Dim deleg As New GetWindowStateDelegate(AddressOf Me.GetwindowStateWorker)
		state = CType(_manager.Invoke(deleg, New Object() {window}), Enumerations.WindowState)
	End Sub

	''' <summary>
	''' Turns the target into a floating flag, finds the active window, and converts that form's
	''' border style and WindowState into the automation enum. A borderless form
	''' (FormBorderStyle.None) counts as FullScreen, and this is checked before WindowState, so a
	''' borderless maximized form reports FullScreen. Example: a bordered main form with WindowState
	''' Maximized reports Maximized.
	''' </summary>
	Private Function GetwindowStateWorker(ByVal window As Enumerations.TargetWindow) As Enumerations.WindowState
		Dim isFloatingFlag As Boolean = False
		Dim tempAwc As New ActiveWindowClass(_manager)
		Select Case window
			Case TargetWindow.MainWindow
				isFloatingFlag = False
			Case TargetWindow.ActiveWindow
				isFloatingFlag = True
		End Select

		' An ActiveWindow request falls back to the main form when the main form is active. Any
		' other TargetWindow value leaves the flag False and also targets the main form.
		If Not isFloatingFlag OrElse tempAwc.IsMain Then
			' When there is no main form reference, the state is reported as Minimized instead of
			' raising an error.
			If My.Application.MainFormReference Is Nothing Then
				Return Enumerations.WindowState.Minimized
			End If

			If My.Application.MainFormReference.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None Then
				Return Enumerations.WindowState.FullScreen
			Else
				If My.Application.MainFormReference.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
					Return Enumerations.WindowState.Maximized
				ElseIf My.Application.MainFormReference.WindowState = System.Windows.Forms.FormWindowState.Normal Then
					Return Enumerations.WindowState.Normal
				Else
					Dim temp As System.Windows.Forms.FormWindowState = My.Application.MainFormReference.WindowState
					' NOTE: have to use this complex routine because Form.WindowState never seems to return Minimized.
					Return Enumerations.WindowState.Minimized
				End If
			End If
		ElseIf isFloatingFlag AndAlso tempAwc.IsFloatingPanel Then
			If tempAwc.ActiveFloatingPanel Is Nothing Then
				Return Enumerations.WindowState.Minimized
			End If

			If tempAwc.ActiveFloatingPanel.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None Then
				Return Enumerations.WindowState.FullScreen
			Else
				If tempAwc.ActiveFloatingPanel.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
					Return Enumerations.WindowState.Maximized
				ElseIf tempAwc.ActiveFloatingPanel.WindowState = System.Windows.Forms.FormWindowState.Normal Then
					Return Enumerations.WindowState.Normal
				Else
					Dim temp As System.Windows.Forms.FormWindowState = tempAwc.ActiveFloatingPanel.WindowState
					' NOTE: have to use this complex routine because Form.WindowState never seems to return Minimized.
					Return Enumerations.WindowState.Minimized
				End If
			End If
		ElseIf isFloatingFlag AndAlso tempAwc.IsFloatingTab Then
			If tempAwc.ActiveFloatingTab Is Nothing Then
				Return Enumerations.WindowState.Minimized
			End If

			If tempAwc.ActiveFloatingTab.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
				Return Enumerations.WindowState.Maximized
			ElseIf tempAwc.ActiveFloatingTab.WindowState = System.Windows.Forms.FormWindowState.Normal Then
				Return Enumerations.WindowState.Normal
			Else
				Dim temp As System.Windows.Forms.FormWindowState = tempAwc.ActiveFloatingTab.WindowState
				' NOTE: have to use this complex routine because Form.WindowState never seems to return Minimized.
				Return Enumerations.WindowState.Minimized
			End If
		Else
			' Reached when ActiveWindow is requested but the active window is none of the main
			' form, a floating panel or a floating tab.
			Return Enumerations.WindowState.Minimized
		End If
	End Function

	Private Delegate Sub SetWindowStateDelegate(ByVal window As Enumerations.TargetWindow, ByVal state As Enumerations.WindowState)
	''' <summary>
	''' Does the reverse of GetwindowStateWorker and finds its target the same way. Full screen is
	''' entered with the form's FullScreen(True) and left with FullScreen(False). WindowState is
	''' changed only after leaving full screen, so the getter, which tests the border first, reports
	''' the new state. An ActiveWindow target that matches no window is silently ignored.
	''' </summary>
	Protected Overrides Sub SetWindowStateStub(window As Enumerations.TargetWindow, state As Enumerations.WindowState)
		If _manager.InvokeRequired Then
			Dim deleg As New SetWindowStateDelegate(AddressOf Me.SetWindowStateStub)
			_manager.Invoke(deleg, New Object() {window, state})
		Else
			Dim isFloatingFlag As Boolean = False
			Dim tempAwc As New ActiveWindowClass(_manager)
			Select Case window
				Case TargetWindow.MainWindow
					isFloatingFlag = False
				Case TargetWindow.ActiveWindow
					isFloatingFlag = True
			End Select

			If Not isFloatingFlag OrElse tempAwc.IsMain Then
				' When there is no main form reference, nothing changes and no error is raised.
				If My.Application.MainFormReference IsNot Nothing Then
					If state = Enumerations.WindowState.FullScreen Then
						' Switches only when the form still has a border, so asking for FullScreen
						' again does nothing.
						If My.Application.MainFormReference.FormBorderStyle <> System.Windows.Forms.FormBorderStyle.None Then
							My.Application.MainFormReference.FullScreen(True)
						End If
					ElseIf state = Enumerations.WindowState.Maximized Then
						' Leaves full screen before maximizing. Otherwise the form would stay
						' borderless and GetwindowStateWorker would keep reporting FullScreen.
						If My.Application.MainFormReference.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None Then
							My.Application.MainFormReference.FullScreen(False)
						End If
						My.Application.MainFormReference.WindowState = System.Windows.Forms.FormWindowState.Maximized
					ElseIf state = Enumerations.WindowState.Normal Then
						If My.Application.MainFormReference.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None Then
							My.Application.MainFormReference.FullScreen(False)
						End If
						My.Application.MainFormReference.WindowState = System.Windows.Forms.FormWindowState.Normal
					ElseIf state = Enumerations.WindowState.Minimized Then
						' Minimized minimizes the form. GetWindowState reports it as Minimized
						' again because any state other than Maximized or Normal maps there.
						My.Application.MainFormReference.WindowState = System.Windows.Forms.FormWindowState.Minimized
					End If
				End If
			ElseIf isFloatingFlag AndAlso tempAwc.IsFloatingPanel Then
				' A floating panel follows the same full screen rules as the main form.
				If tempAwc.ActiveFloatingPanel IsNot Nothing Then
					If state = Enumerations.WindowState.FullScreen Then
						If tempAwc.ActiveFloatingPanel.FormBorderStyle <> System.Windows.Forms.FormBorderStyle.None Then
							tempAwc.ActiveFloatingPanel.FullScreen(True)
						End If
					ElseIf state = Enumerations.WindowState.Maximized Then
						If tempAwc.ActiveFloatingPanel.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None Then
							tempAwc.ActiveFloatingPanel.FullScreen(False)
						End If
						tempAwc.ActiveFloatingPanel.WindowState = System.Windows.Forms.FormWindowState.Maximized
					ElseIf state = Enumerations.WindowState.Normal Then
						If tempAwc.ActiveFloatingPanel.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None Then
							tempAwc.ActiveFloatingPanel.FullScreen(False)
						End If
						tempAwc.ActiveFloatingPanel.WindowState = System.Windows.Forms.FormWindowState.Normal
					ElseIf state = Enumerations.WindowState.Minimized Then
						tempAwc.ActiveFloatingPanel.WindowState = System.Windows.Forms.FormWindowState.Minimized
					End If
				End If
			ElseIf isFloatingFlag AndAlso tempAwc.IsFloatingTab Then
				If tempAwc.ActiveFloatingTab IsNot Nothing Then
					If state = Enumerations.WindowState.FullScreen Then
						' Floating tabs have no full screen mode here, so the request is refused
						' with an exception that reaches the script through Invoke.
						Throw New PowerShellAutomationRuntimeException("Floating tabs cannot be set to a Full Screen window state.")
					ElseIf state = Enumerations.WindowState.Maximized Then
						tempAwc.ActiveFloatingTab.WindowState = System.Windows.Forms.FormWindowState.Maximized
					ElseIf state = Enumerations.WindowState.Normal Then
						tempAwc.ActiveFloatingTab.WindowState = System.Windows.Forms.FormWindowState.Normal
					ElseIf state = Enumerations.WindowState.Minimized Then
						tempAwc.ActiveFloatingTab.WindowState = System.Windows.Forms.FormWindowState.Minimized
					End If
				End If
			End If
		End If
	End Sub

	Private Delegate Function GetWindowRectangleDelegate(window As Enumerations.TargetWindow) As Rectangle
	Protected Overrides Sub GetWindowRectangleStub(window As Enumerations.TargetWindow, ByRef rect As Rectangle)
		Dim deleg As New GetWindowRectangleDelegate(AddressOf Me.GetWindowRectangleWorker)
		rect = CType(_manager.Invoke(deleg, New Object() {window}), Rectangle)
	End Sub

	''' <summary>
	''' Finds the target the same way as the window state worker and returns its Bounds. When
	''' ActiveWindow matches no known window, Return Nothing gives the default Rectangle value.
	''' </summary>
	Private Function GetWindowRectangleWorker(ByVal window As Enumerations.TargetWindow) As Rectangle
		Dim isFloatingFlag As Boolean = False
		Dim tempAwc As New ActiveWindowClass(_manager)
		Select Case window
			Case TargetWindow.MainWindow
				isFloatingFlag = False
			Case TargetWindow.ActiveWindow
				isFloatingFlag = True
		End Select

		If Not isFloatingFlag OrElse tempAwc.IsMain Then
			Return My.Application.MainFormReference.Bounds
		ElseIf isFloatingFlag AndAlso tempAwc.IsFloatingPanel Then
			Return tempAwc.ActiveFloatingPanel.Bounds
		ElseIf isFloatingFlag AndAlso tempAwc.IsFloatingTab Then
			Return tempAwc.ActiveFloatingTab.Bounds
		Else
			Return Nothing
		End If
	End Function

	Private Delegate Sub SetWindowRectangleDelegate(ByVal window As Enumerations.TargetWindow, ByVal rect As Rectangle)
	''' <summary>
	''' Assigns the given rectangle to the target window's Bounds, changing position and size in one
	''' step. An ActiveWindow target that matches no known window is left alone.
	''' </summary>
	Protected Overrides Sub SetWindowRectangleStub(window As Enumerations.TargetWindow, rect As Rectangle)
		If _manager.InvokeRequired Then
			Dim deleg As New SetWindowRectangleDelegate(AddressOf Me.SetWindowRectangleStub)
			_manager.Invoke(deleg, New Object() {window, rect})
		Else
			Dim isFloatingFlag As Boolean = False
			Dim tempAwc As New ActiveWindowClass(_manager)
			Select Case window
				Case TargetWindow.MainWindow
					isFloatingFlag = False
				Case TargetWindow.ActiveWindow
					isFloatingFlag = True
			End Select

			If Not isFloatingFlag OrElse tempAwc.IsMain Then
				My.Application.MainFormReference.Bounds = rect
			ElseIf isFloatingFlag AndAlso tempAwc.IsFloatingPanel Then
				tempAwc.ActiveFloatingPanel.Bounds = rect
			ElseIf isFloatingFlag AndAlso tempAwc.IsFloatingTab Then
				tempAwc.ActiveFloatingTab.Bounds = rect
			End If
		End If
	End Sub

	Private Delegate Function GetWindowHandleDelegate(ByVal window As Enumerations.TargetWindow) As IntPtr
	Protected Overrides Sub GetWindowHandleStub(window As Enumerations.TargetWindow, ByRef handle As IntPtr)
		Dim deleg As New GetWindowHandleDelegate(AddressOf Me.GetWindowHandleWorker)
		handle = CType(_manager.Invoke(deleg, New Object() {window}), IntPtr)
	End Sub

	''' <summary>
	''' Returns the Win32 handle of the target form. Return Nothing for an unmatched ActiveWindow
	''' target gives IntPtr.Zero.
	''' </summary>
	Private Function GetWindowHandleWorker(ByVal window As Enumerations.TargetWindow) As IntPtr
		Dim isFloatingFlag As Boolean = False
		Dim tempAwc As New ActiveWindowClass(_manager)
		Select Case window
			Case TargetWindow.MainWindow
				isFloatingFlag = False
			Case TargetWindow.ActiveWindow
				isFloatingFlag = True
		End Select

		If Not isFloatingFlag OrElse tempAwc.IsMain Then
			Return My.Application.MainFormReference.Handle
		ElseIf isFloatingFlag AndAlso tempAwc.IsFloatingPanel Then
			Return tempAwc.ActiveFloatingPanel.Handle
		ElseIf isFloatingFlag AndAlso tempAwc.IsFloatingTab Then
			Return tempAwc.ActiveFloatingTab.Handle
		Else
			Return Nothing
		End If
	End Function

	''' <summary>
	''' Acts only on the active page's RDP reference. With no active page, or a page without RDPRef,
	''' the call does nothing and raises no error, and Disconnect and both screen captures below
	''' follow the same rule.
	''' </summary>
	Protected Overrides Sub ConnectStub()
		If _manager.InvokeRequired Then
			Dim deleg As New NoArgumentSubDelegate(AddressOf Me.ConnectStub)
			_manager.Invoke(deleg)
		Else
			If _manager.ActivePage IsNot Nothing AndAlso _manager.ActivePage.RDPRef IsNot Nothing Then
				_manager.ActivePage.RDPRef.CallConnect()
			End If
		End If
	End Sub

	''' <summary>
	''' Same guard as ConnectStub. Only the active page's connection is disconnected.
	''' </summary>
	Protected Overrides Sub DisconnectStub()
		If _manager.InvokeRequired Then
			Dim deleg As New NoArgumentSubDelegate(AddressOf Me.DisconnectStub)
			_manager.Invoke(deleg)
		Else
			If _manager.ActivePage IsNot Nothing AndAlso _manager.ActivePage.RDPRef IsNot Nothing Then
				_manager.ActivePage.RDPRef.CallDisconnect()
			End If
		End If
	End Sub

	''' <summary>
	''' Captures the active page's remote desktop through its RDP reference. The stub name says the
	''' capture goes to the clipboard.
	''' </summary>
	Protected Overrides Sub ScreenCaptureRemoteDesktopToClipboardStub()
		If _manager.InvokeRequired Then
			Dim deleg As New NoArgumentSubDelegate(AddressOf Me.ScreenCaptureRemoteDesktopToClipboardStub)
			_manager.Invoke(deleg)
		Else
			If _manager.ActivePage IsNot Nothing AndAlso _manager.ActivePage.RDPRef IsNot Nothing Then
				_manager.ActivePage.RDPRef.CallScreenCapture()
			End If
		End If
	End Sub

	Private Delegate Sub ScreenCaptureRemoteDesktopRegionToClipboardDelegate(ByVal rect As Rectangle)
	''' <summary>
	''' The rectangle is passed to CallScreenRegionCapture exactly as received. On the cross-thread
	''' path it is boxed into the Invoke argument array first.
	''' </summary>
	Protected Overrides Sub ScreenCaptureRemoteDesktopRegionToClipboardStub(rect As Rectangle)
		If _manager.InvokeRequired Then
			Dim deleg As New ScreenCaptureRemoteDesktopRegionToClipboardDelegate(AddressOf Me.ScreenCaptureRemoteDesktopRegionToClipboardStub)
			_manager.Invoke(deleg, New Object() {rect})
		Else
			If _manager.ActivePage IsNot Nothing AndAlso _manager.ActivePage.RDPRef IsNot Nothing Then
				_manager.ActivePage.RDPRef.CallScreenRegionCapture(rect)
			End If
		End If
	End Sub

	''' <summary>
	''' Asks the active page's group to detach that page into a floating window. It uses the same
	''' active page and RDPRef guard as the connection stubs and does nothing when there is no
	''' active page.
	''' </summary>
	Protected Overrides Sub ToggleDetachedDockedStub()
		If _manager.InvokeRequired Then
			Dim deleg As New NoArgumentSubDelegate(AddressOf Me.ToggleDetachedDockedStub)
			_manager.Invoke(deleg)
		Else
			If _manager.ActivePage IsNot Nothing AndAlso _manager.ActivePage.RDPRef IsNot Nothing Then
				_manager.ActivePage.MyParentPageGroup.DetachToFloatingWindow(_manager.ActivePage)
			End If
		End If
	End Sub

End Class
