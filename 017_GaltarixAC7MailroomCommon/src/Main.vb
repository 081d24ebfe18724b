''' <summary>
''' Holds the assembly name constant, visible only within this assembly.
''' </summary>
Public Module Main

#Region "Constants"

    Friend Const ASSEMBLY_NAME As String = "Galtarix.AC7.Mailroom.Common"
#End Region

End Module
