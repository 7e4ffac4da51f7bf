' Holds application-wide state: a close-by-Escape flag, one shared instance of each maintenance
' and query class, formatting masks, and integer codes for the current operation mode. Module
' fields are created once, on first use of the module, and all code that reads them shares the
' same objects.
Imports System.Data.SqlClient
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports clsBuscar.clsBuscarP

Module mdlDefinicionesGlobales

    Public CerrarPorEscape As Boolean = False

    Public oMantProveedores As New evdeRia.clsMantProveedores
    Public oProcGenerales As New clsProcGenerales.clsProcGenerales
    Public oMantCXP As New evdeRia.clsMantCXP
    Public oMantProducto As New evdeRia.clsMantProductos
    Public oMantImpuestos As New evdeRia.clsMantImpuestos
    Public oMantExistencias As New evdeRia.clsMantExistencias
    Public oMantKardex As New evdeRia.clsMantKardex
    Public oConsPDT As New evdeRia.clsConsPerTiempo
    Public oMantFDP As New evdeRia.clsMantFormasDePago
    Public oConsBancos As New evdeRia.clsConsBancos


    Public Const CeroPesos As String = "$0.00"
    Public Const CeroPesosSS As String = "0.00"
    Public Const CeroCantidad As String = "0.000"

    ''' <summary>
    ''' Custom .NET masks: 1234.5 formats as "1,234.500" with MascaraCantidad and as "$1,234.50"
    ''' with MascaraMoneda.
    ''' </summary>
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraCantidadE As String = "###,###,###,##0"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraMonedaSS As String = "###,###,###,##0.00"

    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    Public Const MascaraHoraHMS As String = "HH:mm:ss"


    ''' <summary>
    ''' Mode codes 0 to 7 are plain Integers, not an enum, so any Integer can be compared against
    ''' them without a type check.
    ''' </summary>
    Public Const EnEspera As Integer = 0
    Public Const BuscandoRegistro As Integer = 1
    Public Const AgregandoRegistro As Integer = 2
    Public Const ModificandoRegistro As Integer = 3
    Public Const BorrandoRegistro As Integer = 4
    Public Const PagandoRegistro As Integer = 5
    Public Const ActualizandoRegistro As Integer = 6
    Public Const ConsultandoRegistro As Integer = 7


End Module
