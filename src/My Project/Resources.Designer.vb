Namespace My.Resources

    'Imágenes del formulario; nfoto y salir_n son imágenes en blanco que ocupan su lugar.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Inscripciones_Irregulares.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property nfoto() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("nfoto"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property salir_n() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("salir_n"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module

End Namespace
