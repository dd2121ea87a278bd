Namespace My.Resources

    'Strongly typed access to the program's own resources (My\Resources.resx).
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("RSToolKit.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property attachkk() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("attachkk"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dbminus() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dbminus"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gears() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gears"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property refresh() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("refresh"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rstoolkit() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rstoolkit"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property search() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("search"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
