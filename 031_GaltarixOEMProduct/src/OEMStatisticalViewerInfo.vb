''' <summary>
''' Branding object for the Statistical Viewer: that literal goes to the base, and ShowAbout
''' forwards owner and version to ShowAboutBox.
''' </summary>
Public Class OEMStatisticalViewerInfo
    Inherits OEMInfoBase
    Implements IOEM_StatisticalViewer

    Public Sub New()
        MyBase.New("Statistical Viewer")
    End Sub

    Public Sub ShowAbout(ByVal pOwner As Form, ByVal sVersion As String) Implements IOEM_StatisticalViewer.ShowAbout
        ShowAboutBox(pOwner, sVersion)
    End Sub
End Class
