' Defines one contract per application kind. Each contract inherits IOEM_Base and adds an about
' box, and some also add module-name strings. OEMInfo casts the object it creates to one of these.
' If the product type does not implement the requested interface, the factory throws.
Option Explicit On
Option Strict On


Imports System

Public Interface IOEM_Server
    Inherits IOEM_Base
    ''' <summary>
    ''' pOwner is the Windows Forms form that owns the about box, and sVersion is the version string
    ''' to show.
    ''' </summary>
    Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
End Interface

Public Interface IOEM_Server2
    Inherits IOEM_Base
    Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
End Interface

Public Interface IOEM_KBModuleServer
    Inherits IOEM_Base
    Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
End Interface

Public Interface IOEM_ProjectBuilder
    Inherits IOEM_Base

    ''' <summary>
    ''' This member and the ones below it are extra to IOEM_Base; only the project-builder contract
    ''' declares them.
    ''' </summary>
    ReadOnly Property SupportInvoiceEdition() As Boolean
    Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
    ReadOnly Property SystemBasePath() As String
    ReadOnly Property Hardware() As HardwareType
    ''' <summary>
    ''' The RuntimeModule properties return the names of the runtime modules.
    ''' </summary>
    ReadOnly Property RuntimeModuleServerInst1() As String
    ReadOnly Property RuntimeModuleServerInst2() As String
    ReadOnly Property RuntimeModuleDocumentReview() As String
    ReadOnly Property RuntimeModuleValidation() As String
    ''' <summary>
    ''' A format with {0} for the number of the validation step.
    ''' </summary>
    ReadOnly Property RuntimeModuleValidationStepN() As String
    ReadOnly Property RuntimeModuleVerification() As String
End Interface

Public Interface IOEM_NeutralApp
    Inherits IOEM_Base
    ''' <summary>
    ''' Unlike the other contracts, ShowAbout here also takes the application name as a parameter.
    ''' </summary>
    Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String, ByVal sApplicationName As String)
    ''' <summary>
    ''' OEMInfo's InitNeutralResources sets ModuleName, not this property.
    ''' </summary>
    Property ApplicationName() As String
End Interface

Public Interface IOEM_SyncTool
    Inherits IOEM_Base
    Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)

    ''' <summary>
    ''' Exposes the names the sync tool needs, including the project builder's product name and the
    ''' server, KB and validation modules.
    ''' </summary>
    ReadOnly Property BatchClassMenu() As String
    ReadOnly Property StatisticsReleaseScript() As String
    ReadOnly Property ProductNameProjectBuilder() As String
    ReadOnly Property ServerModule() As String
    ReadOnly Property ServerModule2() As String
    ReadOnly Property KBModule() As String
    ReadOnly Property ValidationModule() As String
End Interface

Public Interface IOEM_Validation
    Inherits IOEM_Base

    ''' <summary>
    ''' Exposes the names of the related server, validation and correction modules.
    ''' </summary>
    ReadOnly Property ServerModule() As String
    ReadOnly Property ServerModule2() As String
    ReadOnly Property ValidationModule() As String
    ReadOnly Property CorrectionModule() As String

    Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
End Interface

Public Interface IOEM_Verification
    Inherits IOEM_Base

    ''' <summary>
    ''' Exposes only the verification module name besides the base members.
    ''' </summary>
    ReadOnly Property VerificationModule() As String

    Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
End Interface

Public Interface IOEM_Correction

    Inherits IOEM_Base

    ''' <summary>
    ''' Adds DocumentReviewModule on top of the module names that IOEM_Validation exposes.
    ''' </summary>
    ReadOnly Property ServerModule() As String
    ReadOnly Property ServerModule2() As String
    ReadOnly Property ValidationModule() As String
    ReadOnly Property CorrectionModule() As String
    ReadOnly Property DocumentReviewModule() As String

    Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)

End Interface

Public Interface IOEM_DocumentReview

    Inherits IOEM_Base

    ''' <summary>
    ''' Exposes its own module name together with the server and validation module names.
    ''' </summary>
    ReadOnly Property DocumentReviewModule() As String
    ReadOnly Property ServerModule() As String
    ReadOnly Property ServerModule2() As String
    ReadOnly Property ValidationModule() As String

    Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)

End Interface

Public Interface IOEM_KBAdministration

    Inherits IOEM_Base

    ''' <summary>
    ''' OEMInfo licenses this contract with the Configuration application type, as it does for the
    ''' project builder.
    ''' </summary>
    Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
End Interface

Public Interface IOEM_StatisticalViewer

    Inherits IOEM_Base

    ''' <summary>
    ''' Nothing beyond IOEM_Base and the about box; OEMInfo creates it without any licensing step.
    ''' </summary>
    Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
End Interface
