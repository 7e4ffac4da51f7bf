' Stand-in for SQL Server: one client session; pre-login, login, SQL batches and RPC calls run on MariaDB.

''' <summary>
''' One TDS connection, served by one MariaDB connection on the database the login names.
''' An RPC calls the MariaDB procedure of the same name, matching parameters by name without the @;
''' an OUT parameter named RETURN_VALUE gives the return status (0 otherwise). A batch runs with
''' sql_mode=MSSQL, with TOP n turned into LIMIT n and the dbo. prefix dropped.
''' </summary>
Public Class SesionTds

    Private Class ParametroMariaDB
        Public Nombre As String
        Public Modo As String
    End Class

    Private ReadOnly cliente As TcpClient
    Private ReadOnly red As NetworkStream
    Private tamanoPaquete As Integer = 4096
    Private mysql As MySqlConnection
    Private baseInicial As String = ""
    Private baseActual As String = ""
    Private ReadOnly procedimientos As New Dictionary(Of String, List(Of ParametroMariaDB))(StringComparer.OrdinalIgnoreCase)

    Public Sub New(c As TcpClient)
        cliente = c
        cliente.NoDelay = True
        red = c.GetStream()
    End Sub

    Public Sub Atender()
        Try
            Do
                Dim tipo, estado As Integer
                Dim datos = LeerMensaje(tipo, estado)
                If datos Is Nothing Then Exit Do
                Select Case tipo
                    Case &H12 : PreLogin()
                    Case &H10 : If Not Login(datos) Then Exit Do
                    Case &H1 : Lote(datos, estado)
                    Case &H3 : Rpc(datos, estado)
                    Case &H6
                        Dim w As New EscritorTds
                        w.Done(&HFD, &H20, 0, 0)
                        Enviar(w)
                    Case Else
                        Dim w = Inicio(estado)
                        w.ErrorToken(40000, 16, "This stand-in does not handle TDS requests of type " & tipo & ".", "")
                        w.Done(&HFD, 2, 0, 0)
                        Enviar(w)
                End Select
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine("Session ended: " & ex.ToString())
        Finally
            If mysql IsNot Nothing Then mysql.Dispose()
            cliente.Close()
        End Try
    End Sub

