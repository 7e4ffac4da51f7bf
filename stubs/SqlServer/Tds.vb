' Stand-in for SQL Server: the TDS 7.4 tokens and data types it reads and writes (MS-TDS, public specification).
Imports System.Numerics

''' <summary>Writes a token stream (little-endian) for the reply to one request.</summary>
Public Class EscritorTds
    Public ReadOnly Buffer As New MemoryStream

    Public Sub Bytes(b() As Byte)
        Buffer.Write(b, 0, b.Length)
    End Sub
    Public Sub U8(v As Integer)
        Buffer.WriteByte(CByte(v And &HFF))
    End Sub
    Public Sub U16(v As Integer)
        Bytes(BitConverter.GetBytes(CUShort(v And &HFFFF)))
    End Sub
    Public Sub I32(v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub I64(v As Long)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub BVarChar(s As String)
        s = If(s, "")
        If s.Length > 255 Then s = s.Substring(0, 255)
        U8(s.Length)
        Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub UsVarChar(s As String)
        s = If(s, "")
        U16(s.Length)
        Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub EnvChange(tipo As Integer, nuevo As String, anterior As String)
        U8(&HE3)
        U16(3 + 2 * (nuevo.Length + anterior.Length))
        U8(tipo)
        BVarChar(nuevo)
        BVarChar(anterior)
    End Sub
    Public Sub EnvChangeBytes(tipo As Integer, nuevo() As Byte)
        U8(&HE3)
        U16(3 + nuevo.Length)
        U8(tipo)
        U8(nuevo.Length)
        Bytes(nuevo)
        U8(0)
    End Sub

    ''' <summary>DONE (&amp;HFD), DONEPROC (&amp;HFE) or DONEINPROC (&amp;HFF).</summary>
    Public Sub Done(token As Integer, estado As Integer, comando As Integer, filas As Long)
        U8(token)
        U16(estado)
        U16(comando)
        I64(filas)
    End Sub

    Public Sub ErrorToken(numero As Integer, clase As Integer, mensaje As String, procedimiento As String)
        Const servidor As String = "SqlServerStandIn"
        U8(&HAA)
        U16(4 + 1 + 1 + 2 + 2 * mensaje.Length + 1 + 2 * servidor.Length + 1 + 2 * procedimiento.Length + 4)
        I32(numero)
        ' State is always 1 in this stub, whereas SQL Server sends the state of the error it
        ' raised.
        U8(1)
        U8(clase)
        UsVarChar(mensaje)
        BVarChar(servidor)
        BVarChar(procedimiento)
        ' The line number is always 1 in this stub, whereas SQL Server sends the line of the batch
        ' or procedure that failed.
        I32(1)
    End Sub

    Public Sub LoginAck()
        Const nombre As String = "SqlServerStandIn"
        U8(&HAD)
        U16(1 + 4 + 1 + 2 * nombre.Length + 4)
        U8(1)
        Bytes({&H74, 0, 0, 4})
        BVarChar(nombre)
        Bytes({11, 0, 0, 0})
    End Sub

    Public Sub ColMetadata(columnas As List(Of ColumnaTds))
        U8(&H81)
        U16(columnas.Count)
        For Each c In columnas
            ' Every column goes out with user type 0 and flags 1 (nullable), whatever the source
            ' column is, whereas SQL Server sends each column's real flags.
            I32(0)
            U16(1)
            c.EscribirTipo(Me)
            BVarChar(c.Nombre)
        Next
    End Sub

    Public Sub ReturnValue(ordinal As Integer, nombre As String, c As ColumnaTds, valor As Object)
        U8(&HAC)
        U16(ordinal)
        BVarChar(nombre)
        U8(1)
        I32(0)
        U16(1)
        c.EscribirTipo(Me)
        c.EscribirValor(Me, valor)
    End Sub
End Class

