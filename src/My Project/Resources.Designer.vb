Namespace My.Resources

    ''' <summary>
    ''' Typed access to the images in My Project\Resources.resx.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("LegionFanControl_v3.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property LFCbanner() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LFCbanner"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property quiet64c() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("quiet64c"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property balance64c() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("balance64c"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property performance64c() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("performance64c"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property saveapply64c2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("saveapply64c2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property settings64c() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("settings64c"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
