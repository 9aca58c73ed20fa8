Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Autorizace_new.frmAuthorizace
        End Sub
    End Class
End Namespace
