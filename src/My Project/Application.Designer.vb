Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.TechAnal.mnuTechAnal
        End Sub
    End Class
End Namespace
