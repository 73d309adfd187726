Namespace My

    ' The start of rdprofclean.exe: the application framework shows the ProfileCleaner form.
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.NorveTec.RDTabs.ProfileCleaner.ProfileCleaner
        End Sub
    End Class
End Namespace
