Imports System.Xml
Imports Galtarix.OEM

''' <summary>
''' Builds licence-data objects from three sources: an XML licence file whose path is set by
''' SetLLCFilename, a COM licence client created by ProgID, and a SAL licence service. Each Get
''' method returns a newly filled object. The AC and SAL paths return Nothing on any exception.
''' Their error text comes from the resource manager built in the constructor.
''' </summary>
Public Class clsLicenseProvider

    ' ctor
    Public Sub New()
        ' The "lic" resource string is used as a format with the exception message as argument 0
        ' by GetLicDataAC and GetLicDataSAL, so it needs a {0} placeholder for the message to
        ' appear.
        m_oResMgr = New System.Resources.ResourceManager("Galtarix.Licensing.clsLicenseProvider_lng", GetType(clsLicenseProvider).Module.Assembly)
    End Sub

    Public Sub SetLLCFilename(ByVal LLCFilename As String)

        ' GetLicDataLLC passes this path unchanged to XmlDocument.Load, so this must be called
        ' first.
        m_LLCFilename = LLCFilename

    End Sub

    ''' <summary>
    ''' Tags are looked up anywhere under the root, and the first match is used. Nothing is returned
    ''' only when no Kadmos element exists. Any other missing element makes the cast yield Nothing,
    ''' and InnerText then throws. Non-numeric text makes CInt throw. Nothing is caught here, so
    ''' these exceptions reach the caller.
    ''' </summary>
    Public Function GetLicDataLLC() As Galtarix.OEM.clsLicenceData

        Dim xmlDoc As XmlDocument = New XmlDocument
        Dim oLicenceData As Galtarix.OEM.clsLicenceData
        oLicenceData = New Galtarix.OEM.clsLicenceData

        Dim xmlElement As XmlElement

        ' With no resolver, loading does not fetch external DTDs or entities referenced by the
        ' file.
        xmlDoc.XmlResolver = Nothing
        ' Load throws when the file is missing or not well-formed XML.
        xmlDoc.Load(m_LLCFilename)

        xmlElement = CType(xmlDoc.DocumentElement.GetElementsByTagName("Kadmos")(0), XmlElement)

        ' Indexing an empty node list gives Nothing, so this check serves as the presence test for
        ' the expected file layout.
        If (xmlElement Is Nothing) Then
            Return Nothing
        End If

        xmlElement = CType(xmlDoc.DocumentElement.GetElementsByTagName("MaximumNumberOfExtractionFields")(0), XmlElement)
        ' The element's integer is used directly: a text of 5 gives NumberOfFields = 5.
        oLicenceData.NumberOfFields = CInt(xmlElement.InnerText)

        xmlElement = CType(xmlDoc.DocumentElement.GetElementsByTagName("LayoutClassifier")(0), XmlElement)
        ' Flags follow a nonzero-is-on rule: text "2" or "-1" gives True, and "0" gives False.
        oLicenceData.LayoutClassification = (CInt(xmlElement.InnerText) <> 0)

        xmlElement = CType(xmlDoc.DocumentElement.GetElementsByTagName("AFClassifier")(0), XmlElement)
        oLicenceData.ContentClassification = (CInt(xmlElement.InnerText) <> 0)

        xmlElement = CType(xmlDoc.DocumentElement.GetElementsByTagName("Finereader")(0), XmlElement)
        oLicenceData.FineReader = (CInt(xmlElement.InnerText) <> 0)

        xmlElement = CType(xmlDoc.DocumentElement.GetElementsByTagName("Kadmos")(0), XmlElement)
        ' This is the same element used for the presence check above, now read as a flag.
        oLicenceData.Kadmos = (CInt(xmlElement.InnerText) <> 0)

        xmlElement = CType(xmlDoc.DocumentElement.GetElementsByTagName("VersionNumber")(0), XmlElement)
        oLicenceData.SoftwareVersion = CInt(xmlElement.InnerText)

        xmlElement = CType(xmlDoc.DocumentElement.GetElementsByTagName("TableLocator")(0), XmlElement)
        oLicenceData.Loc_Table = (CInt(xmlElement.InnerText) <> 0)

        xmlElement = CType(xmlDoc.DocumentElement.GetElementsByTagName("Validation")(0), XmlElement)
        oLicenceData.Validation = (CInt(xmlElement.InnerText) <> 0)

        xmlElement = CType(xmlDoc.DocumentElement.GetElementsByTagName("DocumentReview")(0), XmlElement)
        oLicenceData.DocumentReview = (CInt(xmlElement.InnerText) <> 0)

        xmlElement = CType(xmlDoc.DocumentElement.GetElementsByTagName("ProjectPlanner")(0), XmlElement)
        oLicenceData.ProjectPlanner = (CInt(xmlElement.InnerText) <> 0)

        xmlElement = CType(xmlDoc.DocumentElement.GetElementsByTagName("ClassificationOnly")(0), XmlElement)
        oLicenceData.ClassificationOnly = (CInt(xmlElement.InnerText) <> 0)

        xmlElement = CType(xmlDoc.DocumentElement.GetElementsByTagName("CJK")(0), XmlElement)
        oLicenceData.FineReaderCJK = (CInt(xmlElement.InnerText) <> 0)

        xmlElement = CType(xmlDoc.DocumentElement.GetElementsByTagName("FieldGroupLocator")(0), XmlElement)
        oLicenceData.Loc_InvoiceGroups = (CInt(xmlElement.InnerText) <> 0)

        ' The file has no elements for these two flags, so they are always switched on for LLC
        ' licences.
        oLicenceData.Loc_IHL = True
        oLicenceData.Correction = True

        Return oLicenceData

    End Function

    ' get all licensed datat from AC License
    Public Function GetLicDataAC(ByVal MsgBoxTitle As String) As Galtarix.OEM.clsLicenceData50

        Dim oLicData As New clsLicenceData
        ' Declared as late-bound Object so the COM client's members resolve at run time. It starts
        ' as Nothing so the cleanup after the Try can tell whether a client was created.
        Dim oLicCLient As Object = Nothing
        ' DongleType is set before the Try, but any exception inside it discards the whole object.
        oLicData.DongleType = clsLicenceData.eDongleType.ACDongle

        Try
            ' init client
            oLicCLient = CreateObject("ACLicClnt.LicClientConnection")
            oLicCLient.Init()

            ' checkout
            oLicData.DongleNumber = oLicCLient.GetDisplayAscentSerialNumber
            oLicData.ClassificationOnly = False

            ' check demo license
            If oLicCLient.IsEvaluationMode Then
                oLicData.ContentClassification = True
                oLicData.FineReader = True
                oLicData.FineReaderCJK = True
                oLicData.Kadmos = True
                oLicData.TDS = True
                oLicData.LayoutClassification = True
                oLicData.NumberOfFields = -1
                oLicData.SoftwareVersion = -1
                oLicData.Validation = True
                oLicData.Correction = True
                oLicData.DocumentReview = True

                oLicData.Loc_InvoiceGroups = True
                oLicData.Loc_Table = True
                oLicData.Loc_IHL = True

                oLicData.Loc_Format = True
                oLicData.Loc_Database = True
                oLicData.Loc_Classification = True
                oLicData.Loc_Barcode = True
                oLicData.Loc_AdvancedZone = True
                oLicData.Loc_Address = True

                oLicData.Eval_Standard = True
                oLicData.Eval_Relation = True
                oLicData.Eval_OCRVoting = True
                oLicData.Eval_Database = True
                oLicData.Eval_Address = True

                ' extended options
                oLicData.LicType = clsLicenceData.eLicType.TRIAL
                ' The expiry comes from a separate call that opens its own client. Its Boolean
                ' result is ignored, so on failure Expires keeps the fallback that call writes
                ' first.
                GetLicExpirationAC(oLicData.Expires)

            Else
                ' FeatureIDs:
                '520 GaltarixCapture	internal
                '521 GaltarixCaptureLT	internal
                '522 FillCountFields	internal
                '523 AFClassifier	internal
                '524 Invoice			internal -> Locator License
                '525 CheckSum			internal sample -> Capture GUI
                '526 ValidFields		internal
                '527 Edition KFX
                '528 Kadmos				internal
                '529 FineReaderOCR		internal part1
                '530 TDSOCR				internal part2
                '532 Classification:	Capture LT
                '186 Project Planner

                Dim bFullLicense As Boolean = CheckACFeature(oLicCLient, 520)
                ' Every feature is probed once up front, and a probe is True only when
                ' CheckFeatureLicense does not throw. Feature 186 feeds bPP, bEditionFRT and the
                ' ProjectPlanner check after the branches. One licence therefore drives
                ' DocumentReview, TDS and ProjectPlanner together.
                Dim bClassLicense As Boolean = CheckACFeature(oLicCLient, 521)
                Dim bClassLicenseOnly As Boolean = CheckACFeature(oLicCLient, 532)
                Dim bFillLicense As Boolean = CheckACFeature(oLicCLient, 522)
                Dim bClassification As Boolean = CheckACFeature(oLicCLient, 523)
                Dim bLocInvoiceGroups As Boolean = CheckACFeature(oLicCLient, 524)
                Dim bLocTableLocator As Boolean = CheckACFeature(oLicCLient, 525)
                Dim bCorrection As Boolean = CheckACFeature(oLicCLient, 526)
                Dim bPP As Boolean = CheckACFeature(oLicCLient, 186)                    ' for full and LT (Classification only)!!
                Dim bEditionKFX As Boolean = CheckACFeature(oLicCLient, 527)
                Dim bEditionFRT As Boolean = CheckACFeature(oLicCLient, 186)
                Dim bHWD As Boolean = CheckACFeature(oLicCLient, 528)
                ' Feature 185 is not in the table above and only matters in the
                ' classification-only branch.
                Dim bHWLocator As Boolean = CheckACFeature(oLicCLient, 185)

                ' These three results are copied straight to the Loc_A2iA flags after the
                ' branches, in every non-evaluation case.
                Dim bIsA2iA_Field As Boolean = CheckACFeature(oLicCLient, 197)
                Dim bIsA2iA_Check As Boolean = CheckACFeature(oLicCLient, 199)
                Dim bIsA2iA_Document As Boolean = CheckACFeature(oLicCLient, 200)

                ' Branches are tested in priority order: 520, then 521, then 532. A client holding
                ' both 520 and 521 gets the full set, and one holding none gets UNKNOWN.
                If bFullLicense Then
                    oLicData.ContentClassification = True
                    oLicData.LayoutClassification = True
                    oLicData.FineReader = True
                    oLicData.FineReaderCJK = False
                    oLicData.Loc_InvoiceGroups = False
                    oLicData.Loc_Table = False
                    oLicData.Loc_IHL = False
                    oLicData.Loc_Format = True
                    oLicData.Loc_Database = True
                    oLicData.Loc_Classification = True
                    oLicData.Loc_Barcode = True
                    oLicData.Loc_AdvancedZone = True
                    oLicData.Loc_Address = True

                    oLicData.Eval_Standard = True
                    oLicData.Eval_Relation = True
                    oLicData.Eval_OCRVoting = True
                    oLicData.Eval_Database = True
                    oLicData.Eval_Address = True

                    oLicData.Kadmos = False
                    oLicData.TDS = False
                    ' Without 522, extraction is capped at 3 fields. Feature 522 lifts the cap to
                    ' -1 and also gates 525 and 524. For example, 520 plus 525 without 522 leaves
                    ' Loc_Table False.
                    oLicData.NumberOfFields = 3
                    oLicData.SoftwareVersion = -1
                    oLicData.Validation = False
                    oLicData.Correction = False
                    oLicData.DocumentReview = False

                    If bFillLicense Then
                        oLicData.NumberOfFields = -1
                        If bLocTableLocator Then oLicData.Loc_Table = True
                        If bLocInvoiceGroups Then
                            ' The field-group and IHL locators are switched on together here, as
                            ' in the other branches.
                            oLicData.Loc_InvoiceGroups = True
                            oLicData.Loc_IHL = True
                        End If
                    End If

                    oLicData.LicType = clsLicenceData.eLicType.PRODUCTION
                    ' Production licences carry an empty expiry string.
                    oLicData.Expires = ""

                ElseIf bClassLicense Then
                    ' In this branch layout classification and most locators are on. The table
                    ' locator comes only from 525 and content classification only from 523, both
                    ' applied at the end of the branch.
                    oLicData.ContentClassification = False
                    oLicData.FineReader = True
                    oLicData.FineReaderCJK = False
                    oLicData.Kadmos = False
                    oLicData.TDS = False
                    oLicData.LayoutClassification = True
                    oLicData.NumberOfFields = -1
                    oLicData.SoftwareVersion = -1
                    oLicData.Validation = False
                    oLicData.Correction = False
                    oLicData.DocumentReview = False

                    oLicData.Loc_InvoiceGroups = True
                    oLicData.Loc_Table = False
                    oLicData.Loc_IHL = True

                    oLicData.Loc_Format = True
                    oLicData.Loc_Database = True
                    oLicData.Loc_Classification = True
                    oLicData.Loc_Barcode = True
                    oLicData.Loc_AdvancedZone = True
                    oLicData.Loc_Address = True

                    oLicData.Eval_Standard = True
                    oLicData.Eval_Relation = True
                    oLicData.Eval_OCRVoting = True
                    oLicData.Eval_Database = True
                    oLicData.Eval_Address = True

                    If (bLocTableLocator) Then oLicData.Loc_Table = True
                    If (bClassification) Then oLicData.ContentClassification = True

                    oLicData.LicType = clsLicenceData.eLicType.PRODUCTION
                    oLicData.Expires = ""
                ElseIf bClassLicenseOnly Then
                    ' In this branch only the Barcode and AdvancedZone locators start on. Feature
                    ' 185 restores every other locator except Table, which still depends on 525.
                    oLicData.ContentClassification = False
                    oLicData.FineReader = True
                    oLicData.FineReaderCJK = False
                    oLicData.Kadmos = False
                    oLicData.TDS = False

                    oLicData.LayoutClassification = True

                    oLicData.NumberOfFields = -1
                    oLicData.SoftwareVersion = -1
                    oLicData.Validation = False
                    oLicData.Correction = False
                    oLicData.DocumentReview = False

                    oLicData.Loc_InvoiceGroups = False
                    oLicData.Loc_Table = False
                    oLicData.Loc_IHL = False

                    oLicData.Loc_Format = False
                    oLicData.Loc_Database = False
                    oLicData.Loc_Classification = False
                    oLicData.Loc_Barcode = True
                    oLicData.Loc_AdvancedZone = True
                    oLicData.Loc_Address = False

                    oLicData.Eval_Standard = True
                    oLicData.Eval_Relation = True
                    oLicData.Eval_OCRVoting = True
                    oLicData.Eval_Database = True
                    oLicData.Eval_Address = True

                    If bHWLocator Then
                        oLicData.Loc_InvoiceGroups = True
                        oLicData.Loc_IHL = True
                        oLicData.Loc_Format = True
                        oLicData.Loc_Database = True
                        oLicData.Loc_Classification = True
                        oLicData.Loc_Address = True
                    End If
                    If (bLocTableLocator) Then oLicData.Loc_Table = True
                    If (bClassification) Then oLicData.ContentClassification = True

                    oLicData.LicType = clsLicenceData.eLicType.PRODUCTION
                    oLicData.Expires = ""
                Else
                    ' With no recognised product feature, the type is UNKNOWN and expiry is a
                    ' fixed past date string. Flags not set here keep the values the new object
                    ' starts with.
                    oLicData.LicType = clsLicenceData.eLicType.UNKNOWN
                    oLicData.Expires = "2000-01-01"
                    oLicData.SoftwareVersion = -1
                End If

                ' These add-ons run after the branch and can only turn flags on. For example, 526
                ' turns on Validation, DocumentReview and Correction even for an UNKNOWN licence.
                If (bCorrection) Then
                    oLicData.Validation = True
                    oLicData.DocumentReview = True
                    oLicData.Correction = True
                End If

                If bPP Then oLicData.DocumentReview = True

                ' These edition flags override the False that each product branch sets.
                If (bEditionKFX) Then oLicData.Kadmos = True
                If (bEditionFRT) Then oLicData.TDS = True
                If (bHWD) Then oLicData.FineReaderCJK = True
                oLicData.Loc_A2iA_Field = bIsA2iA_Field
                oLicData.Loc_A2iA_Check = bIsA2iA_Check
                oLicData.Loc_A2iA_Document = bIsA2iA_Document
            End If

            ' This runs for both the evaluation and production paths. It is the only place
            ' ProjectPlanner is set, so an evaluation licence gets it only if feature 186 checks
            ' out.
            If CheckACFeature(oLicCLient, 186) Then oLicData.ProjectPlanner = True
        Catch ex As Exception
            ' Unlike the SAL path, the message box is shown regardless of the title. Returning
            ' Nothing is how callers detect failure.
            MsgBox(String.Format(m_oResMgr.GetString("lic"), ex.Message), MsgBoxStyle.Exclamation, MsgBoxTitle)
            oLicData = Nothing
        End Try

        ' destroy client
        If Not oLicCLient Is Nothing Then
            oLicCLient.ClientDispose()
            oLicCLient = Nothing
        End If

        Return oLicData

    End Function

    ' get all licensed data from the SAL licence service; a message only where a title is given
    Public Function GetLicDataSAL(ByVal MsgBoxTitle As String) As Galtarix.OEM.clsLicenceData50

        ' The SAL path fills the newer data class with the full list of feature ids plus a few
        ' volume-licence flags.
        Dim oLicData As New clsLicenceData50
        ' The service is constructed outside the Try, so an exception from its constructor reaches
        ' the caller.
        Dim oService As New LicenseServices.SalLicenseService

        Try
            oLicData.DongleNumber = oService.GetSerialNumber()
            ' The expiry string is stored as the service returns it, without the reformatting the
            ' AC path applies.
            oLicData.Expires = oService.GetExpirationDate()
            If oService.IsEvaluationMode Then
                oLicData.LicType = clsLicenceData50.eLicType.TRIAL
            Else
                oLicData.LicType = clsLicenceData50.eLicType.PRODUCTION
            End If
            ' All reported ids are appended, so callers can test features that are not mapped to
            ' the flags below.
            oLicData.FeatureIDs.AddRange(oService.GetLicensedFeatureIds())

            ' volume ids as the extraction server counts them
            oLicData.Base_5Fields = oService.VolumeLicenseExists(209)
            oLicData.Base_UnlimitedFields = oService.VolumeLicenseExists(210)
            oLicData.DocumentSeparation = oService.VolumeLicenseExists(186)
            oLicData.Loc_A2iA_Document = oService.VolumeLicenseExists(200)
            oLicData.ArabicOCR = oService.VolumeLicenseExists(201)
            oLicData.Loc_Table = oService.VolumeLicenseExists(525)
            oLicData.Kadmos = oService.VolumeLicenseExists(527)
        Catch ex As Exception
            ' Len of Nothing is 0, so passing Nothing or "" as the title suppresses the message
            ' box for silent callers. Either way Nothing is returned.
            If Len(MsgBoxTitle) > 0 Then MsgBox(String.Format(m_oResMgr.GetString("lic"), ex.Message), MsgBoxStyle.Exclamation, MsgBoxTitle)
            oLicData = Nothing
        End Try

        Return oLicData

    End Function

    ' check feature id availability in AC scope
    Private Function CheckACFeature(ByVal oLicCLient As Object, ByVal ID As Int32) As Boolean
        ' The result starts True and flips only on an exception. A feature counts as licensed when
        ' CheckFeatureLicense returns normally, whatever it returns.
        Dim bRES As Boolean = True

        Try
            oLicCLient.CheckFeatureLicense(ID, 0)

        Catch ex As Exception
            bRES = False
        End Try

        Return bRES

    End Function

    ' check license actualities in AC scope
    Private Function GetLicExpirationAC(ByRef ExpireString As String) As Boolean
        Dim oLicCLient As Object
        Dim oLicenceInfo As Object
        Dim dtExpire As Date

        ' The fallback is written first so that every early return leaves the ByRef argument with
        ' a value.
        ExpireString = "2000-01-01"

        Try
            ' This opens a second client of the same ProgID, independent of the one held by
            ' GetLicDataAC.
            oLicCLient = CreateObject("ACLicClnt.LicClientConnection")
            oLicCLient.Init()

            oLicenceInfo = oLicCLient.GetLicenseInfoFromID(0)
            ' Missing licence info gives False, with the fallback already in place.
            If oLicenceInfo Is Nothing Then
                Return False
            Else
                ' The late-bound value is converted to Date here. A value that cannot convert
                ' throws into the Catch, leaving the fallback.
                dtExpire = oLicenceInfo.Expires

                ' The custom format yields a four-digit year, two-digit month and two-digit day
                ' joined by hyphens.
                ExpireString = dtExpire.ToString("yyyy-MM-dd")
                ' When the client reports this one fixed date, the expiry becomes empty, matching
                ' what the production branches store.
                If ExpireString = "1899-12-30" Then ExpireString = ""

            End If
        Catch ex As Exception
            ' Any failure, including CreateObject or Init, returns False; GetLicDataAC ignores
            ' this result.
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Stays Nothing until SetLLCFilename is called.
    ''' </summary>
    Private m_LLCFilename As String
    ''' <summary>
    ''' Created once in the constructor and shared by both message-box paths.
    ''' </summary>
    Private m_oResMgr As Resources.ResourceManager

End Class
