''' <summary>
''' The branding of a program that names itself: InitNeutralResources sets the module name.
''' </summary>
Public Class OEMNeutralAppInfo
    Inherits OEMInfoBase
    Implements IOEM_NeutralApp

    Public Sub New()
        MyBase.New("")
    End Sub

    Public Property ApplicationName() As String Implements IOEM_NeutralApp.ApplicationName

    Public Sub ShowAbout(ByVal pOwner As Form, ByVal sVersion As String, ByVal sApplicationName As String) Implements IOEM_NeutralApp.ShowAbout
        ShowAboutBox(pOwner, sVersion, sApplicationName)
    End Sub
End Class
