Namespace My.Resources

    ' The pictures that the code reads through My.Resources, from Resources.resx.
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("pdaSync.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property white() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("white"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property brownbak() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("brownbak"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property butbarB3() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("butbarB3"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property butexit() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("butexit"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
