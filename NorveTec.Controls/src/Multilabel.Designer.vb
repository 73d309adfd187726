<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Multilabel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents TimerLoadingAnimation As System.Windows.Forms.Timer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TimerLoadingAnimation = New System.Windows.Forms.Timer(Me.components)
        Me.TimerDelayedRepaint = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'TimerLoadingAnimation
        '
        Me.TimerLoadingAnimation.Interval = 20
        '
        'TimerDelayedRepaint
        '
        Me.TimerDelayedRepaint.Interval = 10
        '
        'Multilabel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Name = "Multilabel"
        Me.ResumeLayout(False)

    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TimerDelayedRepaint As Timer
End Class
