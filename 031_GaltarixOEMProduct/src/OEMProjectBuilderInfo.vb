''' <summary>
''' Branding object that the Project Builder reads through IOEM_ProjectBuilder: the constructor
''' hands ProjectBuilderModuleName to the base, ShowAbout forwards to ShowAboutBox, and the
''' read-only properties give fixed answers. Each runtime-module property returns one shared name
''' constant, the same ones the sync tool, validation and verification objects return, so a changed
''' constant changes every object that returns it. No property keeps state; SystemBasePath is worked
''' out again on each read.
''' </summary>
Public Class OEMProjectBuilderInfo
    Inherits OEMInfoBase
    Implements IOEM_ProjectBuilder

    Public Sub New()
        MyBase.New(ProjectBuilderModuleName)
    End Sub

    Public Sub ShowAbout(ByVal pOwner As Form, ByVal sVersion As String) Implements IOEM_ProjectBuilder.ShowAbout
        ShowAboutBox(pOwner, sVersion)
    End Sub

    Public ReadOnly Property SupportInvoiceEdition() As Boolean Implements IOEM_ProjectBuilder.SupportInvoiceEdition
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The folder of the installed programs.
    ''' </summary>
    Public ReadOnly Property SystemBasePath() As String Implements IOEM_ProjectBuilder.SystemBasePath
        Get
            ' The folder of the assembly that declares this class, not the working directory: an
            ' assembly loaded from D:\Apps\pb.dll gives D:\Apps.
            Return IO.Path.GetDirectoryName(GetType(OEMProjectBuilderInfo).Assembly.Location)
        End Get
    End Property

    ''' <summary>
    ''' The capture licence client gives the licence data.
    ''' </summary>
    Public ReadOnly Property Hardware() As HardwareType Implements IOEM_ProjectBuilder.Hardware
        Get
            Return HardwareType.AC_3_0_Hardware
        End Get
    End Property

    Public ReadOnly Property RuntimeModuleServerInst1() As String Implements IOEM_ProjectBuilder.RuntimeModuleServerInst1
        Get
            Return ServerModuleName
        End Get
    End Property

    Public ReadOnly Property RuntimeModuleServerInst2() As String Implements IOEM_ProjectBuilder.RuntimeModuleServerInst2
        Get
            Return ServerModule2Name
        End Get
    End Property

    Public ReadOnly Property RuntimeModuleDocumentReview() As String Implements IOEM_ProjectBuilder.RuntimeModuleDocumentReview
        Get
            Return DocumentReviewModuleName
        End Get
    End Property

    Public ReadOnly Property RuntimeModuleValidation() As String Implements IOEM_ProjectBuilder.RuntimeModuleValidation
        Get
            Return ValidationModuleName
        End Get
    End Property

    Public ReadOnly Property RuntimeModuleValidationStepN() As String Implements IOEM_ProjectBuilder.RuntimeModuleValidationStepN
        Get
            ' A composite format pattern rather than a name: String.Format with 2 gives
            ' "Validation Step 2".
            Return "Validation Step {0}"
        End Get
    End Property

    Public ReadOnly Property RuntimeModuleVerification() As String Implements IOEM_ProjectBuilder.RuntimeModuleVerification
        Get
            Return VerificationModuleName
        End Get
    End Property
End Class
