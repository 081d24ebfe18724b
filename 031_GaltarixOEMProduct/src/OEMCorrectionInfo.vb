''' <summary>
''' Branding for the correction module. The constructor gives the base CorrectionModuleName, and the
''' title and log prefix are derived from that name. The about box is the base's box. The other
''' properties return the fixed names of the server instances and of the validation, correction and
''' document review modules.
''' </summary>
Public Class OEMCorrectionInfo
    Inherits OEMInfoBase
    Implements IOEM_Correction

    Public Sub New()
        ' This name becomes ModuleName, so MsgBoxTitle and LogFilePrefix use it.
        MyBase.New(CorrectionModuleName)
    End Sub

    Public Sub ShowAbout(ByVal pOwner As Form, ByVal sVersion As String) Implements IOEM_Correction.ShowAbout
        ShowAboutBox(pOwner, sVersion)
    End Sub

    Public ReadOnly Property ServerModule() As String Implements IOEM_Correction.ServerModule
        Get
            Return ServerModuleName
        End Get
    End Property

    Public ReadOnly Property ServerModule2() As String Implements IOEM_Correction.ServerModule2
        Get
            Return ServerModule2Name
        End Get
    End Property

    Public ReadOnly Property ValidationModule() As String Implements IOEM_Correction.ValidationModule
        Get
            Return ValidationModuleName
        End Get
    End Property

    Public ReadOnly Property CorrectionModule() As String Implements IOEM_Correction.CorrectionModule
        Get
            Return CorrectionModuleName
        End Get
    End Property

    Public ReadOnly Property DocumentReviewModule() As String Implements IOEM_Correction.DocumentReviewModule
        Get
            Return DocumentReviewModuleName
        End Get
    End Property
End Class
