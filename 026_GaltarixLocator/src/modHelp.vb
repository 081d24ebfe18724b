Imports System.Reflection

''' <summary>
''' Help of the locator dialogs. A class with shared members, not a Module, so that files importing both
''' Galtarix.Shared and Galtarix.Locator keep calling the unqualified ShowHelp of Galtarix.Shared.modHelp.
''' </summary>
Public NotInheritable Class modHelp
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Opens the help of HelpAssembly through Galtarix.Shared (command 0: the topic ContextID).
    ''' </summary>
    Public Shared Sub ShowHelp(ByVal Command As Integer, ByVal ContextID As Long, ByVal HelpAssembly As [Assembly], ByVal Title As String)
        Galtarix.Shared.modHelp.ShowHelp(Command, CInt(ContextID), HelpAssembly, Title, "")
    End Sub
End Class
