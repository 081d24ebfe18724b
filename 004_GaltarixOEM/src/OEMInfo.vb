' Loads the OEM product assembly, creates one named info object from it for the calling
' application and, for most applications, checks the licence before handing the object back. Every
' public Init method follows the same path: InitResources loads the assembly and instantiates
' "Galtarix.OEM.Product.<TypeName>", the result is cast to the requested interface, and then
' InitLicensing may build a Licensing object. That Licensing object is attached to the returned
' object's License property. All failures are rethrown as plain Exceptions whose text comes from
' localized format strings. The one shared field m_oLicense is replaced on every licensing call,
' so the License property always reflects the most recent check.
Option Explicit On
Option Strict On

Imports System.Reflection

Public Class OEMInfo 'global OEM class factory
    ''' <summary>
    ''' Supplies the localized error formats used in every failure path; each format receives the
    ''' full type or assembly name as {0}.
    ''' </summary>
    Private m_oResMgr As Resources.ResourceManager
    ''' <summary>
    ''' Used both as the file name, with ".dll" appended, and as the namespace prefix of every
    ''' type looked up, e.g. "Galtarix.OEM.Product.OEMServerInfo".
    ''' </summary>
    Public Const DllName As String = "Galtarix.OEM.Product"

    Public Sub New()
        ' Built before any Init call can run, because every error branch below formats its message
        ' through this manager.
        m_oResMgr = New Resources.ResourceManager("Galtarix.OEM.clsOEMInfo_lng", GetType(OEMInfo).Module.Assembly)
    End Sub

    ''' <summary>
    ''' The ByRef bValid lets a handler pass its verdict back to the code that raises the event.
    ''' </summary>
    Public Event ValidateLicense(ByVal HardwareKey As String, ByVal CustomerName As String, ByVal ExpirationDate As String, ByVal MaxFields As Integer, ByVal ClsOnly As Boolean, ByVal CheckSum As Integer, ByVal Type As Integer, ByVal LayoutCls As Boolean, ByVal AFC As Boolean, ByRef bValid As Boolean)

    ''' <summary>
    ''' Nothing until some Init method reaches InitLicensing; after that it is the Licensing built
    ''' by the latest such call, even one that failed.
    ''' </summary>
    Public ReadOnly Property License() As Galtarix.OEM.Licensing
        Get
            Return m_oLicense
        End Get
    End Property

    Private m_oLicense As Licensing
    ''' <summary>
    ''' Always creates and stores a new Licensing, even when it then returns False. With the dongle
    ''' or HASP flag set it returns True without calling Exists. For example, ACDongle=True and
    ''' HASP=False gives True. Only when both flags are False does the result depend on Exists for
    ''' sPath.
    ''' </summary>
    Private Function InitLicensing(ByVal eAppType As Licensing.eApplicationType, ByVal sMsgBoxTitle As String, ByVal sPath As String, ByVal LicensingViaACDongle As Boolean, ByVal LicensingViaHASP As Boolean) As Boolean
        m_oLicense = New Licensing(sPath, eAppType, sMsgBoxTitle, LicensingViaACDongle, LicensingViaHASP)
        If LicensingViaACDongle Or LicensingViaHASP Then
            Return True
        End If
        Return m_oLicense.Exists()
    End Function

    ''' <summary>
    ''' The licence files lie in the resources folder.
    ''' </summary>
    Public Function InitServerResources(ByVal sPath As String) As IOEM_Server
        ' Passes the same folder for the resources and the licence, as the summary above
        ' describes.
        Return InitServerResources(sPath, sPath)
    End Function

    ''' <summary>
    ''' The result is Nothing when licensing fails. Loading and cast errors throw instead, so
    ''' callers must handle both outcomes.
    ''' </summary>
    Public Function InitServerResources(ByVal sResourcesPath As String, ByVal sLicensePath As String) As IOEM_Server
        Dim oUI As IOEM_Server

        Dim sInterfaceName As String = "OEMServerInfo"
        Dim sMsg As String

        ' The Catch also covers an InvalidCastException when the created type does not implement
        ' IOEM_Server, so every failure is reported as the interface being unsupported.
        Try
            oUI = CType(InitResources(sInterfaceName, sResourcesPath), IOEM_Server)
        Catch ex As Exception
            sMsg = String.Format(m_oResMgr.GetString("ErrorInterfaceNotSupported"), DllName & "." & sInterfaceName) & vbCrLf & ex.Message
            Throw New Exception(sMsg)
        End Try

        ' The info object's own flags choose the licensing mode, and Production is the application
        ' type. A failed check still replaces m_oLicense.
        If Not InitLicensing(Licensing.eApplicationType.Production, oUI.MsgBoxTitle, sLicensePath, oUI.LicensingViaACDongle, oUI.LicensingViaHASP) Then
            Return Nothing
        End If

        ' The licence is assigned only after a successful check.
        oUI.License = m_oLicense
        Return oUI
    End Function

    ''' <summary>
    ''' Same flow as InitServerResources, but for the type OEMServer2Info.
    ''' </summary>
    Public Function InitServer2Resources(ByVal sResourcesPath As String, ByVal sLicensePath As String) As IOEM_Server2
        Dim oUI As IOEM_Server2

        Dim sInterfaceName As String = "OEMServer2Info"
        Dim sMsg As String

        Try
            oUI = CType(InitResources(sInterfaceName, sResourcesPath), IOEM_Server2)
        Catch ex As Exception
            sMsg = String.Format(m_oResMgr.GetString("ErrorInterfaceNotSupported"), DllName & "." & sInterfaceName) & vbCrLf & ex.Message
            Throw New Exception(sMsg)
        End Try

        If Not InitLicensing(Licensing.eApplicationType.Production, oUI.MsgBoxTitle, sLicensePath, oUI.LicensingViaACDongle, oUI.LicensingViaHASP) Then
            Return Nothing
        End If

        oUI.License = m_oLicense
        Return oUI
    End Function

    ''' <summary>
    ''' Same flow as InitServerResources, but for the type OEMKBModuleServerInfo.
    ''' </summary>
    Public Function InitKBModuleServerResources(ByVal sResourcesPath As String, ByVal sLicensePath As String) As IOEM_KBModuleServer
        Dim oUI As IOEM_KBModuleServer

        Dim sInterfaceName As String = "OEMKBModuleServerInfo"
        Dim sMsg As String

        Try
            oUI = CType(InitResources(sInterfaceName, sResourcesPath), IOEM_KBModuleServer)
        Catch ex As Exception
            sMsg = String.Format(m_oResMgr.GetString("ErrorInterfaceNotSupported"), DllName & "." & sInterfaceName) & vbCrLf & ex.Message
            Throw New Exception(sMsg)
        End Try

        If Not InitLicensing(Licensing.eApplicationType.Production, oUI.MsgBoxTitle, sLicensePath, oUI.LicensingViaACDongle, oUI.LicensingViaHASP) Then
            Return Nothing
        End If

        oUI.License = m_oLicense
        Return oUI
    End Function

    ''' <summary>
    ''' The licence files lie in the resources folder.
    ''' </summary>
    Public Function InitProjectBuilderResources(ByVal sPath As String) As IOEM_ProjectBuilder
        ' Uses one folder for both resources and licence.
        Return InitProjectBuilderResources(sPath, sPath)
    End Function

    Public Function InitProjectBuilderResources(ByVal sResourcesPath As String, ByVal sLicensePath As String) As IOEM_ProjectBuilder
        Dim oUI As IOEM_ProjectBuilder

        Dim sInterfaceName As String = "OEMProjectBuilderInfo"
        Dim sMsg As String

        Try
            oUI = CType(InitResources(sInterfaceName, sResourcesPath), IOEM_ProjectBuilder)
        Catch ex As Exception
            sMsg = String.Format(m_oResMgr.GetString("ErrorInterfaceNotSupported"), DllName & "." & sInterfaceName) & vbCrLf & ex.Message
            Throw New Exception(sMsg)
        End Try

        ' The Configuration application type is used here, unlike the Production type of the
        ' server variants.
        If Not InitLicensing(Licensing.eApplicationType.Configuration, oUI.MsgBoxTitle, sLicensePath, oUI.LicensingViaACDongle, oUI.LicensingViaHASP) Then
            Return Nothing
        End If

        oUI.License = m_oLicense
        Return oUI
    End Function

    ''' <summary>
    ''' No licensing runs here, and the second argument is the module name rather than a licence
    ''' path.
    ''' </summary>
    Public Function InitNeutralResources(ByVal sResourcesPath As String, ByVal sAppName As String) As IOEM_NeutralApp
        Dim oUI As IOEM_NeutralApp

        Dim sInterfaceName As String = "OEMNeutralAppInfo"
        Dim sMsg As String

        Try
            oUI = CType(InitResources(sInterfaceName, sResourcesPath), IOEM_NeutralApp)
            ' Because this runs inside the Try, an exception from the ModuleName setter is also
            ' reported as an unsupported interface.
            oUI.ModuleName = sAppName
        Catch ex As Exception
            sMsg = String.Format(m_oResMgr.GetString("ErrorInterfaceNotSupported"), DllName & "." & sInterfaceName) & vbCrLf & ex.Message
            Throw New Exception(sMsg)
        End Try

        Return oUI
    End Function

    ''' <summary>
    ''' No licensing step runs here, and License is never assigned by this method.
    ''' </summary>
    Public Function InitSyncToolResources(ByVal sResourcesPath As String, ByVal sLicensePath As String) As IOEM_SyncTool
        Dim oUI As IOEM_SyncTool

        Dim sInterfaceName As String = "OEMSyncToolInfo"
        Dim sMsg As String

        Try
            oUI = CType(InitResources(sInterfaceName, sResourcesPath), IOEM_SyncTool)
        Catch ex As Exception
            sMsg = String.Format(m_oResMgr.GetString("ErrorInterfaceNotSupported"), DllName & "." & sInterfaceName) & vbCrLf & ex.Message
            Throw New Exception(sMsg)
        End Try

        Return oUI
    End Function

    ''' <summary>
    ''' With bCheckLicense False, licensing is skipped entirely: m_oLicense keeps its previous value
    ''' and the object's License is not set.
    ''' </summary>
    Public Function InitValidationResources(ByVal sResourcesPath As String, ByVal sLicensePath As String, ByVal bCheckLicense As Boolean) As IOEM_Validation
        Dim oUI As IOEM_Validation

        Dim sInterfaceName As String = "OEMValidationInfo"
        Dim sMsg As String

        Try
            oUI = CType(InitResources(sInterfaceName, sResourcesPath), IOEM_Validation)
        Catch ex As Exception
            sMsg = String.Format(m_oResMgr.GetString("ErrorInterfaceNotSupported"), DllName & "." & sInterfaceName) & vbCrLf & ex.Message
            Throw New Exception(sMsg)
        End Try

        If bCheckLicense Then
            ' The Validation application type is used.
            If InitLicensing(Licensing.eApplicationType.Validation, oUI.MsgBoxTitle, sLicensePath, oUI.LicensingViaACDongle, oUI.LicensingViaHASP) Then
                oUI.License = m_oLicense
                Return oUI
            Else
                Return Nothing
            End If
        Else
            Return oUI
        End If
    End Function

    ''' <summary>
    ''' Follows the same optional-licensing pattern as InitValidationResources and also passes the
    ''' Validation application type.
    ''' </summary>
    Public Function InitVerificationResources(ByVal sResourcesPath As String, ByVal sLicensePath As String, ByVal bCheckLicense As Boolean) As IOEM_Verification
        Dim oUI As IOEM_Verification

        Dim sInterfaceName As String = "OEMVerificationInfo"
        Dim sMsg As String

        Try
            oUI = CType(InitResources(sInterfaceName, sResourcesPath), IOEM_Verification)
        Catch ex As Exception
            sMsg = String.Format(m_oResMgr.GetString("ErrorInterfaceNotSupported"), DllName & "." & sInterfaceName) & vbCrLf & ex.Message
            Throw New Exception(sMsg)
        End Try

        If bCheckLicense Then
            If InitLicensing(Licensing.eApplicationType.Validation, oUI.MsgBoxTitle, sLicensePath, oUI.LicensingViaACDongle, oUI.LicensingViaHASP) Then
                oUI.License = m_oLicense
                Return oUI
            Else
                Return Nothing
            End If
        Else
            Return oUI
        End If
    End Function

    ''' <summary>
    ''' Uses the same optional-licensing pattern, with the Correction application type.
    ''' </summary>
    Public Function InitCorrectionResources(ByVal sResourcesPath As String, ByVal sLicensePath As String, ByVal bCheckLicense As Boolean) As IOEM_Correction
        Dim oUI As IOEM_Correction

        Dim sInterfaceName As String = "OEMCorrectionInfo"
        Dim sMsg As String

        Try
            oUI = CType(InitResources(sInterfaceName, sResourcesPath), IOEM_Correction)
        Catch ex As Exception
            sMsg = String.Format(m_oResMgr.GetString("ErrorInterfaceNotSupported"), DllName & "." & sInterfaceName) & vbCrLf & ex.Message
            Throw New Exception(sMsg)
        End Try

        If bCheckLicense Then
            If InitLicensing(Licensing.eApplicationType.Correction, oUI.MsgBoxTitle, sLicensePath, oUI.LicensingViaACDongle, oUI.LicensingViaHASP) Then
                oUI.License = m_oLicense
                Return oUI
            Else
                Return Nothing
            End If
        Else
            Return oUI
        End If
    End Function

    ''' <summary>
    ''' Uses the same optional-licensing pattern, but licenses with the Production application type.
    ''' </summary>
    Public Function InitDocumentReviewResources(ByVal sResourcesPath As String, ByVal sLicensePath As String, ByVal bCheckLicense As Boolean) As IOEM_DocumentReview
        Dim oUI As IOEM_DocumentReview

        Dim sInterfaceName As String = "OEMDocumentReviewInfo"
        Dim sMsg As String

        Try
            oUI = CType(InitResources(sInterfaceName, sResourcesPath), IOEM_DocumentReview)
        Catch ex As Exception
            sMsg = String.Format(m_oResMgr.GetString("ErrorInterfaceNotSupported"), DllName & "." & sInterfaceName) & vbCrLf & ex.Message
            Throw New Exception(sMsg)
        End Try

        If bCheckLicense Then
            If InitLicensing(Licensing.eApplicationType.Production, oUI.MsgBoxTitle, sLicensePath, oUI.LicensingViaACDongle, oUI.LicensingViaHASP) Then
                oUI.License = m_oLicense
                Return oUI
            Else
                Return Nothing
            End If
        Else
            Return oUI
        End If
    End Function

    ''' <summary>
    ''' A non-empty path loads the assembly from that folder, and an empty one loads it by name
    ''' through the runtime's normal probing. A Nothing path throws NullReferenceException at the
    ''' Length check, outside these Try blocks. The caller's Catch then wraps it as an unsupported
    ''' interface.
    ''' </summary>
    Private Function InitResources(ByVal sTypename As String, ByVal sDllPath As String) As Object
        Dim oObject As Object
        Dim oType As Type
        Dim oAssembly As [Assembly]
        Dim sMsg As String

        If sDllPath.Length > 0 Then
            Try
                ' A separator is inserted, so "C:\OEM" becomes
                ' "C:\OEM\Galtarix.OEM.Product.dll".
                oAssembly = [Assembly].LoadFrom(sDllPath & "\" & Galtarix.OEM.OEMInfo.DllName & ".dll")
            Catch e As Exception
                sMsg = String.Format(m_oResMgr.GetString("ErrorLoadFailed"), DllName)
                Throw New Exception(sMsg + " " + e.Message)
            End Try
        Else
            Try
                ' Assembly.Load takes a display name, so only the bare assembly name is passed
                ' here.
                oAssembly = [Assembly].Load(Galtarix.OEM.OEMInfo.DllName)
            Catch e As Exception
                sMsg = String.Format(m_oResMgr.GetString("ErrorLoadFailed"), DllName)
                Throw New Exception(sMsg + " " + e.Message)
            End Try
        End If
        Try
            ' This overload of GetType returns Nothing for a missing type, which the Else branch
            ' below handles; the Catch only sees errors the lookup itself throws.
            oType = oAssembly.GetType(DllName & "." & sTypename)
        Catch e As Exception
            sMsg = String.Format(m_oResMgr.GetString("ErrorGetTypeFailed"), DllName & "." & sTypename) & vbCrLf & e.Message
            Throw New Exception(sMsg)
        End Try

        If Not oType Is Nothing Then
            Try
                ' This needs a public parameterless constructor on the OEM type. Constructor
                ' failures surface here with the inner message appended.
                oObject = Activator.CreateInstance(oType)
                Return oObject
            Catch e As Exception
                sMsg = String.Format(m_oResMgr.GetString("ErrorCreateInstanceFailed"), DllName & "." & sTypename) & vbCrLf & e.Message
                Throw New Exception(sMsg)
            End Try
        Else
            ' Same message key as the Catch above, but there is no inner exception text to append.
            sMsg = String.Format(m_oResMgr.GetString("ErrorGetTypeFailed"), DllName & "." & sTypename)
            Throw New Exception(sMsg)
        End If
    End Function

    ''' <summary>
    ''' Licenses with the Configuration application type, and the check is mandatory.
    ''' </summary>
    Public Function InitKBAdministrationResources(ByVal sResourcesPath As String, ByVal sLicensePath As String) As IOEM_KBAdministration
        Dim oUI As IOEM_KBAdministration

        Dim sInterfaceName As String = "OEMKBAdministrationInfo"
        Dim sMsg As String

        Try
            oUI = CType(InitResources(sInterfaceName, sResourcesPath), IOEM_KBAdministration)
        Catch ex As Exception
            sMsg = String.Format(m_oResMgr.GetString("ErrorInterfaceNotSupported"), DllName & "." & sInterfaceName) & vbCrLf & ex.Message
            Throw New Exception(sMsg)
        End Try

        If Not InitLicensing(Licensing.eApplicationType.Configuration, oUI.MsgBoxTitle, sLicensePath, oUI.LicensingViaACDongle, oUI.LicensingViaHASP) Then
            Return Nothing
        End If

        oUI.License = m_oLicense
        Return oUI
    End Function

    ''' <summary>
    ''' No licensing step runs, so only the resources path is taken.
    ''' </summary>
    Public Function InitStatisticalViewerResources(ByVal sResourcesPath As String) As IOEM_StatisticalViewer
        Dim oUI As IOEM_StatisticalViewer

        Dim sInterfaceName As String = "OEMStatisticalViewerInfo"
        Dim sMsg As String

        Try
            oUI = CType(InitResources(sInterfaceName, sResourcesPath), IOEM_StatisticalViewer)
        Catch ex As Exception
            sMsg = String.Format(m_oResMgr.GetString("ErrorInterfaceNotSupported"), DllName & "." & sInterfaceName) & vbCrLf & ex.Message
            Throw New Exception(sMsg)
        End Try

        Return oUI
    End Function

End Class