#Region "Packets"

    Private Function LeerExacto(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim leido = 0
        While leido < n
            Dim k = red.Read(b, leido, n - leido)
            If k <= 0 Then Return Nothing
            leido += k
        End While
        Return b
    End Function

    ''' <summary>Reads packets up to the one marked end of message; returns the joined payload.</summary>
    Private Function LeerMensaje(ByRef tipo As Integer, ByRef estado As Integer) As Byte()
        Dim ms As New MemoryStream
        Dim primero = True
        Do
            Dim h = LeerExacto(8)
            If h Is Nothing Then Return Nothing
            If primero Then tipo = h(0) : estado = h(1) : primero = False
            Dim largo = (CInt(h(2)) << 8) Or h(3)
            Dim cuerpo = LeerExacto(largo - 8)
            If cuerpo Is Nothing Then Return Nothing
            ms.Write(cuerpo, 0, cuerpo.Length)
            If (h(1) And 1) = 1 Then Exit Do
        Loop
        Return ms.ToArray()
    End Function

    Private Sub Enviar(w As EscritorTds, Optional tipo As Integer = &H4)
        Dim datos = w.Buffer.ToArray()
        Dim cupo = tamanoPaquete - 8
        Dim pos = 0
        Dim numero = 1
        Do
            Dim n = Math.Min(cupo, datos.Length - pos)
            Dim ultimo = pos + n >= datos.Length
            Dim p(n + 7) As Byte
            p(0) = CByte(tipo)
            p(1) = If(ultimo, CByte(1), CByte(0))
            p(2) = CByte((n + 8) >> 8)
            p(3) = CByte((n + 8) And &HFF)
            p(6) = CByte(numero And &HFF)
            Array.Copy(datos, pos, p, 8, n)
            red.Write(p, 0, p.Length)
            pos += n
            numero += 1
            If ultimo Then Exit Do
        Loop
    End Sub

#End Region

#Region "Pre-login and login"

    ''' <summary>Answers VERSION, ENCRYPTION = not supported, INSTOPT, THREADID and MARS = off.</summary>
    Private Sub PreLogin()
        Dim w As New EscritorTds
        Dim opciones = {(0, 6), (1, 1), (2, 1), (3, 0), (4, 1)}
        Dim desplazamiento = opciones.Length * 5 + 1
        For Each o In opciones
            w.U8(o.Item1)
            w.U8(desplazamiento >> 8) : w.U8(desplazamiento And &HFF)
            w.U8(0) : w.U8(o.Item2)
            desplazamiento += o.Item2
        Next
        w.U8(&HFF)
        w.Bytes({11, 0, 0, 0, 0, 0})
        w.U8(2)
        w.U8(0)
        w.U8(0)
        Enviar(w)
    End Sub

    ''' <summary>Accepts any user; the database of the login is the MariaDB database of the session.</summary>
    Private Function Login(d() As Byte) As Boolean
        Dim Cadena = Function(pos As Integer) Encoding.Unicode.GetString(d, BitConverter.ToUInt16(d, pos), 2 * BitConverter.ToUInt16(d, pos + 2))
        Dim tamano = BitConverter.ToInt32(d, 8)
        Dim base = Cadena(68)
        If base = "" Then base = BaseDeDatosPorOmision
        Dim w As New EscritorTds
        Try
            mysql = New MySqlConnection(New MySqlConnectionStringBuilder(CadenaMariaDB) With {.Database = base}.ConnectionString)
            mysql.Open()
            Using c As New MySqlCommand("SET SESSION sql_mode = 'MSSQL'", mysql)
                c.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' 18456 as a failed login: the client would retry 4060 (no such database) after 10 seconds.
            w.ErrorToken(18456, 14, "Cannot open database """ & base & """ requested by the login. The login failed. " & ex.Message, "")
            w.Done(&HFD, 2, 0, 0)
            Enviar(w)
            Return False
        End Try
        baseInicial = base
        baseActual = base
        If tamano < 512 OrElse tamano > 32767 Then tamano = 4096
        w.EnvChange(1, base, "master")
        w.EnvChangeBytes(7, ColumnaTds.Cotejo)
        w.EnvChange(2, "us_english", "")
        w.EnvChange(4, tamano.ToString(), tamanoPaquete.ToString())
        w.LoginAck()
        w.Done(&HFD, 0, 0, 0)
        Enviar(w)
        tamanoPaquete = tamano
        If Bitacora Then Console.Error.WriteLine("login " & Cadena(40) & " " & base & " " & Cadena(48))
        Return True
    End Function

    ''' <summary>Starts a reply; a request marked "reset connection" goes back to the login's database.</summary>
    Private Function Inicio(estado As Integer) As EscritorTds
        Dim w As New EscritorTds
        ' On a reset, only the current database is put back. The MariaDB connection keeps its
        ' variables, temporary tables and any open transaction, whereas SQL Server resets the
        ' whole session state.
        If (estado And &H18) <> 0 Then
            If Not String.Equals(baseActual, baseInicial, StringComparison.OrdinalIgnoreCase) Then CambiarBase(w, baseInicial)
            w.EnvChangeBytes(18, {})
        End If
        Return w
    End Function

    Private Function CambiarBase(w As EscritorTds, base As String) As Boolean
        Try
            mysql.ChangeDatabase(base)
        Catch ex As MySqlException
            w.ErrorToken(911, 16, "Database '" & base & "' does not exist. " & ex.Message, "")
            Return False
        End Try
        w.EnvChange(1, base, baseActual)
        baseActual = base
        Return True
    End Function

#End Region

#Region "Requests"

    Private Sub Lote(d() As Byte, estado As Integer)
        Dim r As New LectorTds(d)
        r.SaltarEncabezados()
        Dim sql = r.Unicode((d.Length - r.Pos) \ 2)
        If Bitacora Then Console.Error.WriteLine("batch " & sql)
        Dim w = Inicio(estado)
        Dim usar = Regex.Match(sql, "^\s*use\s+\[?([^\]\s;]+)\]?\s*;?\s*$", RegexOptions.IgnoreCase)
        Dim ok As Boolean
        If usar.Success Then
            ok = CambiarBase(w, usar.Groups(1).Value)
        Else
            ok = Ejecutar(w, New MySqlCommand(Traducir(sql), mysql), &HFD, "")
        End If
        w.Done(&HFD, If(ok, 0, 2), 0, 0)
        Enviar(w)
    End Sub

    ''' <summary>
    ''' What MariaDB's MSSQL mode lacks: TOP n (becomes LIMIT n), the dbo schema prefix, and a number written
    ''' against the next keyword ("= 1And", which SQL Server reads as "1 And"), outside of quoted text.
    ''' </summary>
    Public Shared Function Traducir(sql As String) As String
        sql = Regex.Replace(sql, "'[^']*'|(?<![\w.])\d+(?=(and|or)\b)", Function(m) If(m.Value.StartsWith("'"), m.Value, m.Value & " "), RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "\.\[?dbo\]?\.", ".", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "(?<![\w\]])\[?dbo\]?\.", "", RegexOptions.IgnoreCase)
        ' Only a TOP directly after the batch's leading SELECT or SELECT DISTINCT becomes LIMIT. A
        ' TOP inside a subquery, after a CTE, or in UPDATE or DELETE passes through unchanged,
        ' although SQL Server accepts these.
        Dim top = Regex.Match(sql, "^(\s*select\s+(?:distinct\s+)?)top\s*\(?\s*(\d+)\s*\)?\s+", RegexOptions.IgnoreCase)
        If top.Success Then
            sql = top.Groups(1).Value & sql.Substring(top.Length).TrimEnd().TrimEnd(";"c) & " LIMIT " & top.Groups(2).Value
        End If
        Return sql
    End Function

    Private Sub Rpc(d() As Byte, estado As Integer)
        Dim r As New LectorTds(d)
        r.SaltarEncabezados()
        Dim n = r.U16()
        Dim nombre As String
        If n = &HFFFF Then
            Dim id = r.U16()
            ' Only procedure id 10 is recognised by number. Any other id gets a name such as #5,
            ' which no MariaDB procedure has, so the call fails with 2812 where SQL Server would
            ' run that system procedure.
            nombre = If(id = 10, "sp_executesql", "#" & id)
        Else
            nombre = r.Unicode(n)
        End If
        r.U16()
        Dim ps As New List(Of ParametroTds)
        Dim w = Inicio(estado)
        Dim ok = True
        Try
            While Not r.Fin
                ps.Add(r.Parametro())
            End While
        Catch ex As NotSupportedException
            w.ErrorToken(8016, 16, ex.Message, nombre)
            ok = False
        End Try
        If Bitacora Then Console.Error.WriteLine("rpc " & nombre & "(" & String.Join(", ", ps.Select(Function(p) p.Nombre & "=" & Convert.ToString(p.Valor))) & ")")

        Dim retorno = 0
        Dim salidas As New Dictionary(Of ParametroTds, Object)
        If ok Then
            If nombre = "sp_executesql" Then
                Dim cmd As New MySqlCommand(Traducir(Convert.ToString(ps(0).Valor)), mysql)
                ' The second argument, sp_executesql's parameter declaration, is skipped and never
                ' checked against the values sent after it.
                For Each p In ps.Skip(2)
                    cmd.Parameters.AddWithValue(p.Nombre, p.Valor)
                Next
                ok = Ejecutar(w, cmd, &HFF, "")
            Else
                ok = LlamarProcedimiento(w, nombre, ps, retorno, salidas)
            End If
        End If
        If ok Then
            w.U8(&H79)
            w.I32(retorno)
            For i = 0 To ps.Count - 1
                Dim p = ps(i)
                If Not p.Salida Then Continue For
                Dim v As Object = DBNull.Value
                salidas.TryGetValue(p, v)
                Dim t = p.TipoNet()
                If Not (TypeOf v Is DBNull OrElse t Is GetType(Byte()) OrElse t Is GetType(TimeSpan)) Then
                    v = Convert.ChangeType(v, t, Globalization.CultureInfo.InvariantCulture)
                End If
                Dim largo = If(TypeOf v Is String, CStr(v).Length, If(TypeOf v Is Byte(), CType(v, Byte()).Length, 0))
                w.ReturnValue(i, p.Nombre, ColumnaTds.DesdeTipo(p.Nombre, t, Math.Max(largo, 1), 10), v)
            Next
        End If
        w.Done(&HFE, If(ok, 0, 2), 0, 0)
        Enviar(w)
    End Sub

    ''' <summary>The parameters of a MariaDB procedure in order, or Nothing when there is no such procedure.</summary>
    Private Function ParametrosDe(proc As String) As List(Of ParametroMariaDB)
        Dim clave = baseActual & "." & proc
        Dim lista As List(Of ParametroMariaDB) = Nothing
        If procedimientos.TryGetValue(clave, lista) Then Return lista
        Const consulta As String =
            "SELECT p.PARAMETER_NAME, p.PARAMETER_MODE FROM information_schema.ROUTINES r " &
            "LEFT JOIN information_schema.PARAMETERS p ON p.SPECIFIC_SCHEMA = r.ROUTINE_SCHEMA " &
            "AND p.SPECIFIC_NAME = r.ROUTINE_NAME AND p.ROUTINE_TYPE = 'PROCEDURE' AND p.ORDINAL_POSITION > 0 " &
            "WHERE r.ROUTINE_SCHEMA = DATABASE() AND r.ROUTINE_NAME = @n AND r.ROUTINE_TYPE = 'PROCEDURE' " &
            "ORDER BY p.ORDINAL_POSITION"
        Using c As New MySqlCommand(consulta, mysql)
            c.Parameters.AddWithValue("@n", proc)
            Using rd = c.ExecuteReader()
                While rd.Read()
                    If lista Is Nothing Then lista = New List(Of ParametroMariaDB)
                    If Not rd.IsDBNull(0) Then lista.Add(New ParametroMariaDB With {.Nombre = rd.GetString(0), .Modo = rd.GetString(1)})
                End While
            End Using
        End Using
        If lista IsNot Nothing Then procedimientos(clave) = lista
        Return lista
    End Function

    Private Function LlamarProcedimiento(w As EscritorTds, nombre As String, ps As List(Of ParametroTds),
                                         ByRef retorno As Integer, salidas As Dictionary(Of ParametroTds, Object)) As Boolean
        Dim proc = nombre.Replace("[", "").Replace("]", "").Split("."c).Last()
        Dim definicion = ParametrosDe(proc)
        If definicion Is Nothing Then
            w.ErrorToken(2812, 16, "Could not find stored procedure '" & nombre & "'.", "")
            Return False
        End If
        ' Arguments are matched only by name. An unnamed positional argument matches no parameter
        ' and ends the call with 8145, whereas SQL Server binds positional arguments in order.
        Dim EnviadoPara = Function(dp As ParametroMariaDB) ps.FirstOrDefault(Function(p) String.Equals(p.Nombre.TrimStart("@"c).TrimEnd(), dp.Nombre, StringComparison.OrdinalIgnoreCase))
        For Each p In ps
            If Not definicion.Any(Function(dp) EnviadoPara(dp) Is p) Then
                w.ErrorToken(8145, 16, p.Nombre & " is not a parameter for procedure " & proc & ".", proc)
                Return False
            End If
        Next

        Dim cmd As New MySqlCommand With {.Connection = mysql}
        Dim argumentos As New List(Of String)
        Dim previas As New StringBuilder
        Dim variables As New List(Of String)
        For i = 0 To definicion.Count - 1
            Dim dp = definicion(i)
            Dim p = EnviadoPara(dp)
            If p IsNot Nothing Then cmd.Parameters.AddWithValue("@p" & i, p.Valor)
            ' A parameter the client leaves out is passed as NULL, and an omitted OUT or INOUT one
            ' starts as NULL. No error is raised, unlike SQL Server, which uses a declared default
            ' or reports the missing argument.
            If dp.Modo = "IN" Then
                argumentos.Add(If(p Is Nothing, "NULL", "@p" & i))
            Else
                previas.Append("SET @_o" & i & " = " & If(p Is Nothing OrElse dp.Modo = "OUT", "NULL", "@p" & i) & "; ")
                argumentos.Add("@_o" & i)
                variables.Add("@_o" & i)
            End If
        Next
        cmd.CommandText = previas.ToString() & "CALL `" & proc & "`(" & String.Join(", ", argumentos) & ")"
        If Not Ejecutar(w, cmd, &HFF, proc) Then Return False

        If variables.Count > 0 Then
            Using c As New MySqlCommand("SELECT " & String.Join(", ", variables), mysql)
                Using rd = c.ExecuteReader()
                    rd.Read()
                    Dim j = 0
                    For Each dp In definicion.Where(Function(x) x.Modo <> "IN")
                        Dim v = rd.GetValue(j)
                        j += 1
                        If String.Equals(dp.Nombre, "RETURN_VALUE", StringComparison.OrdinalIgnoreCase) Then
                            If Not TypeOf v Is DBNull Then retorno = Convert.ToInt32(v)
                        Else
                            Dim p = EnviadoPara(dp)
                            If p IsNot Nothing AndAlso p.Salida Then salidas(p) = v
                        End If
                    Next
                End Using
            End Using
        End If
        Return True
    End Function

    ''' <summary>
    ''' Runs a command on MariaDB and writes each result set (COLMETADATA, ROW..., DONE with its count),
    ''' then the rows affected; an error from MariaDB becomes an ERROR token, class 16.
    ''' </summary>
    Private Function Ejecutar(w As EscritorTds, cmd As MySqlCommand, tokenDone As Integer, proc As String) As Boolean
        Try
            Using rd = cmd.ExecuteReader()
                Do
                    If rd.FieldCount > 0 Then
                        Dim esquema = rd.GetColumnSchema()
                        Dim columnas As New List(Of ColumnaTds)
                        For i = 0 To rd.FieldCount - 1
                            columnas.Add(ColumnaTds.DesdeTipo(rd.GetName(i), rd.GetFieldType(i),
                                                              If(esquema(i).ColumnSize, 0), If(esquema(i).NumericScale, 0)))
                        Next
                        w.ColMetadata(columnas)
                        Dim filas As Long = 0
                        While rd.Read()
                            w.U8(&HD1)
                            For i = 0 To columnas.Count - 1
                                columnas(i).EscribirValor(w, rd.GetValue(i))
                            Next
                            filas += 1
                        End While
                        w.Done(tokenDone, &H11, &HC1, filas)
                    End If
                Loop While rd.NextResult()
                ' Rows affected are reported once, as the reader's total for the whole command
                ' after all result sets. SQL Server instead sends a DONE after each statement.
                If rd.RecordsAffected > 0 Then w.Done(tokenDone, &H11, &HC5, rd.RecordsAffected)
            End Using
            Return True
        Catch ex As MySqlException
            ' Every error is sent with class 16 and MariaDB's own error number. The one exception
            ' is SIGNAL (1644), which becomes 50000.
            w.ErrorToken(If(ex.Number = 1644, 50000, ex.Number), 16, ex.Message, proc)
        Catch ex As Exception
            w.ErrorToken(50000, 16, ex.Message, proc)
        End Try
        Return False
    End Function

#End Region

End Class
