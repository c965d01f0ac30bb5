Namespace My.Resources
    ''' <summary>The project's images (blank placeholders).</summary>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager
        Friend ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then resourceMan = New Global.System.Resources.ResourceManager("HGM6120TD.Resources", GetType(Resources).Assembly)
                Return resourceMan
            End Get
        End Property
        Friend ReadOnly Property openfolderHS As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("openfolderHS"), Global.System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property 曲线 As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("曲线"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