''' <summary>The kinds of column this stand-in sends: each .NET type from MariaDB gets one.</summary>
Public Enum ClaseTds
    Bit
    Int1
    Int2
    Int4
    Int8
    Flt4
    Flt8
    Dec
    Fecha
    Hora
    Texto
    TextoMax
    Binario
    BinarioMax
End Enum

Public Class ColumnaTds
    ' Collation SQL_Latin1_General_CP1_CI_AS (LCID 1033, code page 1252).
    Public Shared ReadOnly Cotejo() As Byte = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly Base1900 As New DateTime(1900, 1, 1)

    Public Nombre As String
    Public Clase As ClaseTds
    Public Escala As Integer

    Public Sub New(nombre As String, clase As ClaseTds, Optional escala As Integer = 0)
        Me.Nombre = nombre
        Me.Clase = clase
        Me.Escala = escala
    End Sub

    ''' <summary>Chooses the TDS type for a .NET type; size is the declared length in characters or bytes.</summary>
    Public Shared Function DesdeTipo(nombre As String, t As Type, tamano As Integer, escala As Integer) As ColumnaTds
        Select Case t
            Case GetType(Boolean) : Return New ColumnaTds(nombre, ClaseTds.Bit)
            Case GetType(Byte) : Return New ColumnaTds(nombre, ClaseTds.Int1)
            Case GetType(SByte), GetType(Short) : Return New ColumnaTds(nombre, ClaseTds.Int2)
            Case GetType(UShort), GetType(Integer) : Return New ColumnaTds(nombre, ClaseTds.Int4)
            Case GetType(UInteger), GetType(Long) : Return New ColumnaTds(nombre, ClaseTds.Int8)
            Case GetType(ULong) : Return New ColumnaTds(nombre, ClaseTds.Dec, 0)
            Case GetType(Single) : Return New ColumnaTds(nombre, ClaseTds.Flt4)
            Case GetType(Double) : Return New ColumnaTds(nombre, ClaseTds.Flt8)
            Case GetType(Decimal) : Return New ColumnaTds(nombre, ClaseTds.Dec, Math.Max(0, Math.Min(escala, 38)))
            Case GetType(DateTime), GetType(DateTimeOffset) : Return New ColumnaTds(nombre, ClaseTds.Fecha)
            Case GetType(TimeSpan) : Return New ColumnaTds(nombre, ClaseTds.Hora)
            Case GetType(Byte()) : Return New ColumnaTds(nombre, If(tamano > 0 AndAlso tamano <= 8000, ClaseTds.Binario, ClaseTds.BinarioMax))
            Case Else : Return New ColumnaTds(nombre, If(tamano > 0 AndAlso tamano <= 4000, ClaseTds.Texto, ClaseTds.TextoMax))
        End Select
    End Function

    Public Sub EscribirTipo(w As EscritorTds)
        Select Case Clase
            Case ClaseTds.Bit : w.U8(&H68) : w.U8(1)
            Case ClaseTds.Int1 : w.U8(&H26) : w.U8(1)
            Case ClaseTds.Int2 : w.U8(&H26) : w.U8(2)
            Case ClaseTds.Int4 : w.U8(&H26) : w.U8(4)
            Case ClaseTds.Int8 : w.U8(&H26) : w.U8(8)
            Case ClaseTds.Flt4 : w.U8(&H6D) : w.U8(4)
            Case ClaseTds.Flt8 : w.U8(&H6D) : w.U8(8)
            ' Precision is always 38 in this stub, whereas SQL Server announces the column's
            ' declared precision.
            Case ClaseTds.Dec : w.U8(&H6A) : w.U8(17) : w.U8(38) : w.U8(Escala)
            ' Every date or date-time value goes out as datetime, with steps of 1/300 s, and a
            ' DateTimeOffset also loses its offset, whereas SQL Server keeps the column's own date
            ' type.
            Case ClaseTds.Fecha : w.U8(&H6F) : w.U8(8)
            Case ClaseTds.Hora : w.U8(&H29) : w.U8(7)
            ' Text columns always announce 8000 bytes and the fixed collation, whatever length was
            ' declared, whereas SQL Server sends the column's own length and collation.
            Case ClaseTds.Texto : w.U8(&HE7) : w.U16(8000) : w.Bytes(Cotejo)
            Case ClaseTds.TextoMax : w.U8(&HE7) : w.U16(&HFFFF) : w.Bytes(Cotejo)
            Case ClaseTds.Binario : w.U8(&HA5) : w.U16(8000)
            Case ClaseTds.BinarioMax : w.U8(&HA5) : w.U16(&HFFFF)
        End Select
    End Sub

    Public Sub EscribirValor(w As EscritorTds, v As Object)
        Dim nulo As Boolean = v Is Nothing OrElse TypeOf v Is DBNull
        Select Case Clase
            Case ClaseTds.Texto, ClaseTds.Binario
                If nulo Then w.U16(&HFFFF) : Return
                Dim b = Octetos(v)
                If b.Length > 8000 Then ReDim Preserve b(7999)
                w.U16(b.Length) : w.Bytes(b)
            Case ClaseTds.TextoMax, ClaseTds.BinarioMax
                If nulo Then w.I64(-1) : Return
                Dim b = Octetos(v)
                w.I64(b.Length)
                If b.Length > 0 Then w.I32(b.Length) : w.Bytes(b)
                w.I32(0)
            Case Else
                If nulo Then w.U8(0) : Return
                Select Case Clase
                    Case ClaseTds.Bit : w.U8(1) : w.U8(If(Convert.ToBoolean(v), 1, 0))
                    Case ClaseTds.Int1 : w.U8(1) : w.U8(Convert.ToByte(v))
                    Case ClaseTds.Int2 : w.U8(2) : w.Bytes(BitConverter.GetBytes(Convert.ToInt16(v)))
                    Case ClaseTds.Int4 : w.U8(4) : w.I32(Convert.ToInt32(v))
                    Case ClaseTds.Int8 : w.U8(8) : w.I64(Convert.ToInt64(v))
                    Case ClaseTds.Flt4 : w.U8(4) : w.Bytes(BitConverter.GetBytes(Convert.ToSingle(v)))
                    Case ClaseTds.Flt8 : w.U8(8) : w.Bytes(BitConverter.GetBytes(Convert.ToDouble(v)))
                    Case ClaseTds.Dec
                        Dim n As BigInteger = New BigInteger(Math.Round(Convert.ToDecimal(v) * CDec(Math.Pow(10, Math.Min(Escala, 28))), 0))
                        If Escala > 28 Then n *= BigInteger.Pow(10, Escala - 28)
                        Dim m = BigInteger.Abs(n).ToByteArray()
                        w.U8(17) : w.U8(If(n.Sign < 0, 0, 1))
                        Dim d(15) As Byte
                        Array.Copy(m, d, Math.Min(m.Length, 16))
                        w.Bytes(d)
                    Case ClaseTds.Fecha
                        Dim f As DateTime = If(TypeOf v Is DateTimeOffset, CType(v, DateTimeOffset).DateTime, Convert.ToDateTime(v))
                        Dim dias = CInt(Math.Floor((f.Date - Base1900).TotalDays))
                        Dim tics = CLng(Math.Round(f.TimeOfDay.Ticks / 10000.0 * 0.3))
                        If tics >= 300L * 86400 Then dias += 1 : tics = 0
                        w.U8(8) : w.I32(dias) : w.I32(CInt(tics))
                    Case ClaseTds.Hora
                        Dim t = CType(v, TimeSpan).Ticks Mod TimeSpan.TicksPerDay
                        If t < 0 Then t += TimeSpan.TicksPerDay
                        w.U8(5) : w.Bytes(BitConverter.GetBytes(t).Take(5).ToArray())
                End Select
        End Select
    End Sub

    Private Function Octetos(v As Object) As Byte()
        If Clase = ClaseTds.Binario OrElse Clase = ClaseTds.BinarioMax Then
            If TypeOf v Is Byte() Then Return CType(v, Byte())
            Return Encoding.UTF8.GetBytes(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))
        End If
        Dim s As String
        If TypeOf v Is Byte() Then
            s = Encoding.UTF8.GetString(CType(v, Byte()))
        Else
            s = Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
        End If
        Return Encoding.Unicode.GetBytes(s)
    End Function
