''' <summary>
''' Names that the sync tool reads through IOEM_SyncTool, besides its own branding: the base gets
''' "Sync Tool" and ShowAbout forwards to ShowAboutBox. Three properties build labels by putting
''' ProductName in front; the others return the shared module-name constants unchanged, so they
''' match what the Project Builder and validation objects report.
''' </summary>
Public Class OEMSyncToolInfo
    Inherits OEMInfoBase
    Implements IOEM_SyncTool

    Public Sub New()
        MyBase.New("Sync Tool")
    End Sub

    Public Sub ShowAbout(ByVal pOwner As Form, ByVal sVersion As String) Implements IOEM_SyncTool.ShowAbout
        ShowAboutBox(pOwner, sVersion)
    End Sub

    Public ReadOnly Property BatchClassMenu() As String Implements IOEM_SyncTool.BatchClassMenu
        Get
            ' Each composed label joins ProductName and a suffix with one space: if ProductName
            ' were "X", this gives "X Batch Class" and ProductNameProjectBuilder gives "X "
            ' followed by ProjectBuilderModuleName.
            Return ProductName & " Batch Class"
        End Get
    End Property

    Public ReadOnly Property StatisticsReleaseScript() As String Implements IOEM_SyncTool.StatisticsReleaseScript
        Get
            Return ProductName & " Statistics"
        End Get
    End Property

    Public ReadOnly Property ProductNameProjectBuilder() As String Implements IOEM_SyncTool.ProductNameProjectBuilder
        Get
            Return ProductName & " " & ProjectBuilderModuleName
        End Get
    End Property

    Public ReadOnly Property ServerModule() As String Implements IOEM_SyncTool.ServerModule
        Get
            Return ServerModuleName
        End Get
    End Property

    Public ReadOnly Property ServerModule2() As String Implements IOEM_SyncTool.ServerModule2
        Get
            Return ServerModule2Name
        End Get
    End Property

    Public ReadOnly Property KBModule() As String Implements IOEM_SyncTool.KBModule
        Get
            Return KBModuleName
        End Get
    End Property

    Public ReadOnly Property ValidationModule() As String Implements IOEM_SyncTool.ValidationModule
        Get
            Return ValidationModuleName
        End Get
    End Property
End Class
