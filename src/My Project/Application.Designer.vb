Namespace My

    'Form1 es el formulario principal de My.Application
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.WM4W.Form1
        End Sub
    End Class
End Namespace
