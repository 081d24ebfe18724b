''' <summary>
''' Branding object for the KB Administration program: the base gets that literal name, and
''' ShowAbout forwards owner and version to ShowAboutBox.
''' </summary>
Public Class OEMKBAdministrationInfo
    Inherits OEMInfoBase
    Implements IOEM_KBAdministration

    Public Sub New()
        MyBase.New("KB Administration")
    End Sub

    Public Sub ShowAbout(ByVal pOwner As Form, ByVal sVersion As String) Implements IOEM_KBAdministration.ShowAbout
        ShowAboutBox(pOwner, sVersion)
    End Sub
End Class
