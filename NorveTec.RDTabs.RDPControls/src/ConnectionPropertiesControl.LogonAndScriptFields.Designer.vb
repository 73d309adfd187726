Partial Class ConnectionPropertiesControl
    Inherits System.Windows.Forms.UserControl


    Friend WithEvents RadioButtonFitToAppWindow As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonFitToTabPane As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxColorDepth As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton32Bit As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton24Bit As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton16Bit As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton15Bit As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8Bit As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBoxScaleToFit As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxHideStatusBar As System.Windows.Forms.CheckBox

    Friend WithEvents TabPageLogon As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LabelPW As System.Windows.Forms.Label

    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents CheckBoxRedial As CheckBox
    Friend WithEvents ButtonSyncNames As Button
    Friend WithEvents ButtonInfo As Button
    Friend WithEvents CheckBoxConnectConsole As CheckBox
    Friend WithEvents NumericUpDownPort As NumericUpDown
    Friend WithEvents TextBoxDomain As TextBox
    Friend WithEvents TextBoxPassword As TextBox
    Friend WithEvents TextBoxDisplayName As TextBox
    Friend WithEvents TextBoxUsername As TextBox
    Friend WithEvents ComboBoxComputer As ComboBox
    Friend WithEvents TabControlConnectTo As TabControl
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents LabelShell2 As Label
    Friend WithEvents LabelShell1 As Label
    Friend WithEvents LabelTSG2 As Label
    Friend WithEvents LabelTSG5 As Label
    Friend WithEvents LabelTSG4 As Label
    Friend WithEvents LabelTSG3 As Label
    Friend WithEvents LabelTSG1 As Label
    Friend WithEvents CheckBoxSuspendNetworkTraffic As CheckBox
    Friend WithEvents CheckBoxMaintainAspectRatio As CheckBox
    Friend WithEvents TimerDoConnect As Timer
    Friend WithEvents Label4 As Label
    Friend WithEvents AvianButtonTabColor As Controls.AvianButton
    Friend WithEvents TabPageScripts As TabPage
    Friend WithEvents ButtonAfterDisconnected As Button
    Friend WithEvents TextBoxAfterDisconnected As Controls.TextboxScript
    Friend WithEvents CheckBoxRunScriptAfterDisconnected As CheckBox
    Friend WithEvents ButtonAfterConnected As Button
    Friend WithEvents ButtonBeforeConnecting As Button
    Friend WithEvents TextBoxAfterConnected As Controls.TextboxScript
    Friend WithEvents TextBoxBeforeConnecting As Controls.TextboxScript
End Class
