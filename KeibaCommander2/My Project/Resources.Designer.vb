Namespace My.Resources
    ''' <summary>
    ''' The icon, images and sounds of My Project\Resources.resx.
    ''' </summary>
    Friend Module Resources
        Friend ReadOnly ResourceManager As New Global.System.Resources.ResourceManager("KeibaCommander2.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property softicon() As Icon
            Get
                Return CType(ResourceManager.GetObject("softicon"), Icon)
            End Get
        End Property

        Friend ReadOnly Property titleBack() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("titleBack"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property titleBack3() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("titleBack3"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FocusBtn() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("FocusBtn"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NormalBtn() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("NormalBtn"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property delete1() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("delete1"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property delete2() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("delete2"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ref1() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("ref1"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ref2() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("ref2"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tohyo1m() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("tohyo1m")
            End Get
        End Property

        Friend ReadOnly Property tohyo2m() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("tohyo2m")
            End Get
        End Property
    End Module
End Namespace
