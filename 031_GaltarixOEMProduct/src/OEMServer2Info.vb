''' <summary>
''' Branding object for the program named by ServerModule2Name: the base gets that constant, and
''' ShowAbout forwards to ShowAboutBox.
''' </summary>
Public Class OEMServer2Info
    Inherits OEMInfoBase
    Implements IOEM_Server2

    Public Sub New()
        MyBase.New(ServerModule2Name)
    End Sub

    Public Sub ShowAbout(ByVal pOwner As Form, ByVal sVersion As String) Implements IOEM_Server2.ShowAbout
        ShowAboutBox(pOwner, sVersion)
    End Sub
End Class
