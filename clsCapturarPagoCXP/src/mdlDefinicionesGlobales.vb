''' <summary>
''' Holds one shared instance of each of four classes, reachable from anywhere in the assembly.
''' </summary>
Module mdlDefinicionesGlobales
    Public oProcGenerales As New clsProcGenerales.clsProcGenerales
    Public oMantCXP As New evdeRia.clsMantCXP
    Public oMantFDP As New evdeRia.clsMantFormasDePago
    Public oConsBancos As New evdeRia.clsConsBancos
End Module
