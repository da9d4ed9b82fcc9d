' Stand-in for one member of Mono's Windows Forms: Mono raises Form.Load again each time the window
' handle is recreated (as ShowInTaskbar does), which nests Form1_Load and hangs the window; Windows
' raises it once.
Partial Class Form1
    Private cargado As Boolean

    Protected Overrides Sub OnLoad(e As EventArgs)
        If cargado Then Return
        cargado = True
        MyBase.OnLoad(e)
    End Sub
End Class
