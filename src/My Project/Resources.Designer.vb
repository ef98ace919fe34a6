Namespace My.Resources

    'Recursos de PalLectorBarrayQR (My Project\Resources.resx): las imágenes del formulario.
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("PalLectorBarrayQR.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Scanner() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Scanner"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Logo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Logo"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
