' Runs a small progress window that re-registers the system mstscax.dll on a background thread
' when started elevated with a recognized REGISTER_ argument. Load checks the arguments and role,
' then starts TimerInc for the progress bar and TimerStart. TimerStart launches the worker thread
' and TimerEnd, which polls until the thread exits and then swaps the progress bar for the close
' button. The worker fills the bar through SetProgressBarToMax, which marshals onto the UI thread.
' Every failed check in Load reaches End, which terminates the process.
Option Explicit On

Imports System.Threading

Public Class RDSelfRepair

    Private Delegate Sub DelegateSetProgressBarToMax()

    Public Enum COMRepairModes
        AUTO
        RDTABS
        WINDOWS
    End Enum

    ''' <summary>
    ''' Written only in Load, before TimerStart creates the worker thread that reads it.
    ''' </summary>
    Private _COMRepairMode As COMRepairModes = COMRepairModes.AUTO
    Private _repairThread As Thread = Nothing

    Private Sub RDSelfRepair_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Makes the IsInRole check below test the Windows account that runs the process.
        My.User.InitializeWithWindowsUser()

        ' With no arguments, control falls straight through to End, so the process exits without
        ' any message.
        If My.Application.CommandLineArgs.Count > 0 Then

            If My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator) Then

                If My.Application.CommandLineArgs.Item(0) = "REGISTER_AUTO" OrElse My.Application.CommandLineArgs.Item(0) = "REGISTER_RDTABS" OrElse My.Application.CommandLineArgs.Item(0) = "REGISTER_WINDOWS" Then

                    ' All three accepted arguments lead to WINDOWS mode; the repair proceeds only
                    ' when the system mstscax.dll exists.
                    If System.IO.File.Exists(Environment.SystemDirectory & "\mstscax.dll") Then
                        Me.Opacity = 1
                        _COMRepairMode = COMRepairModes.WINDOWS
                        TimerInc.Start()
                        TimerStart.Start()

                    Else
                        MessageBox.Show("RD Tabs has detected that you may be missing a required Windows update.  Please run Windows Update and install all updates.  If this does not fix your issue, your installation may be corrupt and you may have to refresh your PC.", "RD Tabs", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End

                    End If

                    ' Return skips the End below, so the form stays open for the timers.
                    Return

                Else

                    MessageBox.Show("Invalid mode of operation.  The RD Tabs Self Repair was not designed to be run manually.", "RD Tabs", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If

            Else

                MessageBox.Show("You must be an administrator to use RD Tabs self repair.", "RD Tabs", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If

        End If

        End

    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click

        Me.Close()

    End Sub

    Private Sub TimerStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerStart.Tick

        TimerStart.Stop()
        _repairThread = New Thread(New ThreadStart(AddressOf RepairThread))
        _repairThread.Start()
        TimerEnd.Start()

    End Sub

    Private Sub RepairThread()

        Thread.Sleep(750)

        Select Case _COMRepairMode
            Case COMRepairModes.WINDOWS
                COMRepair.RegisterWindowsMSTSCAX()

            Case COMRepairModes.AUTO

            Case COMRepairModes.RDTABS

        End Select

        ' Runs on the worker thread, so SetProgressBarToMax has to marshal to the UI thread.
        SetProgressBarToMax()
        Thread.Sleep(30)

    End Sub

    Private Sub SetProgressBarToMax()

        ' Calls itself again through Invoke; on the UI thread InvokeRequired is false, so the else
        ' branch fills the bar.
        If ProgressBar1.InvokeRequired Then
            ProgressBar1.Invoke(New DelegateSetProgressBarToMax(AddressOf SetProgressBarToMax))
        Else
            ProgressBar1.Value = ProgressBar1.Maximum
        End If

    End Sub

    Private Sub TimerEnd_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerEnd.Tick

        ' Runs on the UI thread. The result of RegisterServer is not inspected, so the finished
        ' message is the same whether registration succeeded or not.
        If Not _repairThread.IsAlive Then
            TimerEnd.Stop()
            TimerInc.Stop()
            ProgressBar1.Enabled = False
            ProgressBar1.Visible = False
            ProgressBar1.SendToBack()
            ButtonClose.BringToFront()
            ButtonClose.Enabled = True
            ButtonClose.Visible = True
            Label1.Text = "RD Tabs has finished attempting to repair the Remote Desktop configuration.  Restart RD Tabs to see if the repair operation worked.  (You may need to reboot for changes to take effect.)"
        End If

    End Sub

    Private Sub TimerInc_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerInc.Tick

        ' Adds one step per tick and stops at Maximum; if SetProgressBarToMax has already filled
        ' the bar, the next tick stops this timer.
        If ProgressBar1.Value < ProgressBar1.Maximum Then

            ProgressBar1.Value += 1

        Else

            TimerInc.Stop()

        End If

    End Sub

End Class