End Class

''' <summary>One parameter of an RPC request, with its TDS type and its value as a .NET object.</summary>
Public Class ParametroTds
    Public Nombre As String
    Public Salida As Boolean
    Public TipoTds As Integer
    Public Longitud As Integer
    Public Valor As Object = DBNull.Value

    ''' <summary>The .NET type the client expects back for an output parameter of this TDS type.</summary>
    Public Function TipoNet() As Type
        Select Case TipoTds
            Case &H32, &H68 : Return GetType(Boolean)
            Case &H30 : Return GetType(Byte)
            Case &H34 : Return GetType(Short)
            Case &H38 : Return GetType(Integer)
            Case &H7F : Return GetType(Long)
            Case &H26
                Select Case Longitud
                    Case 1 : Return GetType(Byte)
                    Case 2 : Return GetType(Short)
                    Case 4 : Return GetType(Integer)
                    Case Else : Return GetType(Long)
                End Select
            Case &H3B : Return GetType(Single)
            Case &H3E : Return GetType(Double)
            Case &H6D : Return If(Longitud = 4, GetType(Single), GetType(Double))
            Case &H6A, &H6C, &H6E, &H3C, &H7A : Return GetType(Decimal)
            Case &H6F, &H3D, &H3A, &H28, &H2A, &H2B : Return GetType(DateTime)
            Case &H29 : Return GetType(TimeSpan)
            Case &H22, &HA5, &HAD : Return GetType(Byte())
            Case Else : Return GetType(String)
        End Select
    End Function
