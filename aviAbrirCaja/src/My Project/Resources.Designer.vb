Namespace My.Resources

    ''' <summary>
    ''' Recursos del proyecto (My Project\Resources.resx): la imagen del botón de la ventana aviAbrirCaja.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("aviAbrirCaja.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property cash_register() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cash_register"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
