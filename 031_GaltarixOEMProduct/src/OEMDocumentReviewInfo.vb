''' <summary>
''' Branding for the document review module. It is built like the correction module's class, but it
''' starts with DocumentReviewModuleName and exposes the names of the document review, server
''' instance and validation modules.
''' </summary>
Public Class OEMDocumentReviewInfo
    Inherits OEMInfoBase
    Implements IOEM_DocumentReview

    Public Sub New()
        ' This name becomes ModuleName, so MsgBoxTitle and LogFilePrefix use it.
        MyBase.New(DocumentReviewModuleName)
    End Sub

    Public Sub ShowAbout(ByVal pOwner As Form, ByVal sVersion As String) Implements IOEM_DocumentReview.ShowAbout
        ShowAboutBox(pOwner, sVersion)
    End Sub

    Public ReadOnly Property DocumentReviewModule() As String Implements IOEM_DocumentReview.DocumentReviewModule
        Get
            Return DocumentReviewModuleName
        End Get
    End Property

    Public ReadOnly Property ServerModule() As String Implements IOEM_DocumentReview.ServerModule
        Get
            Return ServerModuleName
        End Get
    End Property

    Public ReadOnly Property ServerModule2() As String Implements IOEM_DocumentReview.ServerModule2
        Get
            Return ServerModule2Name
        End Get
    End Property

    Public ReadOnly Property ValidationModule() As String Implements IOEM_DocumentReview.ValidationModule
        Get
            Return ValidationModuleName
        End Get
    End Property
End Class
