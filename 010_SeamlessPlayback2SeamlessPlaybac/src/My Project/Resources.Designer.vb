Namespace My.Resources

    'The images of My Project/Resources.resx (the arrows of the Up and Down buttons).
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("SeamlessPlayback2.SeamlessPlayback2.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property icon_dow() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icon_dow"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_up() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icon_up"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module

End Namespace
