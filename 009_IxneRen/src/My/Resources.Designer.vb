Namespace My.Resources

    'The program's images (Resources.resx beside this file).
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("IxneRen.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property FACE02() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FACE02"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MSGBOX04() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MSGBOX04"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TRFFC14() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TRFFC14"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TRFFC17() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TRFFC17"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
