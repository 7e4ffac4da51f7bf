Namespace My.Resources

    ''' <summary>
    ''' Recursos del proyecto (My Project\Resources.resx): la imagen de un producto sin fotografía.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("quabeLio.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property sinimagen() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sinimagen"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
