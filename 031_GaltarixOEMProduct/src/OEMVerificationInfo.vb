''' <summary>
''' Branding object for the program named by VerificationModuleName: the base gets that constant,
''' ShowAbout forwards to ShowAboutBox, and VerificationModule returns the same constant.
''' </summary>
Public Class OEMVerificationInfo
    Inherits OEMInfoBase
    Implements IOEM_Verification

    Public Sub New()
        MyBase.New(VerificationModuleName)
    End Sub

    Public Sub ShowAbout(ByVal pOwner As Form, ByVal sVersion As String) Implements IOEM_Verification.ShowAbout
        ShowAboutBox(pOwner, sVersion)
    End Sub

    Public ReadOnly Property VerificationModule() As String Implements IOEM_Verification.VerificationModule
        Get
            Return VerificationModuleName
        End Get
    End Property
End Class
