Namespace My.Resources

    'Recursos del proyecto: imágenes de marcador en blanco (Resources.resx)
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("WM4W.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property connexion_internet_15638() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("connexion_internet_15638"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Download_25378() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Download_25378"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Logo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Logo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WM4W() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WM4W"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WM4W1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WM4W1"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
