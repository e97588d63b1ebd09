Namespace My.Resources

    ''' <summary>
    ''' The button arrows and the two sounds of Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("_2048_the_game.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property u() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("u"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property d() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("d"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property l() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("l"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property r() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("r"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property win() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("win")
            End Get
        End Property

        Friend ReadOnly Property VGOMyMove() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("VGOMyMove")
            End Get
        End Property

    End Module

End Namespace
