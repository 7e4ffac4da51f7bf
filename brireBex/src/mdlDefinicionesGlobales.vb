' Holds app-wide shared values: display masks, grid column positions, operation modes, and the
' connection names and data-access objects that forms use.
Imports evdeRia
Imports evdeRia.clsMantPEMCL

Module mdlDefinicionesGlobales

    Public Const CeroPesos As String = "$0.00"
    ''' <summary>
    ''' Three fixed decimals with group separators, so 1234.5 formats as 1,234.500 under a culture
    ''' using comma grouping.
    ''' </summary>
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    ''' <summary>
    ''' HH is a 24-hour clock: 14:05:09 shows as 14:05:09.
    ''' </summary>
    Public Const MascaraHoraHMS As String = "HH:mm:ss"
    Public Const MascaraPuntos As String = "###,###,###,##0.00"
    ''' <summary>
    ''' Column positions run 0 to 9, and gv_Columnas equals their count.
    ''' </summary>
    Public Const gv_Secuencia As Integer = 0
    Public Const gv_Almacen As Integer = 1
    Public Const gv_Caja As Integer = 2
    Public Const gv_Operacion As Integer = 3
    Public Const gv_Cliente As Integer = 4
    Public Const gv_Nombre As Integer = 5
    Public Const gv_Fecha As Integer = 6
    Public Const gv_Hora As Integer = 7
    Public Const gv_TotalDeLaVenta As Integer = 8
    Public Const gv_Reimprimir As Integer = 9
    Public Const gv_Columnas As Integer = 10
    ''' <summary>
    ''' Modes of ucClientes (pProcesoDeOperacion): lookup, add, modify and delete.
    ''' </summary>
    Public Enum OPERACIONES
        NINGUNA = 0
        ALTAS = 2
        CAMBIOS = 3
        BAJAS = 4
    End Enum

    ''' <summary>
    ''' Both start empty; frmSeleccionarAlerta passes them to its alert query, so they must be set
    ''' before that form loads.
    ''' </summary>
    Public Server As String = ""
    Public BaseDeDatos As String = ""
    Public oMantAlmacenes As New evdeRia.clsMantAlmacenes
    Public oConsColonias As New evdeRia.clsConsColonias
    Public oMantPEMCL As New clsMantPEMCL
End Module
