Namespace Global.Galtarix.ProjectExtension

    ''' <summary>
    ''' The application as the project extension's dialogs see it.
    ''' </summary>
    Public Interface IApplication
        ReadOnly Property MsgBoxTitle() As String
        ReadOnly Property PrivateFolder() As String
    End Interface

    Public Module modMain
        Public oIApplication As IApplication
    End Module

End Namespace
