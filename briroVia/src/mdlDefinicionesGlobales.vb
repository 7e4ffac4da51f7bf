''' <summary>
''' Server, database and reprint values filled from the command-line argument.
''' </summary>
Module mdlDefinicionesGlobales
    Public SRV As String = ""
    Public BDD As String = ""
    Public RIM As Integer = 0
End Module
