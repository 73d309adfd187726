Namespace Enumerations

    ''' <summary>
    ''' For the APIs that take a "TargetWindow" argument, this argument determines whether
    ''' the action should happen on the main window or the active window.
    ''' </summary>
    Public Enum TargetWindow
        ''' <summary>
        ''' When specified for the "TargetWindow" argument for a command, the action will be performed on (or
        ''' return the value of) the Main window.
        ''' </summary>
        MainWindow

        ''' <summary>
        ''' When specified for the "TargetWindow" argument for a command, the action will be performed on (or
        ''' return the value of) the Active window.
        ''' </summary>
        ActiveWindow

    End Enum

    ''' <summary>
    ''' When setting the location for a RD Tab using the AddRDTab command, the following locations
    ''' are relative to the currently active tab pane.
    ''' </summary>
    Public Enum TabPaneRelativeLocation

        ''' <summary>
        ''' The new tab will be placed in the CurrentTabPane.
        ''' </summary>
        InCurrentTabPane

        ''' <summary>
        ''' Place the new tab in a tab pane to the right of the currently active tab pane
        ''' </summary>
        ToTheRight

        ''' <summary>
        ''' Place the new tab in a tab pane to the left of the currently active tab pane
        ''' </summary>
        ToTheLeft

        ''' <summary>
        ''' Place the new tab in a tab pane above the currently active tab pane
        ''' </summary>
        Above

        ''' <summary>
        ''' Place the new tab in a tab pane to below the currently active tab pane
        ''' </summary>
        Below

        ''' <summary>
        ''' Create a new tab window containing only this session.
        ''' </summary>
        Detached

    End Enum

    ''' <summary>
    ''' When setting the location for a RD Tab using the AddRDTab command, the following locations
    ''' absolute (tab pane number based) and do not depend on the currently active tab pane.
    ''' </summary>
    Public Enum TabPaneAbsoluteLocation

        ''' <summary>
        ''' Place RD tab in the first tab pane.
        ''' </summary>
        FirstTabPane

        ''' <summary>
        ''' Place RD tab in the currently active tab pane.
        ''' </summary>
        ActiveTabPane


    End Enum

    ''' <summary>
    ''' The following values define the state of a window (Minimized, Normal, Maximized, FullScreen)
    ''' </summary>
    Public Enum WindowState

        ''' <summary>
        ''' The window is minimized
        ''' </summary>
        Minimized
        ''' <summary>
        ''' The windows state is normal
        ''' </summary>
        Normal
        ''' <summary>
        ''' The window is maximized
        ''' </summary>
        Maximized
        ''' <summary>
        ''' The window is in full-screen mode
        ''' </summary>
        FullScreen

    End Enum

End Namespace
