Namespace My.Resources

    ''' <summary>
    ''' The project's own resources (My\Resources.resx), read through one ResourceManager.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("PRINEZOStudio.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property AboutBitmap() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AboutBitmap"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
