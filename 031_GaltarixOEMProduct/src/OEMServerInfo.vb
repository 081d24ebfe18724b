''' <summary>
''' Branding object for "Mailroom Server": that literal goes to the base, and ShowAbout forwards to
''' ShowAboutBox.
''' </summary>
Public Class OEMServerInfo
    Inherits OEMInfoBase
    Implements IOEM_Server

    Public Sub New()
        MyBase.New("Mailroom Server")
    End Sub

    Public Sub ShowAbout(ByVal pOwner As Form, ByVal sVersion As String) Implements IOEM_Server.ShowAbout
        ShowAboutBox(pOwner, sVersion)
    End Sub
End Class
