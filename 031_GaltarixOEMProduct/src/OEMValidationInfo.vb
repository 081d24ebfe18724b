''' <summary>
''' Branding object for the validation program: the base gets ValidationModuleName, ShowAbout
''' forwards to ShowAboutBox, and the properties return the shared module-name constants unchanged.
''' Its server names are the same constants the sync tool and Project Builder objects return.
''' </summary>
Public Class OEMValidationInfo
    Inherits OEMInfoBase
    Implements IOEM_Validation

    Public Sub New()
        MyBase.New(ValidationModuleName)
    End Sub

    Public Sub ShowAbout(ByVal pOwner As Form, ByVal sVersion As String) Implements IOEM_Validation.ShowAbout
        ShowAboutBox(pOwner, sVersion)
    End Sub

    Public ReadOnly Property ServerModule() As String Implements IOEM_Validation.ServerModule
        Get
            Return ServerModuleName
        End Get
    End Property

    Public ReadOnly Property ServerModule2() As String Implements IOEM_Validation.ServerModule2
        Get
            Return ServerModule2Name
        End Get
    End Property

    Public ReadOnly Property ValidationModule() As String Implements IOEM_Validation.ValidationModule
        Get
            Return ValidationModuleName
        End Get
    End Property

    Public ReadOnly Property CorrectionModule() As String Implements IOEM_Validation.CorrectionModule
        Get
            ' CorrectionModuleName is returned only here among these branding objects.
            Return CorrectionModuleName
        End Get
    End Property
End Class