End Class

''' <summary>Reads a request payload: headers, strings and typed RPC parameters.</summary>
Public Class LectorTds
    Private ReadOnly d() As Byte
    Public Pos As Integer

    Shared Sub New()
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
    End Sub

    Public Sub New(datos() As Byte)
        d = datos
    End Sub

    Public ReadOnly Property Fin As Boolean
        Get
            Return Pos >= d.Length
        End Get
    End Property
    Public Function U8() As Integer
        Pos += 1
        Return d(Pos - 1)
    End Function
    Public Function U16() As Integer
        Pos += 2
        Return BitConverter.ToUInt16(d, Pos - 2)
    End Function
    Public Function I32() As Integer
        Pos += 4
        Return BitConverter.ToInt32(d, Pos - 4)
    End Function
    Public Function I64() As Long
        Pos += 8
        Return BitConverter.ToInt64(d, Pos - 8)
    End Function
    Public Function Leer(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Array.Copy(d, Pos, b, 0, n)
        Pos += n
        Return b
    End Function
    Public Function Unicode(caracteres As Integer) As String
        Dim s = Encoding.Unicode.GetString(d, Pos, caracteres * 2)
        Pos += caracteres * 2
        Return s
    End Function

    ''' <summary>Skips ALL_HEADERS (TDS 7.2 and later), which start SQL batch and RPC requests.</summary>
    Public Sub SaltarEncabezados()
        If d.Length >= 4 Then
            Dim total = BitConverter.ToInt32(d, 0)
            If total >= 4 AndAlso total <= d.Length Then Pos = total
        End If
    End Sub

    Public Function Parametro() As ParametroTds
        Dim p As New ParametroTds
        p.Nombre = Unicode(U8())
        p.Salida = (U8() And 1) = 1
        p.TipoTds = U8()
        Dim cotejo() As Byte = Nothing
        Dim escala As Integer = 0
        Dim plp As Boolean = False
        Select Case p.TipoTds
            Case &H1F : p.Longitud = 0
            Case &H30, &H32 : p.Longitud = 1
            Case &H34 : p.Longitud = 2
            Case &H38, &H3A, &H3B, &H7A : p.Longitud = 4
            Case &H3C, &H3D, &H3E, &H7F : p.Longitud = 8
            Case &H24, &H26, &H68, &H6D, &H6E, &H6F : p.Longitud = U8()
            Case &H6A, &H6C : p.Longitud = U8() : U8() : escala = U8()
            Case &H28
            Case &H29, &H2A, &H2B : escala = U8()
            Case &HA5, &HAD
                p.Longitud = U16() : plp = p.Longitud = &HFFFF
            Case &HA7, &HAF, &HE7, &HEF
                p.Longitud = U16() : plp = p.Longitud = &HFFFF : cotejo = Leer(5)
            Case &H22 : p.Longitud = I32()
            Case &H23, &H63 : p.Longitud = I32() : cotejo = Leer(5)
            ' Any other type, such as sql_variant (0x62), xml (0xF1) or a table-valued parameter
            ' (0xF3), throws here, whereas SQL Server accepts these.
            Case Else
                Throw New NotSupportedException("Tipo TDS no admitido en el parámetro " & p.Nombre & ": 0x" & Hex(p.TipoTds))
        End Select

        Dim b() As Byte = Nothing
        Select Case p.TipoTds
            Case &H1F
            Case &H30, &H32, &H34, &H38, &H3A, &H3B, &H7A, &H3C, &H3D, &H3E, &H7F
                b = Leer(p.Longitud)
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF
                If plp Then
                    b = LeerPlp()
                Else
                    Dim n = U16()
                    If n <> &HFFFF Then b = Leer(n)
                End If
            Case &H22, &H23, &H63
                Dim n = I32()
                If n >= 0 Then b = Leer(n)
            Case Else
                Dim n = U8()
                If n > 0 Then b = Leer(n)
        End Select
        If b IsNot Nothing Then p.Valor = Decodificar(p.TipoTds, b, escala, cotejo)
        Return p
    End Function

    Private Function LeerPlp() As Byte()
        Dim total = I64()
        If total = -1 Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            ms.Write(Leer(n), 0, n)
        Loop
        Return ms.ToArray()
    End Function

    Private Shared Function Decodificar(tipo As Integer, b() As Byte, escala As Integer, cotejo() As Byte) As Object
        Select Case tipo
            Case &H32, &H68 : Return b(0) <> 0
            Case &H30 : Return b(0)
            Case &H34 : Return BitConverter.ToInt16(b, 0)
            Case &H38 : Return BitConverter.ToInt32(b, 0)
            Case &H7F : Return BitConverter.ToInt64(b, 0)
            Case &H26
                Select Case b.Length
                    Case 1 : Return b(0)
                    Case 2 : Return BitConverter.ToInt16(b, 0)
                    Case 4 : Return BitConverter.ToInt32(b, 0)
                    Case Else : Return BitConverter.ToInt64(b, 0)
                End Select
            Case &H3B : Return BitConverter.ToSingle(b, 0)
            Case &H3E : Return BitConverter.ToDouble(b, 0)
            Case &H6D : Return If(b.Length = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
            Case &H3C, &H7A, &H6E
                Dim n As Long = If(b.Length = 4, BitConverter.ToInt32(b, 0),
                                   (CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4))
                Return CDec(n) / 10000D
            Case &H6A, &H6C
                Dim m As New BigInteger(b.Skip(1).Concat({CByte(0)}).ToArray())
                Dim v = CDec(m) / CDec(Math.Pow(10, escala))
                Return If(b(0) = 0, -v, v)
            Case &H3A, &H3D, &H6F
                If b.Length = 4 Then
                    Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                End If
                Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) / 0.3))
            Case &H28 : Return DateTime.MinValue.AddDays(Entero(b, 0, 3))
            Case &H29 : Return TimeSpan.FromTicks(Entero(b, 0, b.Length) * CLng(Math.Pow(10, 7 - escala)))
            Case &H2A, &H2B
                Dim nt = If(escala <= 2, 3, If(escala <= 4, 4, 5))
                ' For datetimeoffset (0x2B), this returns the stored UTC date and time and drops
                ' the two offset bytes that follow, whereas SQL Server keeps the offset.
                Return DateTime.MinValue.AddDays(Entero(b, nt, 3)).AddTicks(Entero(b, 0, nt) * CLng(Math.Pow(10, 7 - escala)))
            Case &H24 : Return New Guid(b)
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(b)
            Case &HA7, &HAF, &H23 : Return PaginaDeCodigos(cotejo).GetString(b)
            Case Else : Return b
        End Select
    End Function

    Private Shared Function Entero(b() As Byte, desde As Integer, n As Integer) As Long
        Dim v As Long = 0
        For i = n - 1 To 0 Step -1
            v = (v << 8) Or b(desde + i)
        Next
        Return v
    End Function

    ''' <summary>char, varchar and text come in the code page of the collation this stand-in announces (1252).</summary>
    Private Shared Function PaginaDeCodigos(cotejo() As Byte) As Encoding
        ' The collation argument is ignored, so char data is always read as code page 1252,
        ' whereas SQL Server uses the code page of the collation the client sent.
        Return Encoding.GetEncoding(1252)
    End Function
End Class
