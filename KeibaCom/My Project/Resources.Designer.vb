Namespace My.Resources
    ''' <summary>
    ''' The images of My Project\Resources.resx.
    ''' </summary>
    Friend Module Resources
        Friend ReadOnly ResourceManager As New Global.System.Resources.ResourceManager("KeibaCom.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property LoginTest1() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("LoginTest1"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LoginTest2() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("LoginTest2"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LoginTest3() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("LoginTest3"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LoginTest4() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("LoginTest4"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LoginTest5() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("LoginTest5"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LoginTest6() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("LoginTest6"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZandakaShori1() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZandakaShori1"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZandakaShori2() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZandakaShori2"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZandakaShori3() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZandakaShori3"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZandakaShori4() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZandakaShori4"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZandakaShori5() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZandakaShori5"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZandakaShori6() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZandakaShori6"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NyukinShori1() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("NyukinShori1"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NyukinShori2() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("NyukinShori2"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NyukinShori3() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("NyukinShori3"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NyukinShori4() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("NyukinShori4"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NyukinShori5() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("NyukinShori5"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NyukinShori6() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("NyukinShori6"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SeisanShori1() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("SeisanShori1"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SeisanShori2() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("SeisanShori2"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SeisanShori3() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("SeisanShori3"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SeisanShori4() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("SeisanShori4"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SeisanShori5() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("SeisanShori5"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SeisanShori6() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("SeisanShori6"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TohyoShori1() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("TohyoShori1"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TohyoShori2() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("TohyoShori2"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TohyoShori3() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("TohyoShori3"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TohyoShori4() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("TohyoShori4"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TohyoShori5() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("TohyoShori5"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TohyoShori6() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("TohyoShori6"), Bitmap)
            End Get
        End Property
    End Module
End Namespace
