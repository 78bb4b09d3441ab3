Namespace My.Resources

    ' Strongly typed access to the images in Resources.resx.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("avcpro32.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property shell32_240() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("shell32_240"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property shell32_16753() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("shell32_16753"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MOVToolStripMenuItem_Image() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MOVToolStripMenuItem_Image"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ToolStripMenuItem5_Image() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ToolStripMenuItem5_Image"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gif3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gif3"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property swf2ToolStripMenuItem_Image() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("swf2ToolStripMenuItem_Image"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SWFToolStripMenuItem_Image() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SWFToolStripMenuItem_Image"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
