Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            ' Start-up makes FormFIRemote's shared DefaultInstance the application's main form.
            Me.MainForm = Global.FIRemoteTestCS.FormFIRemote.DefaultInstance
        End Sub

    End Class
End Namespace
