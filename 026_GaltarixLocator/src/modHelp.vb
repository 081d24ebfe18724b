Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Help of the locator dialogs. A class with shared members, not a Module, so that files importing both
''' Galtarix.Shared and Galtarix.Locator keep calling the unqualified ShowHelp of Galtarix.Shared.modHelp.
''' </summary>
Public NotInheritable Class modHelp
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Opens the topic ContextID of the help file beside HelpAssembly (same name, extension .chm).
    ''' </summary>
    Public Shared Sub ShowHelp(ByVal HelpFileIndex As Integer, ByVal ContextID As Long, ByVal HelpAssembly As [Assembly], ByVal Title As String)
        Dim sHelpFile As String = IO.Path.ChangeExtension(HelpAssembly.Location, ".chm")
        Help.ShowHelp(Form.ActiveForm, sHelpFile, HelpNavigator.TopicId, CStr(ContextID))
    End Sub
End Class
