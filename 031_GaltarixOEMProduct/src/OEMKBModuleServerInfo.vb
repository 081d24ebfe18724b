''' <summary>
''' Branding object for the program named by KBModuleName: the base gets that constant, and
''' ShowAbout forwards owner and version to ShowAboutBox.
''' </summary>
Public Class OEMKBModuleServerInfo
    Inherits OEMInfoBase
    Implements IOEM_KBModuleServer

    Public Sub New()
        MyBase.New(KBModuleName)
    End Sub

    Public Sub ShowAbout(ByVal pOwner As Form, ByVal sVersion As String) Implements IOEM_KBModuleServer.ShowAbout
        ShowAboutBox(pOwner, sVersion)
    End Sub
End Class
