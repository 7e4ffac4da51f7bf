' Stand-in for SQL Server: listens for TDS on a loopback port and hands every session to MariaDB.
Imports System.Threading

''' <summary>
''' Settings come from the environment: TDS_HOST (127.0.0.1) and TDS_PORT (14330) for the listener;
''' MARIADB_HOST (127.0.0.1), MARIADB_PORT (3307), MARIADB_USER (avi), MARIADB_PASSWORD (avi) for MariaDB;
''' MARIADB_DATABASE (AVI5) when a login names no database; TDS_LOG=1 writes each request to stderr.
''' </summary>
Public Module Programa

    Public CadenaMariaDB As String
    Public BaseDeDatosPorOmision As String
    Public Bitacora As Boolean

    Public Function Entorno(nombre As String, omision As String) As String
        Dim v = Environment.GetEnvironmentVariable(nombre)
        Return If(String.IsNullOrEmpty(v), omision, v)
    End Function

    Public Sub Main()
        Dim host = Entorno("TDS_HOST", "127.0.0.1")
        Dim puerto = CInt(Entorno("TDS_PORT", "14330"))
        Dim b As New MySqlConnectionStringBuilder With {
            .Server = Entorno("MARIADB_HOST", "127.0.0.1"),
            .Port = CUInt(Entorno("MARIADB_PORT", "3307")),
            .UserID = Entorno("MARIADB_USER", "avi"),
            .Password = Entorno("MARIADB_PASSWORD", "avi"),
            .CharacterSet = "utf8mb4",
            .SslMode = MySqlSslMode.None,
            .AllowUserVariables = True,
            .GuidFormat = MySqlGuidFormat.None,
            .ConvertZeroDateTime = True}
        CadenaMariaDB = b.ConnectionString
        BaseDeDatosPorOmision = Entorno("MARIADB_DATABASE", "AVI5")
        Bitacora = Entorno("TDS_LOG", "") = "1"

        Dim escucha As New TcpListener(IPAddress.Parse(host), puerto)
        escucha.Start()
        Console.WriteLine("SQL Server stand-in on " & host & ":" & puerto & ", MariaDB at " & b.Server & ":" & b.Port)
        Do
            Dim sesion As New SesionTds(escucha.AcceptTcpClient())
            Dim hilo As New Thread(AddressOf sesion.Atender) With {.IsBackground = True}
            hilo.Start()
        Loop
    End Sub

End Module
