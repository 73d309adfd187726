<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AvianButton
    Inherits System.Windows.Forms.Control

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Do not modify the following code. You may modify it using the Windows Form Designer.  
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TimerDoAutoResize = New System.Windows.Forms.Timer(Me.components)
        Me.TimerDelayedInvalidate = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'TimerDoAutoResize
        '
        Me.TimerDoAutoResize.Interval = 1
        '
        'TimerDelayedInvalidate
        '
        Me.TimerDelayedInvalidate.Interval = 1
        '
        'AvianButton
        '
        Me.Size = New System.Drawing.Size(16, 16)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TimerDoAutoResize As System.Windows.Forms.Timer
    Friend WithEvents TimerDelayedInvalidate As System.Windows.Forms.Timer
End Class
