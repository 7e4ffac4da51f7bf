Module mdlDefinicionesGlobales

    ''' <summary>
    ''' Servidor y base de datos que el control recibe del programa (sus propiedades Servidor y
    ''' BaseDeDatos); las ventanas de grupos, usuarios y contraseñas los leen de aquí.
    ''' </summary>
    Public pServidor As String = ""
    Public pBaseDeDatos As String = ""

End Module
