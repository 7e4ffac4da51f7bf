' Wraps the stored procedures that read, add, update and delete a document type and fetch its
' consecutive number. Each method sets the shared BaseDeDatos and Server, takes the connection and
' procedure command from PrepararConexion and PrepararComandoPA, adds parameters and opens with
' AbrirConexion. It then runs ExecuteReader with CommandBehavior.CloseConnection. The reader is
' returned unread and still open, and closing it is what closes the connection.
Imports System.Data.SqlClient.SqlConnection
Imports System.Data.SqlClient.SqlCommand

Public Class clsMantTiposDeDocumento

    'Esta función devuelve los datos de un documento
    Function DatosDocumento(BdD As String,
                            Srvr As String,
                            Documento As Int64) As SqlClient.SqlDataReader

        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand

        ' The objects built in the declarations are discarded. The connection and command used
        ' afterwards are the ones PrepararConexion and PrepararComandoPA put into these variables.
        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)

        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_DatosTipoDeDocumento")

        ' Documento is Int64 here, while the update and delete methods take Int32. It is sent as
        ' SQL int, so it must fit in 32 bits.
        AVIRWTrnCmm.Parameters.Add("@Documento", SqlDbType.Int).Value = Documento
        AbrirConexion(AVIRWTrnCnn)

        ' CloseConnection ties the connection's lifetime to the reader: the connection stays open
        ' after return until the caller closes the reader.
        Registros = AVIRWTrnCmm.ExecuteReader(CommandBehavior.CloseConnection)

        Return Registros

    End Function

    'Esta función Graba los datos de un documento
    Function GrabarDatosDocumento(BdD As String,
                                  Srvr As String,
                                  Descripcion As String,
                                  FechaDeActualizacion As String,
                                  UsuarioAGrabar As String) As SqlClient.SqlDataReader

        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand

        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)

        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_GrabarTipoDeDocumento")

        ' Char parameters are fixed-length, so the procedure receives text of 60, 10 and 15
        ' characters: shorter values are padded with trailing spaces and longer ones are cut.
        AVIRWTrnCmm.Parameters.Add("@Descripcion", SqlDbType.Char, 60).Value = Descripcion
        ' Callers pass FechaDeActualizacion before UsuarioAGrabar, the reverse of the size
        ' methods. Both are String, so swapped arguments compile and each value is sent under the
        ' other's name.
        AVIRWTrnCmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.Char, 10).Value = FechaDeActualizacion
        AVIRWTrnCmm.Parameters.Add("@Usuario", SqlDbType.Char, 15).Value = UsuarioAGrabar

        AbrirConexion(AVIRWTrnCnn)

        Registros = AVIRWTrnCmm.ExecuteReader(CommandBehavior.CloseConnection)

        Return Registros

    End Function

    'Esta función regraba los datos de un documento
    Function RegrabarDatosDocumento(BdD As String,
                                    Srvr As String,
                                    Documento As Int32,
                                    Descripcion As String,
                                    FechaDeActualizacion As String,
                                    UsuarioAGrabar As String) As SqlClient.SqlDataReader

        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand

        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)

        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_RegrabarTipoDeDocumento")

        ' The document number picks the record to update. The remaining three parameters match
        ' GrabarDatosDocumento in order, type and size.
        AVIRWTrnCmm.Parameters.Add("@Documento", SqlDbType.Int).Value = Documento
        AVIRWTrnCmm.Parameters.Add("@Descripcion", SqlDbType.Char, 60).Value = Descripcion
        AVIRWTrnCmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.Char, 10).Value = FechaDeActualizacion
        AVIRWTrnCmm.Parameters.Add("@Usuario", SqlDbType.Char, 15).Value = UsuarioAGrabar

        AbrirConexion(AVIRWTrnCnn)

        Registros = AVIRWTrnCmm.ExecuteReader(CommandBehavior.CloseConnection)

        Return Registros

    End Function

    'Esta función determina el consecutivo del documento
    Function ConsecutivoDocumentos(BdD As String,
                                   Srvr As String) As SqlClient.SqlDataReader
        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand

        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)

        ' No parameters are added. The procedure is called bare, and its result rows are left for
        ' the caller to read.
        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_ConsecutivoTipoDeDocumento")

        AbrirConexion(AVIRWTrnCnn)

        Registros = AVIRWTrnCmm.ExecuteReader(CommandBehavior.CloseConnection)

        Return Registros

    End Function

    'Esta función Borrar los datos de un documento
    Function BorrarDocumento(BdD As String,
                                Srvr As String,
                                Documento As Int32) As SqlClient.SqlDataReader

        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand

        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)

        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_BorrarTipoDeDocumento")

        AVIRWTrnCmm.Parameters.Add("@Documento", SqlDbType.Int).Value = Documento

        AbrirConexion(AVIRWTrnCnn)

        ' Only the document number is sent, and whatever sp_BorrarTipoDeDocumento reports comes
        ' back through the returned reader.
        Registros = AVIRWTrnCmm.ExecuteReader(CommandBehavior.CloseConnection)

        Return Registros

    End Function

End Class
