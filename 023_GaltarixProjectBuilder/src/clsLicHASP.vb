' Reads licence details from a dongle licensing service and packs them into a licence-data object
' for the caller. The single function first checks that a Windows service is running. It then
' connects to that service's remote license manager over a TCP URL whose port comes from the
' registry, and reads the dongle ID and expiration date. Finally it walks the feature licenses and
' copies each recognised feature into a matching field. Failures before the feature loop show a
' localized message box under the caller's title and return Nothing, so callers must handle a
' Nothing result.
Imports Galtarix.Licensing
Imports System.ServiceProcess
Imports System.Resources


Public Class clsLicHASP
    ''' <summary>
    ''' Every message box formats its detail text into the "lic" resource string, so that entry is
    ''' expected to hold a {0} placeholder.
    ''' </summary>
    Private m_ResMgr As ResourceManager

    Public Sub New()
        m_ResMgr = New ResourceManager("Galtarix.ProjectBuilder.clsLicHASP_lng", GetType(clsLicHASP).Module.Assembly)
    End Sub

    Public Function GetLicDataHASP(ByVal MsgBoxTitle As String) As Galtarix.OEM.clsLicenceData45
        ' The service name is set inside the Try below, so an error raised while reading Status is
        ' caught there and reported.
        Dim HaspDongleSRV As ServiceController = New ServiceController()
        Dim LicenceData As New Galtarix.OEM.clsLicenceData45, ConInfo As ConnectionInfo, LicenseMan As Licensing.LicenseManager, LicDate As LicenseDate
        Dim RemotePort As Integer, LicRes As Integer, LicResName As String, i As Integer, NoOfFeature As Integer
        Dim expiresAt As DateTime

        'check if the HaspDongleSRV Service is running as it is automatically started with HASL Licensing template
        LicenceData.DongleType = Galtarix.OEM.clsLicenceData45.eDongleType.HASP

        Dim haspdstatus As ServiceControllerStatus
        Try
            HaspDongleSRV.ServiceName = "GaltarixLicenseService"
            HaspDongleSRV.Refresh()
            ' Refresh discards any cached state so that Status reflects the service as it is now.
            haspdstatus = HaspDongleSRV.Status
        Catch exc As Exception
            MsgBox(String.Format(m_ResMgr.GetString("lic"), exc.Message), MsgBoxStyle.Exclamation, MsgBoxTitle)
            Return Nothing
        End Try

        ' Any state other than Running counts as unavailable, including StartPending and Paused.
        If haspdstatus <> ServiceControllerStatus.Running Then
            MsgBox(String.Format(m_ResMgr.GetString("lic"), m_ResMgr.GetString("Service not running")), MsgBoxStyle.Exclamation, MsgBoxTitle)
            Return Nothing
        End If

        'Connect to the License Manager
        ConInfo = New ConnectionInfo
        ConInfo.LoadFromRegistry()
        RemotePort = ConInfo.Port
        Try
            ' Activator.GetObject only builds a proxy and does not contact the server, so an
            ' unreachable service usually surfaces at the first remote call, inside the next Try.
            LicenseMan = CType(Activator.GetObject(GetType(Licensing.LicenseManager), "tcp://localhost:" + RemotePort.ToString + "/GaltarixLicenseService"), Licensing.LicenseManager)
        Catch exc As Exception
            MsgBox(String.Format(m_ResMgr.GetString("lic"), exc.Message), MsgBoxStyle.Exclamation, MsgBoxTitle)
            Return Nothing
        End Try

        'Get the License Expiration Date
        Try
            ' A dongle ID of 0 is treated as no dongle being attached.
            If LicenseMan.GetCurrentDongleID() = 0 Then
                MsgBox(String.Format(m_ResMgr.GetString("lic"), m_ResMgr.GetString("NoDonglePresent")), MsgBoxStyle.Exclamation, MsgBoxTitle)
                Return Nothing
            End If
            LicDate = LicenseMan.GetExpirationDate
        Catch exc As Exception
            MsgBox(String.Format(m_ResMgr.GetString("lic"), exc.Message), MsgBoxStyle.Exclamation, MsgBoxTitle)
            Return Nothing
        End Try
        'Exception for temporal licenses
        ' license date is not determined and should be set to default in licensing object
        If LicDate.Year = 0 Then
            LicenceData.Expires = ""
            LicenceData.LicType = Galtarix.OEM.clsLicenceData45.eLicType.Normal
        Else
            Try
                ' If the parts are not a valid date, for example month 13 or day 31 in a 30-day
                ' month, the DateTime constructor throws. The fallback then stores "2000-01-01"
                ' with type NotSet.
                expiresAt = New DateTime(LicDate.Year, LicDate.Month, LicDate.Day)
                LicenceData.Expires = expiresAt.ToString("yyyy-MM-dd")
                LicenceData.LicType = Galtarix.OEM.clsLicenceData45.eLicType.Temporary
            Catch exc As Exception
                LicenceData.Expires = "2000-01-01"
                LicenceData.LicType = Galtarix.OEM.clsLicenceData45.eLicType.NotSet
            End Try
        End If

        ' This call, and those in the loop below, sit outside any Try. A remote failure from here
        ' on therefore propagates to the caller instead of showing a message box.
        LicenceData.DongleNumber = LicenseMan.GetCurrentDongleID.ToString
        'Get the License Layers (to Enable or Disable the Project Parts/Options)
        For i = 0 To LicenseMan.GetFeatureLicenseCount() - 1
            LicRes = LicenseMan.GetFeatureLicenseIDByIndex(i)
            ' For Fields this value is a quantity. For every other case only exactly 1 enables the
            ' feature, so a value of 2 yields False.
            NoOfFeature = LicenseMan.GetFeatureLicense(LicRes)
            LicResName = LicenseMan.GetLicenseName(LicRes)
            ' Feature IDs without a Case here are silently ignored. If an ID appears twice, the
            ' later index overwrites the earlier one.
            Select Case LicRes
                Case eLicRes.Fields
                    LicenceData.NumberOfFields = NoOfFeature
                Case eLicRes.Cls_Content
                    LicenceData.Cls_Content = (NoOfFeature = 1)
                Case eLicRes.Cls_Layout
                    LicenceData.Cls_Layout = (NoOfFeature = 1)
                Case eLicRes.Loc_Table
                    LicenceData.Loc_Table = (NoOfFeature = 1)
                Case eLicRes.Validation
                    LicenceData.Validation = (NoOfFeature = 1)
                Case eLicRes.Recognizer2
                    LicenceData.Kadmos = (NoOfFeature = 1)
                Case eLicRes.Recognizer7
                    LicenceData.FineReader = (NoOfFeature = 1)
                Case eLicRes.Loc_AmountGroup
                    LicenceData.Loc_AmountGroup = (NoOfFeature = 1)
                Case eLicRes.Loc_InvoiceGroup
                    LicenceData.Loc_InvoiceGroup = (NoOfFeature = 1)
                Case eLicRes.Loc_OrderGroup
                    LicenceData.Loc_OrderGroup = (NoOfFeature = 1)
                Case eLicRes.Loc_TrainableGroup
                    LicenceData.Loc_TrainableGroup = (NoOfFeature = 1)
                Case eLicRes.Eval_Address
                    LicenceData.Eval_Address = (NoOfFeature = 1)
                Case eLicRes.Loc_Address
                    LicenceData.Loc_Address = (NoOfFeature = 1)
                Case eLicRes.Loc_AdvancedZone
                    LicenceData.Loc_AdvancedZone = (NoOfFeature = 1)
                Case eLicRes.Loc_Classification
                    LicenceData.Loc_Classification = (NoOfFeature = 1)
                Case eLicRes.Eval_Database
                    LicenceData.Eval_Database = (NoOfFeature = 1)
                Case eLicRes.Loc_Database
                    LicenceData.Loc_Database = (NoOfFeature = 1)
                Case eLicRes.Loc_InvoiceHeader
                    LicenceData.Loc_InvoiceHeader = (NoOfFeature = 1)
                Case eLicRes.Eval_OCRVoting
                    LicenceData.Eval_OCRVoting = (NoOfFeature = 1)
                Case eLicRes.Loc_Format
                    LicenceData.Loc_Format = (NoOfFeature = 1)
                Case eLicRes.Eval_Relation
                    LicenceData.Eval_Relation = (NoOfFeature = 1)
                Case eLicRes.Eval_Standard
                    LicenceData.Eval_Standard = (NoOfFeature = 1)
                Case eLicRes.Loc_Barcode
                    LicenceData.Loc_Barcode = (NoOfFeature = 1)
                Case eLicRes.Loc_A2iA_Field
                    LicenceData.Loc_A2iA_Field = (NoOfFeature = 1)
                Case eLicRes.Loc_A2iA_Check
                    LicenceData.Loc_A2iA_Check = (NoOfFeature = 1)
                Case eLicRes.Loc_A2iA_Document
                    LicenceData.Loc_A2iA_Document = (NoOfFeature = 1)
                Case eLicRes.ArabicOCR
                    LicenceData.ArabicOCR = (NoOfFeature = 1)
                Case eLicRes.Eval_Invoice
                    LicenceData.Eval_Invoice = (NoOfFeature = 1)
                Case eLicRes.Loc_Vendor
                    LicenceData.Loc_Vendor = (NoOfFeature = 1)
                Case eLicRes.Loc_LineItemMatching
                    LicenceData.Loc_LineItemMatching = (NoOfFeature = 1)
            End Select
        Next
        ' Feature fields that were never assigned keep the defaults of clsLicenceData45.
        Return LicenceData
    End Function
End Class
