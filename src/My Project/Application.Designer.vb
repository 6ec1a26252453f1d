Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Ticks.FormSrart
        End Sub

        ''' <summary>
        ''' Under Mono, the On Error Resume Next of the worker threads swallows the Abort that
        ''' FormSrart_Closed sends them, and the process would wait for them for ever.
        ''' </summary>
        Private Sub MyApplication_Shutdown(sender As Object, e As EventArgs) Handles Me.Shutdown
            End
        End Sub
    End Class
End Namespace
