Namespace My.Resources

    ''' <summary>
    ''' The images of frmShow's zoom buttons, from My Project\Resources.resx.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("EncView.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Zoom_In() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Zoom_In"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomOut() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZoomOut"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
