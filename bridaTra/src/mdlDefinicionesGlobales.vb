Option Explicit On
Option Strict On

Module mdlDefinicionesGlobales

    Public Server As String = ""
    Public BaseDeDatos As String = ""

    Public Const CeroPesos As String = "$0.00"
    ''' <summary>
    ''' Three decimals with group separators, so 1234.5 shows as 1,234.500 and 0 as 0.000.
    ''' </summary>
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    ''' <summary>
    ''' Two decimals with a leading dollar sign: 1234.5 shows as $1,234.50, and 0 gives the same
    ''' text as CeroPesos.
    ''' </summary>
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    ''' <summary>
    ''' Uppercase MM is the month here; lowercase mm would be minutes.
    ''' </summary>
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    ''' <summary>
    ''' "HH" is a 24-hour clock, so 13:05:00 displays as 13:05:00.
    ''' </summary>
    Public Const MascaraHoraHMS As String = "HH:mm:ss"

    Public oMantAlmacenes As New evdeRia.clsMantAlmacenes
    Public oConsColonias As New evdeRia.clsConsColonias

End Module
