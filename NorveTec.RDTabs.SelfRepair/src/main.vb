' Shows the repair window modally and reports any exception that escapes it in a message box.
Imports System.Security

Friend Module Main

    Public Sub main()
        Try
            Dim rdselfrepair As RDSelfRepair = New RDSelfRepair()
            rdselfrepair.ShowDialog()
        Catch exp As Exception
            MessageBox.Show("RD Tabs was unable to complete the repair process.  Details: " & exp.Message, "RD Tabs", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Module
