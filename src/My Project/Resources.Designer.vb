Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("SysaZo.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property M16x12() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("M16x12"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property StatusError() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("StatusError"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property StatusDownload() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("StatusDownload"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property StatusPaused() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("StatusPaused"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property m2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("m2"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
