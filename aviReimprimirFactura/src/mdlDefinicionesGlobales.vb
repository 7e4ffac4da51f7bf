''' <summary>
''' Lo que guardan las propiedades de ucReimprimirFactura (conexión, almacén, usuario) y los datos del almacén que
''' lee al llenar sus combos, y la búsqueda del cliente que se escribe en la pantalla.
''' </summary>
Module mdlDefinicionesGlobales

    ' Variables de conexion.
    Public pBaseDeDatos As String = ""
    Public pServidor As String = ""

    ' Variables generales de acceso de los usuarios.
    Public pAlmacen As Integer = 0
    Public pNombreDeUsuario As String = ""
    Public pPermitirSeleccionarAlmacen As Boolean = False

    ' Datos del almacen del usuario.
    Public MostrarACO As Boolean = False
    Public ManejarSistemaDePuntos As Boolean = False

    ''' <summary>
    ''' Busca al cliente: devuelve True cuando existe y deja su nombre, teléfono, empresa, lista de precios, límite de
    ''' crédito (Credito dice si tiene) y puntos acumulados. Saldo, Vendedor, PuntosGanados y Transmite quedan como
    ''' vienen: el registro del cliente no los tiene.
    ''' </summary>
    Public Function BuscarInformacionDelCliente(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Cliente As Integer,
                                                ByRef Credito As Boolean, ByRef Limite As Decimal, ByRef Saldo As Decimal,
                                                ByRef Telefono As String, ByRef Nombre As String, ByRef Vendedor As String,
                                                ByRef Empresa As String, ByRef Lista As String, ByRef Puntos As Decimal,
                                                ByRef PuntosGanados As Decimal, ByRef Transmite As Decimal) As Boolean
        Dim rsCliente As SqlClient.SqlDataReader = New evdeRia.clsMantClientes().ConsultaDatosClientes(BaseDeDatos, Servidor, Cliente)

        BuscarInformacionDelCliente = rsCliente.Read()
        If BuscarInformacionDelCliente Then
            Nombre = rsCliente("Nombre").ToString.Trim
            Telefono = rsCliente("Telefono").ToString.Trim
            Empresa = rsCliente("Empresa").ToString.Trim
            Lista = rsCliente("Lista de precios asignada").ToString.Trim
            Limite = rsCliente("Limite de credito")
            Credito = Limite > 0
            Puntos = rsCliente("Puntos acumulados")
        End If
        rsCliente.Close()
    End Function

End Module
