Imports clsProcGenerales.mdlDefinicionesGlobales
Imports System.Data.SqlClient

''' <summary>
''' Each method sets the shared BaseDeDatos and Server, prepares a connection and a stored-procedure
''' command, binds the parameters by name, opens the connection and runs the procedure. The
''' SqlDataReader methods return the reader while the connection is still open. Almacen, Caja and
''' Operacion travel together as the key in the Almacen-keyed methods. Consecutivo and the Secuencia
''' values narrow that key further.
''' </summary>
Public Class clsMantCFDI33G
    Public Function ConsultaDatosComprobante33ACOC(ByVal BDD As String, ByVal SRV As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        ' Both variables are Nothing after this point, so PrepararConexion and PrepararComandoPA
        ' have to assign them. Otherwise the Parameters calls below throw NullReferenceException.
        Comando = Nothing
        ' BaseDeDatos and Server are not declared in this method. They keep these values after it
        ' returns, shared with every other method here, until the next call overwrites them.
        BaseDeDatos = BDD
        Server = SRV

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        ' Parameters can be added before the connection opens. ExecuteReader is the first step
        ' that needs it open, so AbrirConexion must stay ahead of that call.
        PrepararComandoPA(Conexion, Comando, "sp_DatosComprobante33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' Operacion is the only 64-bit key and goes as BigInt. Almacen, Caja and Consecutivo are
        ' 32-bit Int.
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        ' The reader comes back positioned before the first row, and the caller reads and closes
        ' it. When the procedure returns no rows, the first Read returns False.
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Looks the comprobante up by Folio and Serie instead of by the Almacen, Caja and Operacion
    ''' key.
    ''' </summary>
    Public Function ConsultaDatosComprobante33FS(ByVal BdD As String, ByVal Srvr As String, ByVal Folio As Long, ByVal Serie As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_DatosComprobante33FS")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Folio", SqlDbType.Int).Value = Folio
        Comando.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Lists the concepts under the three keys. ConsultaDatosConcepto33 adds Consecutivo to narrow
    ''' the result.
    ''' </summary>
    Public Function ConsultaDatosConceptos33(ByVal BdD As String, ByVal Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaDatosConceptos33ACO")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion


        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Same keys as ConsultaDatosConceptos33 plus Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosConcepto33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaDatosConcepto33ACO")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo


        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Customs data under the three keys. The XACOS variant adds Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduanera33XACO(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaDatosInformacionAduanera33XACO")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion


        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Same keys as ConsultaDatosInformacionAduanera33XACO plus Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduanera33XACOS(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaDatosInformacionAduanera33XACOS")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo


        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function ConsultaDatosInformacionAduanera33XACOSS(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, SecuenciaIA As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaDatosInformacionAduanera33XACOSS")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        Comando.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Parts of one concept, keyed down to Consecutivo. ConsultaDatosConceptoParte33 adds
    ''' SecuenciaP to pick one part.
    ''' </summary>
    Public Function ConsultaDatosConceptosParte33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, Caja As Integer, Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaDatosConceptosParte33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Adds SecuenciaP to the keys of ConsultaDatosConceptosParte33.
    ''' </summary>
    Public Function ConsultaDatosConceptoParte33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, Caja As Integer, Operacion As Long, ByVal Consecutivo As Integer, SecuenciaP As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaDatosConceptoParte33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        Comando.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Customs data of one part, keyed down to SecuenciaP. ConsultaDatoInformacionAduaneraP33 adds
    ''' SecuenciaIA.
    ''' </summary>
    Public Function ConsultaDatosInformacionAduaneraP33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, Caja As Integer, Operacion As Long, ByVal Consecutivo As Integer, SecuenciaP As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaDatosInformacionAduaneraP33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        Comando.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' The narrowest customs lookup here, with six keys ending in SecuenciaP and SecuenciaIA.
    ''' </summary>
    Public Function ConsultaDatoInformacionAduaneraP33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, Caja As Integer, Operacion As Long, ByVal Consecutivo As Integer, SecuenciaP As Integer, SecuenciaIA As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaDatoInformacionAduaneraP33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        Comando.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        Comando.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Tax rows keyed down to Consecutivo. ConsultaDatoImpuestosTR33 adds Secuencia to pick one
    ''' row.
    ''' </summary>
    Public Function ConsultaDatosImpuestosTR33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, Caja As Integer, Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaDatosImpuestosTR33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo


        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function ConsultaDatoImpuestosTR33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, Caja As Integer, Operacion As Long, ByVal Consecutivo As Integer, Secuencia As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaDatoImpuestosTR33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        Comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Complement rows under the three keys. ConsultaDatoComplemento33 adds Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosComplemento33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaDatosComplemento33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion


        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function ConsultaDatoComplemento33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaDatoComplemento33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Addendum rows under the three keys. ConsultaDatoAdendas33 adds Consecutivo.
    ''' </summary>
    Public Function ConsultaDatosAdendas33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaDatosAdendas33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion


        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function ConsultaDatoAdendas33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaDatoAdendas33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' XML stored for one comprobante, keyed down to Consecutivo.
    ''' </summary>
    Public Function ConsultaDatoXML33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaDatoXML33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Here Folio is an Integer sent as Int, while the other Serie and Folio methods send Folio as
    ''' text of 40 or 50 characters.
    ''' </summary>
    Public Function GrabarDatosComprobante33G(ByVal BdD As String, ByVal Srvr As String, ByVal Serie As String, ByVal Folio As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosComprobante33G")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Comando.Parameters.Add("@Folio", SqlDbType.Int).Value = Folio
        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Writes one concept line keyed by Serie, Folio and Secuencia.
    ''' </summary>
    Public Function GrabarDatosConcepto33G(ByVal BdD As String, ByVal Srvr As String, ByVal Serie As Object, ByVal Folio As Object,
                                           ByVal Secuencia As Integer, ByVal ClaveProdServ As Object, ByVal NoIdentificacion As Object, ByVal Cantidad As Decimal,
                                           ByVal ClaveUnidad As Object, ByVal Unidad As Object, ByVal Descripcion As Object, ByVal ValorUnitario As Decimal, ByVal Importe As Decimal,
                                           ByVal Descuento As Decimal, ByVal CuentaPredial As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosConcepto33G")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Comando.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        Comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' ClaveProdServ is cut to 8 characters, ClaveUnidad below to 5.
        Comando.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = oProcGenerales.ValidaNulosCampoA(ClaveProdServ, False)
        Comando.Parameters.Add("@NoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(NoIdentificacion, True)
        ' Float is a double. A Decimal keeps only about 15 to 17 significant digits on the way, so
        ' 12345678901234.56789 arrives as about 12345678901234.568.
        Comando.Parameters.Add("@Cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Cantidad, False)
        Comando.Parameters.Add("@ClaveUnidad", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(ClaveUnidad, True)
        Comando.Parameters.Add("@Unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Unidad, True)
        ' A longer description is cut to the declared size, so a 1200-character description is
        ' stored as its first 1000 characters.
        Comando.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Descripcion, True)
        Comando.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ValorUnitario, False)
        Comando.Parameters.Add("@Importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Importe, False)
        Comando.Parameters.Add("@Descuento", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento, False)
        Comando.Parameters.Add("@CuentaPredial", SqlDbType.NVarChar, 150).Value = oProcGenerales.ValidaNulosCampoA(CuentaPredial, False)


        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' The function has no As clause, so it returns the reader typed as Object.
    ''' </summary>
    Public Function GrabarUUIDRelacionados33G(ByVal BdD As String, ByVal Srvr As String, ByVal Serie As Object, ByVal Folio As Object,
                                           ByVal Secuencia As Integer, ByVal TipoDeRelacion As String,
                                           ByVal UUID As String)
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_GrabarUUIDRelacionados33G")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Comando.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        Comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' TipoDeRelacion is cut to 2 characters.
        Comando.Parameters.Add("@TipoDeRelacion", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(TipoDeRelacion, False)
        Comando.Parameters.Add("@UUID", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(UUID, True)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Stores the stamp data for one comprobante keyed by Almacen, Caja, Operacion and Consecutivo.
    ''' </summary>
    Public Function GrabarDatosComplementoTFD33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Version As String, ByVal UUID As String, ByVal FechaTimbrado As String, ByVal RfcProvCertif As String, ByVal Leyenda As String, SelloCFD As Object, NoCertificadoSAT As Object, SelloSAT As Object, ByVal CodigoQR As Object, ByVal CadenaOriginal As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosComplementoTFD33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        Comando.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, False)
        ' 36 is the hyphenated text form of a UUID: 32 hex digits plus 4 hyphens.
        Comando.Parameters.Add("@UUID", SqlDbType.NVarChar, 36).Value = oProcGenerales.ValidaNulosCampoA(UUID, False)
        ' 19 characters hold yyyy-MM-ddTHH:mm:ss exactly. A value with fractional seconds or an
        ' offset is cut to those 19.
        Comando.Parameters.Add("@FechaTimbrado", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(FechaTimbrado, False)
        ' 13 characters hold both the 12-character and the 13-character RFC forms.
        Comando.Parameters.Add("@RfcProvCertif", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcProvCertif, False)
        Comando.Parameters.Add("@Leyenda", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Leyenda, False)
        ' @selloCFD has no size, so SqlClient sizes it from the value and a long seal is sent
        ' whole. The same holds for @selloSAT and @CadenaOriginal.
        Comando.Parameters.Add("@selloCFD", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloCFD, False)
        Comando.Parameters.Add("@noCertificadoSAT", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NoCertificadoSAT, False)
        Comando.Parameters.Add("@selloSAT", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloSAT, False)
        Comando.Parameters.Add("@CodigoQR", SqlDbType.Image).Value = CodigoQR
        Comando.Parameters.Add("@CadenaOriginal", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(CadenaOriginal, False)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Writes one related document of a payment, keyed by Cliente, NumeroDePago, Credito and
    ''' NumeroDeAbono.
    ''' </summary>
    Public Function GrabarDatosDoctoRelacionado33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Cliente As Integer,
                                                    ByVal NumeroDePago As Integer, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer,
                                                    ByVal IdDocumento As Object, ByVal Serie As Object, ByVal Folio As Object, ByVal MonedaDR As Object, ByVal TipoCambioDR As Decimal,
                                                    ByVal MetodoDePagoDR As Object, ByVal ImpSaldAnt As Decimal, ByVal ImpPagado As Decimal,
                                                    ByVal ImpSaldoInsoluto As Decimal) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosDoctoRelacionado33PPD")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        Comando.Parameters.Add("@NumeroDePago", SqlDbType.Int).Value = NumeroDePago
        Comando.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        Comando.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        ' NChar is fixed length, so an IdDocumento shorter than 36 characters is padded with
        ' spaces to 36.
        Comando.Parameters.Add("@IdDocumento", SqlDbType.NChar, 36).Value = oProcGenerales.ValidaNulosCampoA(IdDocumento, True)
        Comando.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = oProcGenerales.ValidaNulosCampoA(Serie, True)
        Comando.Parameters.Add("@Folio", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Folio, True)
        Comando.Parameters.Add("@MonedaDR", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(MonedaDR, True)
        ' Only the @ names reach the procedure. TipoCambioDR goes as @TipoDeCambioDR, ImpSaldAnt
        ' as @SaldoAnterior, ImpPagado as @ImporteDeAbono and ImpSaldoInsoluto as @SaldoInsoluto.
        Comando.Parameters.Add("@TipoDeCambioDR", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(TipoCambioDR, True)
        Comando.Parameters.Add("@MetodoDePagoDR", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(MetodoDePagoDR, True)
        Comando.Parameters.Add("@SaldoAnterior", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ImpSaldAnt, True)
        Comando.Parameters.Add("@ImporteDeAbono", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ImpPagado, True)
        Comando.Parameters.Add("@SaldoInsoluto", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ImpSaldoInsoluto, True)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Writes through sp_GrabarDatosIAXConcepto33PPD, a procedure named differently from this
    ''' method.
    ''' </summary>
    Public Function GrabarDatosInformacionAduanera33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal Secuencia As Integer,
         ByVal IANumeroDePedimento As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosIAXConcepto33PPD")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        Comando.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        Comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' IANumeroDePedimento goes as @IANumero.
        Comando.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumeroDePedimento, True)


        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Writes one part keyed by Credito, NumeroDeAbono and Secuencia.
    ''' </summary>
    Public Function GrabarDatosParte33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal Secuencia As Integer,
        ByVal PCantidad As Decimal, ByVal PClaveProdServ As Object, ByVal PUnidad As Object, ByVal PNoIdentificacion As Object, ByVal PDescripcion As Object, ByVal PValorUnitario As Decimal,
        ByVal PImporte As Decimal) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosParte33PPD")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        Comando.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        Comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        Comando.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = oProcGenerales.ValidaNulosCampoA(PClaveProdServ, False)
        Comando.Parameters.Add("@NoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True)
        Comando.Parameters.Add("@Cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PCantidad, False)
        Comando.Parameters.Add("@Unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PUnidad, True)
        ' The part description takes up to 4000 characters, the largest sized NVarChar, against
        ' 1000 for a concept.
        Comando.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(PDescripcion, True)
        Comando.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PValorUnitario, False)
        Comando.Parameters.Add("@Importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PImporte, False)


        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Writes the payment complement for one Cliente. The payment date and time are stored in two
    ''' columns.
    ''' </summary>
    Public Function GrabarDatosComplementoPago33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Cliente As Integer,
        ByVal FechaPago As Object, ByVal FormaDePagoP As Object, ByVal Moneda As Object, ByVal TipoCambioP As Decimal, ByVal Monto As Decimal, ByVal NumOperacion As Object, ByVal RfcEmisorCtaOrd As Object,
        ByVal Institucion As Object, ByVal CtaOrdenante As Object, ByVal RfcEmisorCtaBen As Object, ByVal CtaBeneficiario As Object, ByVal TipoCadPago As Object, ByVal CertPago As Object, ByVal CadPago As Object,
        ByVal SelloPago As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosComplementoPago33PPD")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        ' FechaPago is split by position, not parsed as a date. For a value shaped
        ' yyyy-MM-ddTHH:mm:ss, characters 1 to 10 give yyyy-MM-dd for @FechaDelPago. Characters 12
        ' to 19 give HH:mm:ss for @HoraDelPago, and character 11, the separator, is dropped. Trim
        ' runs first so leading blanks do not shift these positions.
        Comando.Parameters.Add("@FechaDelPago", SqlDbType.NChar, 10).Value = Mid(FechaPago.trim, 1, 10)
        ' If the trimmed value is shorter than 12 characters, Mid returns an empty string and
        ' @HoraDelPago goes empty. FechaPago is late bound, so a Nothing value raises an exception
        ' at .trim before the procedure runs.
        Comando.Parameters.Add("@HoraDelPago", SqlDbType.NChar, 8).Value = Mid(FechaPago.trim, 12, 8)
        ' FormaDePagoP skips the null helper, so a Nothing value leaves @FormaDePagop unsent. A
        ' longer value is cut to 2 characters.
        Comando.Parameters.Add("@FormaDePagop", SqlDbType.NChar, 2).Value = FormaDePagoP
        Comando.Parameters.Add("@MonedaP", SqlDbType.NChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Moneda, True)
        ' TipoCambioP and Monto are Decimal and cannot be Nothing, so they go straight to Float
        ' without the helper.
        Comando.Parameters.Add("@TipoDeCambioP", SqlDbType.Float).Value = TipoCambioP
        Comando.Parameters.Add("@Monto", SqlDbType.Float).Value = Monto
        ' NumOperacion is stored through @Documento.
        Comando.Parameters.Add("@Documento", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NumOperacion, True)
        Comando.Parameters.Add("@RfcEmisorCuentaOrdenante", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(RfcEmisorCtaOrd, True)
        Comando.Parameters.Add("@Institucion", SqlDbType.NChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Institucion, True)
        ' @NomBancoOrdExt has no argument behind it and is always sent as empty text.
        Comando.Parameters.Add("@NomBancoOrdExt", SqlDbType.NChar, 3).Value = ""
        Comando.Parameters.Add("@CtaOrdenante", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(CtaOrdenante, True)
        ' RfcEmisorCtaBen goes as fixed-length NChar 15, so shorter values are padded with spaces.
        Comando.Parameters.Add("@RfcEmisorCtaBen", SqlDbType.NChar, 15).Value = oProcGenerales.ValidaNulosCampoA(RfcEmisorCtaBen, True)
        Comando.Parameters.Add("@CtaBeneficiario", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(CtaBeneficiario, True)
        Comando.Parameters.Add("@TipoCadenaPago", SqlDbType.NChar, 10).Value = oProcGenerales.ValidaNulosCampoA(TipoCadPago, True)
        Comando.Parameters.Add("@CertPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(CertPago, True)
        Comando.Parameters.Add("@CadPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(CadPago, True)
        Comando.Parameters.Add("@SelloPago", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(SelloPago, False)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function GrabarDatosIAPorParte33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal Secuencia As Integer,
     ByVal PIANumeroDePedimento As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosIAXParte33PPD")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        Comando.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        Comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        Comando.Parameters.Add("@NumeroDePedimento", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PIANumeroDePedimento, True)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Writes one tax row keyed by Serie, Folio and Secuencia.
    ''' </summary>
    Public Function GrabarDatosImpuestosRT33G(ByVal BdD As String, ByVal Srvr As String, ByVal Serie As Object, ByVal Folio As Object,
                                              ByVal Secuencia As Integer, ByVal [Base] As Decimal, ByVal TipoDeImpuesto As String, ByVal impuesto As Object,
                                              ByVal TipoFactor As Object, ByVal tasa As Decimal, ByVal importe As Decimal, ByVal ClaveImpuesto As Object,
                                              ByVal Porcentaje As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosImpuestosRT33G")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Comando.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        Comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        Comando.Parameters.Add("@Base", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN([Base], False)
        ' TipoDeImpuesto skips the null helper and only its first character is sent.
        Comando.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        Comando.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        ' TipoFactor and ClaveImpuesto below also skip the null helper, so a Nothing value leaves
        ' the parameter unsent.
        Comando.Parameters.Add("@TipoFactor", SqlDbType.NVarChar, 10).Value = TipoFactor
        Comando.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        Comando.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, False)
        Comando.Parameters.Add("@ClaveImpuesto", SqlDbType.NVarChar, 3).Value = ClaveImpuesto
        Comando.Parameters.Add("@Porcentaje", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Porcentaje, False)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores the addendum for one comprobante keyed down to Consecutivo.
    ''' </summary>
    Public Function GrabarDatosAdenda33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Adenda As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosAdenda33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' 4000 is the largest sized NVarChar, so a longer addendum is cut, unlike the unsized seal
        ' parameters.
        Comando.Parameters.Add("@Adenda", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Adenda, True)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores the XML for one comprobante. The value goes into an Image parameter as passed, with
    ''' no null mapping.
    ''' </summary>
    Public Function GrabarDatosXML33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal XML As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosXML33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        Comando.Parameters.Add("@XML", SqlDbType.Image).Value = XML

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores up to three files with their names for one Serie and Folio through
    ''' sp_GrabarFacturaPDF_XML_XMLC_G. Any of the byte arrays may be Nothing.
    ''' </summary>
    Public Function GrabarPDFyXML33G(ByVal BdD As String, ByVal Srvr As String, ByVal Serie As Object, ByVal Folio As Object,
                                     ByVal NombrePDF As String, ByVal FacturaPDF() As Byte,
                                     ByVal NombreXML As String, ByVal FacturaXML() As Byte,
                                     ByVal NombreXMLC As String, ByVal XMLCancelacion() As Byte) As Boolean
        Dim RealizoOperacion As Boolean = False
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_GrabarFacturaPDF_XML_XMLC_G")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Comando.Parameters.Add("@Folio", SqlDbType.NVarChar, 50).Value = Folio
        Comando.Parameters.Add("@NombrePDF", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombrePDF, True)
        ' IIf turns a Nothing array into DBNull.Value so the column is stored as NULL. A parameter
        ' whose Value is Nothing is not sent at all, and the procedure then falls back to its
        ' default or fails for a missing argument. IIf evaluates both branches, which costs
        ' nothing here because neither branch has side effects.
        Comando.Parameters.Add("@FacturaPDF", SqlDbType.Image).Value = IIf(IsNothing(FacturaPDF), System.DBNull.Value, FacturaPDF)
        Comando.Parameters.Add("@NombreXML", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXML, True)
        ' The same Nothing-to-DBNull mapping applies to the XML file, so any of the three files
        ' can be stored without the others.
        Comando.Parameters.Add("@FacturaXML", SqlDbType.Image).Value = IIf(IsNothing(FacturaXML), System.DBNull.Value, FacturaXML)
        Comando.Parameters.Add("@NombreXMLC", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXMLC, True)
        Comando.Parameters.Add("@XMLCancelacion", SqlDbType.Image).Value = IIf(IsNothing(XMLCancelacion), System.DBNull.Value, XMLCancelacion)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Dim Respuesta As SqlDataReader = Comando.ExecuteReader(CommandBehavior.CloseConnection)
        If Respuesta.Read() Then RealizoOperacion = (Respuesta("Resultado") = "OK")
        Respuesta.Close()
        Return RealizoOperacion
    End Function

    ''' <summary>
    ''' Writes one header, concept, customs entry, part, part customs entry, tax row, addendum and
    ''' XML for one comprobante.
    ''' </summary>
    Public Function TSGrabarFactura33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer,
                                 ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer,
                                 ByVal TipoDeFactura As String,
                                 ByVal cSecuencia As Integer, ByVal cCantidad As Decimal,
                                 ByVal cUnidad As Object, ByVal cNoIdentificacion As Object, ByVal cDescripcion As Object,
                                 ByVal cValorUnitario As Decimal, ByVal cImporte As Decimal,
                                 ByVal cCuentaPredial As Object, ByVal SecuenciaIA As Integer,
                                 ByVal IANumero As Object, ByVal IAFecha As Object, ByVal IAAduana As Object,
                                 ByVal IAValorUnitario As Decimal, ByVal IAImporte As Decimal,
                                 ByVal IACuentaPredial As Object, ByVal IAIR_Importe As Decimal, ByVal IAIT_Importe As Decimal,
                                 ByVal SecuenciaP As Integer, ByVal PCantidad As Decimal, ByVal PUnidad As Object, ByVal PNoIdentificacion As Object,
                                 ByVal PDescripcion As Object, ByVal PValorUnitario As Decimal,
                                 ByVal PImporte As Decimal, ByVal SecuenciaPIA As Integer, ByVal PIASecuenciaIA As Integer, ByVal PIANumero As Object, ByVal PIAFecha As Object, ByVal PIAAduana As Object, ByVal PIAValorUnitario As Decimal, ByVal PIAImporte As Decimal,
                                 ByVal PIACuentaPredial As Object, ByVal PIAIR_Importe As Decimal, ByVal PIAIT_Importe As Decimal, ByVal SecuenciaI As Integer, ByVal iSecuenciaRT As Integer, ByVal iTipoDeImpuesto As String, ByVal iImpuesto As Object, ByVal iTasa As Decimal, ByVal iImporte As Decimal,
                                 ByVal Adenda As Object, ByVal XML As Object) As DataSet 'Nuevos Campos
        Dim Data As DataSet = Nothing

        Dim Conex As New SqlConnection
        BaseDeDatos = BdD
        Server = Srvr
        ' Conex is prepared only for its ConnectionString. The Using block builds its own
        ' connection from that string and disposes it at End Using, including when a step throws.
        PrepararConexion(Conex)

        ' --- Transacción ---
        Using Conexion As New SqlConnection(Conex.ConnectionString)

            AbrirConexion(Conexion)
            Dim sqltran As SqlTransaction = Conexion.BeginTransaction

            Try
                ' Datos generales
                Dim Comando As New SqlCommand
                ' The eight procedures run in a fixed order on the one connection: header,
                ' concept, concept customs data, part, part customs data, taxes, addendum and XML.
                PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosComprobante33")
                ' AddWithValue takes the SQL type from the .NET value, unlike the sized Add calls
                ' in the other methods. Strings go at their own length with no cut, and the Long
                ' Operacion goes as bigint.
                Comando.Parameters.AddWithValue("@Almacen", Almacen)
                Comando.Parameters.AddWithValue("@Caja", Caja)
                Comando.Parameters.AddWithValue("@Operacion", Operacion)
                Comando.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                Comando.Parameters.AddWithValue("@TipoDeFactura", TipoDeFactura)
                Comando.Transaction = sqltran
                Comando.ExecuteNonQuery()
                Comando.Dispose()

                Comando = New SqlCommand
                PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosConceptos33")
                Comando.Parameters.AddWithValue("@Almacen", Almacen)
                Comando.Parameters.AddWithValue("@Caja", Caja)
                Comando.Parameters.AddWithValue("@Operacion", Operacion)
                Comando.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                Comando.Parameters.AddWithValue("@Secuencia", cSecuencia)
                Comando.Parameters.AddWithValue("@cantidad", oProcGenerales.ValidaNulosCampoN(cCantidad, False))
                Comando.Parameters.AddWithValue("@unidad", oProcGenerales.ValidaNulosCampoA(cUnidad, True))
                Comando.Parameters.AddWithValue("@noIdentificacion", oProcGenerales.ValidaNulosCampoA(cNoIdentificacion, True))
                Comando.Parameters.AddWithValue("@descripcion", oProcGenerales.ValidaNulosCampoA(cDescripcion, True))
                Comando.Parameters.AddWithValue("@valorUnitario", oProcGenerales.ValidaNulosCampoN(cValorUnitario, False))
                Comando.Parameters.AddWithValue("@importe", oProcGenerales.ValidaNulosCampoN(cImporte, False))
                Comando.Parameters.AddWithValue("@cuentaPredial", oProcGenerales.ValidaNulosCampoA(cCuentaPredial, False))
                Comando.Transaction = sqltran
                Comando.ExecuteNonQuery()
                Comando.Dispose()

                Comando = New SqlCommand
                PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosInformacionAduanera33")
                Comando.Parameters.AddWithValue("@Almacen", Almacen)
                Comando.Parameters.AddWithValue("@Caja", Caja)
                Comando.Parameters.AddWithValue("@Operacion", Operacion)
                Comando.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                Comando.Parameters.AddWithValue("@SecuenciaIA", SecuenciaIA)
                Comando.Parameters.AddWithValue("@IANumero", oProcGenerales.ValidaNulosCampoA(IANumero, True))
                Comando.Parameters.AddWithValue("@IAFecha", oProcGenerales.ValidaNulosCampoA(IAFecha, True))
                Comando.Parameters.AddWithValue("@IAAduana", oProcGenerales.ValidaNulosCampoA(IAAduana, True))
                Comando.Transaction = sqltran
                Comando.ExecuteNonQuery()
                Comando.Dispose()

                Comando = New SqlCommand
                PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosParte33")
                Comando.Parameters.AddWithValue("@Almacen", Almacen)
                Comando.Parameters.AddWithValue("@Caja", Caja)
                Comando.Parameters.AddWithValue("@Operacion", Operacion)
                Comando.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                Comando.Parameters.AddWithValue("@SecuenciaP", SecuenciaP)
                Comando.Parameters.AddWithValue("@PCantidad", oProcGenerales.ValidaNulosCampoN(PCantidad, False))
                Comando.Parameters.AddWithValue("@PUnidad", oProcGenerales.ValidaNulosCampoA(PUnidad, True))
                Comando.Parameters.AddWithValue("@PNoIdentificacion", oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True))
                Comando.Parameters.AddWithValue("@PDescripcion", oProcGenerales.ValidaNulosCampoA(PDescripcion, True))
                Comando.Parameters.AddWithValue("@PValorUnitario", oProcGenerales.ValidaNulosCampoN(PValorUnitario, False))
                Comando.Parameters.AddWithValue("@PImporte", oProcGenerales.ValidaNulosCampoN(PImporte, False))
                Comando.Transaction = sqltran
                Comando.ExecuteNonQuery()
                Comando.Dispose()

                Comando = New SqlCommand
                PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosPInformacionAduanera33")
                Comando.Parameters.AddWithValue("@Almacen", Almacen)
                Comando.Parameters.AddWithValue("@Caja", Caja)
                Comando.Parameters.AddWithValue("@Operacion", Operacion)
                Comando.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                Comando.Parameters.AddWithValue("@SecuenciaP", SecuenciaPIA)
                Comando.Parameters.AddWithValue("@SecuenciaIA", PIASecuenciaIA)
                Comando.Parameters.AddWithValue("@IANumero", oProcGenerales.ValidaNulosCampoA(PIANumero, True))
                Comando.Parameters.AddWithValue("@IAFecha", oProcGenerales.ValidaNulosCampoA(PIAFecha, True))
                Comando.Parameters.AddWithValue("@IAAduana", oProcGenerales.ValidaNulosCampoA(PIAAduana, True))
                Comando.Transaction = sqltran
                Comando.ExecuteNonQuery()
                Comando.Dispose()

                Comando = New SqlCommand
                PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosImpuestosRT33")
                Comando.Parameters.AddWithValue("@Almacen", Almacen)
                Comando.Parameters.AddWithValue("@Caja", Caja)
                Comando.Parameters.AddWithValue("@Operacion", Operacion)
                Comando.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                Comando.Parameters.AddWithValue("@Secuencia", SecuenciaI)
                Comando.Parameters.AddWithValue("@SecuenciaRT", iSecuenciaRT)
                Comando.Parameters.AddWithValue("@TipoDeImpuesto", iTipoDeImpuesto)
                Comando.Parameters.AddWithValue("@impuesto", oProcGenerales.ValidaNulosCampoA(iImpuesto, True))
                Comando.Parameters.AddWithValue("@tasa", oProcGenerales.ValidaNulosCampoN(iTasa, False))
                Comando.Parameters.AddWithValue("@importe", oProcGenerales.ValidaNulosCampoN(iImporte, True))
                Comando.Transaction = sqltran
                Comando.ExecuteNonQuery()
                Comando.Dispose()

                Comando = New SqlCommand
                PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosAdenda33")
                Comando.Parameters.AddWithValue("@Almacen", Almacen)
                Comando.Parameters.AddWithValue("@Caja", Caja)
                Comando.Parameters.AddWithValue("@Operacion", Operacion)
                Comando.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                Comando.Parameters.AddWithValue("@Adenda", oProcGenerales.ValidaNulosCampoA(Adenda, True))
                Comando.Transaction = sqltran
                Comando.ExecuteNonQuery()
                Comando.Dispose()

                Comando = New SqlCommand
                PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosXML33")
                Comando.Parameters.AddWithValue("@Almacen", Almacen)
                Comando.Parameters.AddWithValue("@Caja", Caja)
                Comando.Parameters.AddWithValue("@Operacion", Operacion)
                Comando.Parameters.AddWithValue("@Consecutivo", Consecutivo)
                ' XML is untyped, so its SQL type follows whatever is passed: a byte array goes as
                ' varbinary, a String as nvarchar. A Nothing value leaves @XML unsent.
                Comando.Parameters.AddWithValue("@XML", XML)
                Comando.Transaction = sqltran
                Comando.ExecuteNonQuery()
                Comando.Dispose()

                sqltran.Commit()

            Catch ex As Exception
                ' en caso de ocurrir un error, la transacción no se completa
                Throw
            End Try
        End Using
        Return Data
    End Function
    ''' <summary>
    ''' Rewrites the header fields for one Serie and Folio.
    ''' </summary>
    Public Function RegrabarDatosComprobante33G(ByVal BdD As String, ByVal Srvr As String, ByVal Serie As Object, ByVal Folio As Object,
                                                ByVal Version As Object, ByVal Fecha As Object, ByVal Sello As Object, ByVal FormaDePago As Object, ByVal NoCertificado As Object,
                                                ByVal Certificado As Object, ByVal CondicionesDePago As Object, ByVal Subtotal As Decimal, ByVal Descuento As Decimal,
                                                ByVal TipoCambio As Object, ByVal Moneda As Object, ByVal Total As Decimal, ByVal ImporteEnLetra As Object, ByVal TipoDeComprobante As Object, ByVal MetodoDePago As Object,
                                                ByVal LugarExpedicion As Object, ByVal Confirmacion As Object, ByVal TotalDeImpuestosRetenidos As Decimal,
                                                ByVal TotalDeImpuestosTrasladados As Decimal) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        ' The procedure carries the PPD suffix although the method ends in G, so search for it
        ' under this name.
        PrepararComandoPA(Conexion, Comando, "sp_RegrabarDatosComprobante33PPD")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Comando.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        Comando.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, True)
        ' The date goes as text of 19 characters, the yyyy-MM-ddTHH:mm:ss shape.
        Comando.Parameters.Add("@fecha", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(Fecha, True)
        ' @sello and @Certificado are capped at 4000 characters, while the stamp methods send
        ' their seals unsized.
        Comando.Parameters.Add("@sello", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Sello, True)
        Comando.Parameters.Add("@formaDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(FormaDePago, True)
        Comando.Parameters.Add("@noCertificado", SqlDbType.NVarChar, 20).Value = oProcGenerales.ValidaNulosCampoA(NoCertificado, True)
        Comando.Parameters.Add("@Certificado", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Certificado, True)
        Comando.Parameters.Add("@condicionesDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(CondicionesDePago, True)
        Comando.Parameters.Add("@subtotal", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Subtotal, False)
        Comando.Parameters.Add("@descuento", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento, False)
        ' TipoCambio goes as text of at most 10 characters, unlike the Float exchange rates of the
        ' payment methods. For example, "18.5234001" fits exactly and anything longer is cut.
        Comando.Parameters.Add("@TipoCambio", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(TipoCambio, True)
        Comando.Parameters.Add("@Moneda", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Moneda, True)
        Comando.Parameters.Add("@total", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Total, False)
        Comando.Parameters.Add("@ImporteEnLetra", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(ImporteEnLetra, True)
        Comando.Parameters.Add("@tipoDeComprobante", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(TipoDeComprobante, True)
        Comando.Parameters.Add("@metodoDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(MetodoDePago, True)
        Comando.Parameters.Add("@lugarExpedicion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(LugarExpedicion, True)
        Comando.Parameters.Add("@Confirmacion", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Confirmacion, True)
        Comando.Parameters.Add("@TotalImpuestosRetenidos", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(TotalDeImpuestosRetenidos, False)
        Comando.Parameters.Add("@TotalImpuestosTrasladados", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(TotalDeImpuestosTrasladados, False)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites the issuer for one Serie and Folio.
    ''' </summary>
    Public Function RegrabarDatosEmisor33G(ByVal BdD As String, ByVal Srvr As String, ByVal Serie As Object, ByVal Folio As Object, ByVal Numero As Integer,
                                           ByVal rfc As Object, ByVal nombre As Object, ByVal RegimenFiscal As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_RegrabarDatosEmisor33G")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Comando.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        Comando.Parameters.Add("@Emisor_numero", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Numero, True)
        Comando.Parameters.Add("@Emisor_rfc", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(rfc, True)
        Comando.Parameters.Add("@Emisor_nombre", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(nombre, True)
        ' CStr turns a numeric RegimenFiscal into its digits, so 601 goes as "601" and fits the 3
        ' characters. A DBNull argument makes CStr throw before the helper runs.
        Comando.Parameters.Add("@Emisor_RegimenFiscal", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(CStr(RegimenFiscal), True)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Rewrites the receiver for one Serie and Folio.
    ''' </summary>
    Public Function RegrabarDatosReceptor33G(ByVal BdD As String, ByVal Srvr As String, ByVal Serie As Object, ByVal Folio As Object, ByVal Numero As Integer,
                                           ByVal Rfc As Object, ByVal Nombre As Object, ByVal ResidenciaFiscal As Object, ByVal NumRegIdTrib As Object, ByVal UsoCFDI As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_RegrabarDatosReceptor33G")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Comando.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        Comando.Parameters.Add("@Receptor_numero", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Numero, True)
        Comando.Parameters.Add("@Receptor_rfc", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(Rfc, True)
        Comando.Parameters.Add("@Receptor_nombre", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(Nombre, True)
        ' ResidenciaFiscal is stored through @Receptor_pais.
        Comando.Parameters.Add("@Receptor_pais", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(ResidenciaFiscal, True)
        Comando.Parameters.Add("@Receptor_NumRegIdTrib", SqlDbType.NVarChar, 40).Value = oProcGenerales.ValidaNulosCampoA(NumRegIdTrib, True)
        Comando.Parameters.Add("@Receptor_UsoCFDI", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(UsoCFDI, True)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites the two tax totals of one comprobante keyed down to Consecutivo.
    ''' </summary>
    Public Function RegrabarDatosTotalImpuestos33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal totalImpuestosRetenidos As Decimal, ByVal totalImpuestosTrasladados As Decimal) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_RegrabarDatosTotalImpuestos33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        Comando.Parameters.Add("@totalImpuestosRetenidos", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(totalImpuestosRetenidos, False)
        Comando.Parameters.Add("@totalImpuestosTrasladados", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(totalImpuestosTrasladados, False)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites the stamp data by Serie and Folio instead of by the Almacen key used in
    ''' GrabarDatosComplementoTFD33.
    ''' </summary>
    Public Function RegrabarDatosComplementoTFD33G(ByVal BdD As String, ByVal Srvr As String, ByVal Serie As Object, ByVal Folio As Object, ByVal Version As String, ByVal UUID As String, ByVal FechaTimbrado As String, ByVal RfcProvCertif As String, ByVal Leyenda As String, ByVal SelloCFD As Object, ByVal NoCertificadoSAT As Object, ByVal SelloSAT As Object, ByVal CodigoQR As Object, ByVal CadenaOriginal As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_RegrabarDatosComplementoTFD33G")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Comando.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        Comando.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, False)
        Comando.Parameters.Add("@UUID", SqlDbType.NVarChar, 36).Value = oProcGenerales.ValidaNulosCampoA(UUID, False)
        Comando.Parameters.Add("@FechaTimbrado", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(FechaTimbrado, False)
        Comando.Parameters.Add("@RfcProvCertif", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcProvCertif, False)
        Comando.Parameters.Add("@Leyenda", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Leyenda, False)
        Comando.Parameters.Add("@selloCFD", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloCFD, False)
        Comando.Parameters.Add("@noCertificadoSAT", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NoCertificadoSAT, False)
        Comando.Parameters.Add("@selloSAT", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloSAT, False)
        Comando.Parameters.Add("@CodigoQR", SqlDbType.Image).Value = CodigoQR
        Comando.Parameters.Add("@CadenaOriginal", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(CadenaOriginal, False)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites one concept keyed down to Consecutivo.
    ''' </summary>
    Public Function RegrabarDatosConceptos33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal cantidad As Decimal, ByVal unidad As Object, ByVal noIdentificacion As Object, ByVal descripcion As Object, ByVal valorUnitario As Decimal, ByVal Importe As Decimal, ByVal cuentaPredial As Object, ByVal IR_Importe As Decimal, ByVal IT_Importe As Decimal) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_RegrabarDatosConceptos33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        Comando.Parameters.Add("@cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(cantidad, False)
        Comando.Parameters.Add("@unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(unidad, True)
        Comando.Parameters.Add("@noIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(noIdentificacion, True)
        ' @descripcion takes 1000 characters here, as GrabarDatosConcepto33G sends, and the part
        ' methods up to 4000.
        Comando.Parameters.Add("@descripcion", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(descripcion, True)
        Comando.Parameters.Add("@valorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(valorUnitario, False)
        Comando.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Importe, False)
        ' @cuentaPredial takes 256 characters here against 150 in GrabarDatosConcepto33G.
        Comando.Parameters.Add("@cuentaPredial", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(cuentaPredial, True)
        Comando.Parameters.Add("@IR_importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IR_Importe, False)
        Comando.Parameters.Add("@IT_importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IT_Importe, False)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites one customs entry of a concept, keyed down to SecuenciaIA.
    ''' </summary>
    Public Function RegrabarDatosInformacionAduanera33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaIA As Integer, ByVal IANumero As Object, ByVal IAFecha As Object, ByVal IAAduana As Object, ByVal valorUnitario As Decimal, ByVal Importe As Decimal, ByVal cuentaPredial As Object, ByVal IR_Importe As Decimal, ByVal IT_Importe As Decimal) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_RegrabarDatosInformacionAduanera33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        Comando.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        Comando.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        ' IAFecha goes as 10 characters of text, the yyyy-MM-dd shape.
        Comando.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        Comando.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites one part keyed down to SecuenciaP.
    ''' </summary>
    Public Function RegrabarDatosParte33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, Caja As Integer, Operacion As Long, ByVal Consecutivo As Integer, SecuenciaP As Integer, ByVal PCantidad As Decimal, ByVal PUnidad As Object, ByVal PNoIdentificacion As Object, ByVal PDescripcion As Object, ByVal PValorUnitario As Decimal, ByVal PImporte As Decimal) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_RegrabarDatosParte33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        Comando.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        Comando.Parameters.Add("@PCantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PCantidad, False)
        Comando.Parameters.Add("@PUnidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PUnidad, True)
        Comando.Parameters.Add("@PNoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True)
        Comando.Parameters.Add("@PDescripcion", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(PDescripcion, True)
        Comando.Parameters.Add("@PValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PValorUnitario, False)
        Comando.Parameters.Add("@PImporte", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PImporte, False)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Rewrites one customs entry of a part, keyed by SecuenciaP and SecuenciaIA.
    ''' </summary>
    Public Function RegrabarDatosPInformacionAduanera33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer,
                                                        ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal SecuenciaP As Integer,
                                                        ByVal SecuenciaIA As Integer, ByVal IANumero As Object, ByVal IAFecha As Object,
                                                        ByVal IAAduana As Object, ByVal valorUnitario As Decimal, ByVal Importe As Decimal,
                                                        ByVal cuentaPredial As Object, ByVal IR_Importe As Decimal, ByVal IT_Importe As Decimal) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_RegrabarDatosPInformacionAduanera33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        Comando.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        Comando.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        Comando.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        Comando.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        Comando.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites one tax row keyed by Secuencia and SecuenciaRT.
    ''' </summary>
    Public Function RegrabarDatosImpuestosRT33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, Caja As Integer, Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, SecuenciaRT As Integer, ByVal TipoDeImpuesto As String, ByVal impuesto As Object, ByVal tasa As Decimal, ByVal importe As Decimal) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_RegrabarDatosImpuestosRT33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        Comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        Comando.Parameters.Add("@SecuenciaRT", SqlDbType.Int).Value = SecuenciaRT
        ' Only the first character of TipoDeImpuesto is sent, and it skips the null helper.
        Comando.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        Comando.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        Comando.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        Comando.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, True)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites the addendum of one comprobante, cut at 4000 characters like GrabarDatosAdenda33.
    ''' </summary>
    Public Function RegrabarDatosAdenda33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Adenda As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_RegrabarDatosAdenda33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        Comando.Parameters.Add("@Adenda", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Adenda, True)

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites the stored XML. The value goes into an Image parameter as passed.
    ''' </summary>
    Public Function RegrabarDatosXML33(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal XML As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand

        'Valiables de Servidor y Base de Datos
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        'Preparar Conexion y Comando
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_RegrabarDatosXML33")

        'Parametros (Si el SP no tiene parametros, comente la siguiente linea, de lo contrario modifiquela de acuerdo a los parametros del SP)
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        Comando.Parameters.Add("@XML", SqlDbType.Image).Value = XML

        'ejecutar el comando  (SP)
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
