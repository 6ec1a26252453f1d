Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Ticks.FormSrart
        End Sub
    End Class
End Namespace
