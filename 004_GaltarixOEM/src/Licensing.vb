''' <summary>
''' Holds the feature and expiry settings of a product license, filled either from an XML .llc
''' license file or from a license-data object passed to SetLicense. The constructor and Refresh
''' read a file only when neither dongle mode is selected. Configuration and Validation applications
''' take the first .llc file in the folder. The other application types start a late-bound licensing
''' client, ask whether it runs in evaluation mode, and pick either the demo file or the file whose
''' hardware key matches the client's serial number. LoadLicenseData then copies the XML elements
''' into private fields that the read-only properties expose, and IsExpired compares the parsed
''' expiry date with the current time. Localized texts come from one resource manager, and failures
''' are reported in message boxes that carry the title given to the constructor.
''' </summary>
Public Class Licensing
    ''' <summary>
    ''' Each named error maps to a localized message in GetLicenseError; the lic-prefixed members
    ''' are aliases that share the numeric value of the member they are assigned from, so they
    ''' select the same message.
    ''' </summary>
    Enum LicenseError
        ImageLic
        XDocLic
        FRLic
        ProjectLic
        ColorProcLic
        RecSearchLic
        PageRecogLic
        ZoneRecogLic
        licIMAddOn = ImageLic
        licPrj = ProjectLic
        licXDoc = XDocLic
        licOCR = FRLic
        licPageReco = PageRecogLic
        licPageLayoutReco = ZoneRecogLic
    End Enum

    ''' <summary>
    ''' Chooses how LoadLicenseData finds the license file: Configuration and Validation take the
    ''' first .llc file without asking the licensing client, while Production and Correction go
    ''' through the client and a hardware-key or demo check.
    ''' </summary>
    Enum eApplicationType
        Production
        Configuration
        Validation
        Correction
    End Enum

    ''' <summary>
    ''' Folder searched for *.llc files by the constructor and Refresh; GetLicDataLLC loads this
    ''' same value directly as an XML document.
    ''' </summary>
    Private m_LicensePath As String = ""
    ''' <summary>
    ''' Full path of the license file chosen by LoadLicenseData; it stays empty when no file was
    ''' chosen, which Exists reports as no license in file mode.
    ''' </summary>
    Private m_XMLLicenseFile As String = ""
    Private m_HardwareKey As String
    Private m_Customername As String
    Private m_CheckSum As String
    ''' <summary>
    ''' Numeric license type, where 0 is demo, 1 is permanent and 2 is limited, as the Select blocks
    ''' map it; -1 means nothing has been loaded or set yet.
    ''' </summary>
    Private m_LicType As Integer = -1
    Private m_LicenseType As String
    ''' <summary>
    ''' Expiry text in dd.mm.yyyy form; empty means the license never expires, and
    ''' ExpirationStringToExpirationDate turns it into m_dtExpirationDate.
    ''' </summary>
    Private m_ExpirationDate As String
    Private m_dtExpirationDate As Date
    Private m_MaximumNumberOfExtractionFields As Integer
    Private m_ClassificationOnly As Boolean
    Private m_LayoutClassifier As Boolean
    Private m_AFClassifier As Boolean
    Private m_Finereader As Boolean
    Private m_Kadmos As Boolean
    Private m_TDS As Boolean
    Private m_Validation As Boolean
    Private m_DocumentReview As Boolean
    Private m_CJK As Boolean
    Private m_SoftwareVersion As Integer

    Private m_Correction As Boolean

    Private m_LocIHL As Boolean
    Private m_LocTable As Boolean
    Private m_LocInvoiceGroups As Boolean

    Private m_EvalAddress As Boolean

    Private m_LocAddress As Boolean
    Private m_LocAdvancedZone As Boolean
    Private m_LocA2iAField As Boolean
    Private m_LocA2iACheck As Boolean
    Private m_LocA2iADocument As Boolean
    Private m_LocClassification As Boolean
    Private m_EvalDatabase As Boolean
    Private m_LocDatabase As Boolean
    Private m_EvalOCRVoting As Boolean
    Private m_LocFormat As Boolean
    Private m_EvalRelation As Boolean
    Private m_EvalStandard As Boolean
    Private m_LocBarcode As Boolean

    ''' <summary>
    ''' Set by SetLicense, and by LoadLicenseData once the file holds a Finereader element; it is
    ''' cleared only when that element is missing.
    ''' </summary>
    Private m_bValid As Boolean


    Private m_MsgBoxTitle As String
    Private m_ApplicationType As eApplicationType
    ''' <summary>
    ''' The two dongle flags decide whether a license file is read at all; when either is set, the
    ''' fields are filled only through SetLicense.
    ''' </summary>
    Private m_LicensingViaACDongle As Boolean
    Private m_LicensingViaHASP As Boolean

    ''' <summary>
    ''' Late-bound COM licensing client that exists only between InitLicClnt and DeInitLicClnt
    ''' inside LoadLicenseData and is Nothing at other times.
    ''' </summary>
    Private m_oLicClient As Object

    'Multi-Language support
    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.OEM.clsLicensing_lng", GetType(Licensing).Module.Assembly)


    Public ReadOnly Property LLCPath() As String
        Get
            Return m_LicensePath
        End Get
    End Property

    Public ReadOnly Property LicenseFilename() As String
        Get
            Return m_XMLLicenseFile
        End Get
    End Property

    ''' <summary>
    ''' Localized display words are read from the resource manager on every call, using the current
    ''' UI culture; a missing key gives Nothing.
    ''' </summary>
    Public ReadOnly Property NEVER() As String
        Get
            Return m_oResMgr.GetString("Never")
        End Get
    End Property

    Public ReadOnly Property YES() As String
        Get
            Return m_oResMgr.GetString("Yes")
        End Get
    End Property

    Public ReadOnly Property NO() As String
        Get
            Return m_oResMgr.GetString("No")
        End Get
    End Property

    Public ReadOnly Property UNLIMITED() As String
        Get
            Return m_oResMgr.GetString("Unlimited")
        End Get
    End Property

    Public ReadOnly Property NOLIC() As String
        Get
            Return m_oResMgr.GetString("No Lic")
        End Get
    End Property

    Public ReadOnly Property HardwareKey() As String
        Get
            Return m_HardwareKey
        End Get
    End Property

    Public ReadOnly Property ClassificationOnly() As Boolean
        Get
            Return m_ClassificationOnly
        End Get
    End Property

    Public ReadOnly Property LayoutClassifier() As Boolean
        Get
            Return m_LayoutClassifier
        End Get
    End Property

    Public ReadOnly Property AFClassifier() As Boolean
        Get
            Return m_AFClassifier
        End Get
    End Property

    Public ReadOnly Property LicenseType() As String
        Get
            Return m_LicenseType
        End Get
    End Property



    Public ReadOnly Property MaximumNumberOfExtractionFields() As Integer
        Get
            Return m_MaximumNumberOfExtractionFields
        End Get
    End Property

    ''' <summary>
    ''' Returns -1 until SetLicense or a successful file load stores a type.
    ''' </summary>
    Public ReadOnly Property AscentLicType() As Integer
        Get
            Return m_LicType
        End Get
    End Property

    ''' <summary>
    ''' Raw dd.mm.yyyy text, empty for no expiry; ExpirationDate2 holds the same date parsed, or
    ''' DateTime.MaxValue when the text is empty.
    ''' </summary>
    Public ReadOnly Property ExpirationDate() As String
        Get
            Return m_ExpirationDate
        End Get
    End Property

    Public ReadOnly Property ExpirationDate2() As Date
        Get
            Return m_dtExpirationDate
        End Get
    End Property

    Public ReadOnly Property CustomerName() As String
        Get
            Return m_Customername
        End Get
    End Property

    Public ReadOnly Property CheckSum() As String
        Get
            Return m_CheckSum
        End Get
    End Property

    Public ReadOnly Property FineReader() As Boolean
        Get
            Return m_Finereader
        End Get
    End Property

    Public ReadOnly Property Kadmos() As Boolean
        Get
            Return m_Kadmos
        End Get
    End Property

    Public ReadOnly Property TDS() As Boolean
        Get
            Return m_TDS
        End Get
    End Property

    Public ReadOnly Property LocatorTable() As Boolean
        Get
            Return m_LocTable
        End Get
    End Property

    Public ReadOnly Property LocatorInvoiceGroups() As Boolean
        Get
            Return m_LocInvoiceGroups
        End Get
    End Property

    Public ReadOnly Property LocatorIHL() As Boolean
        Get
            Return m_LocIHL
        End Get
    End Property

    Public ReadOnly Property EvaluatorAddress() As Boolean
        Get
            Return m_EvalAddress
        End Get
    End Property

    Public ReadOnly Property LocatorAddress() As Boolean
        Get
            Return m_LocAddress
        End Get
    End Property

    Public ReadOnly Property LocatorAdvancedZone() As Boolean
        Get
            Return m_LocAdvancedZone
        End Get
    End Property

    Public ReadOnly Property LocatorA2iAZoneField() As Boolean
        Get
            Return m_LocA2iAField
        End Get
    End Property

    Public ReadOnly Property LocatorA2iAZoneCheck() As Boolean
        Get
            Return m_LocA2iACheck
        End Get
    End Property

    Public ReadOnly Property LocatorA2iAZoneDocument() As Boolean
        Get
            Return m_LocA2iADocument
        End Get
    End Property

    Public ReadOnly Property LocatorClassification() As Boolean
        Get
            Return m_LocClassification
        End Get
    End Property

    Public ReadOnly Property EvaluatorDatabase() As Boolean
        Get
            Return m_EvalDatabase
        End Get
    End Property

    Public ReadOnly Property LocatorDatabase() As Boolean
        Get
            Return m_LocDatabase
        End Get
    End Property

    Public ReadOnly Property EvaluatorOCRVoting() As Boolean
        Get
            Return m_EvalOCRVoting
        End Get
    End Property

    Public ReadOnly Property LocatorFormat() As Boolean
        Get
            Return m_LocFormat
        End Get
    End Property

    Public ReadOnly Property EvaluatorRelation() As Boolean
        Get
            Return m_EvalRelation
        End Get
    End Property

    Public ReadOnly Property EvaluatorStandard() As Boolean
        Get
            Return m_EvalStandard
        End Get
    End Property

    Public ReadOnly Property LocatorBarcode() As Boolean
        Get
            Return m_LocBarcode
        End Get
    End Property

    Public ReadOnly Property Validation() As Boolean
        Get
            Return m_Validation
        End Get
    End Property

    Public ReadOnly Property Correction() As Boolean
        Get
            Return m_Correction
        End Get
    End Property

    Public ReadOnly Property DocumentReview() As Boolean
        Get
            Return m_DocumentReview
        End Get
    End Property

    Public ReadOnly Property CJK() As Boolean
        Get
            Return m_CJK
        End Get
    End Property

    Public ReadOnly Property SoftwareVersion() As Integer
        Get
            Return m_SoftwareVersion
        End Get
    End Property

    Public ReadOnly Property IsValid() As Boolean
        Get
            Return m_bValid
        End Get
    End Property

    ''' <summary>
    ''' Stores the settings first because LoadLicenseData reads m_ApplicationType and m_MsgBoxTitle;
    ''' with either dongle flag set, no file is read and the fields stay empty until SetLicense
    ''' fills them.
    ''' </summary>
    Public Sub New(ByVal sPath As String, ByVal ApplicationType As eApplicationType, ByVal sMsgBoxTitle As String, ByVal LicensingViaACDongle As Boolean, ByVal LicensingViaHASP As Boolean)
        m_MsgBoxTitle = sMsgBoxTitle
        m_ApplicationType = ApplicationType
        m_LicensePath = sPath
        m_LicensingViaACDongle = LicensingViaACDongle
        m_LicensingViaHASP = LicensingViaHASP
        If m_LicensingViaACDongle = False And m_LicensingViaHASP = False Then
            LoadLicenseData(sPath)
        End If
    End Sub

    ''' <summary>
    ''' In dongle mode the answer is always True; in file mode it depends only on a file name having
    ''' been chosen, not on the file's content, which IsValid reflects instead.
    ''' </summary>
    Public Function Exists() As Boolean
        If m_LicensingViaACDongle = True Or m_LicensingViaHASP = True Then
            'we're return true because we have already passed the licensechecks
            'so we *DO* have a valid license
            Exists = True
        Else
            If m_XMLLicenseFile Is Nothing OrElse m_XMLLicenseFile.Length = 0 Then Exists = False Else Exists = True
        End If
    End Function

    '***********************************************
    ' Public methods
    '***********************************************
    Public Function IsExpired(ByVal bSilent As Boolean) As Boolean
        Dim bExpired As Boolean

        ' Returns whether the expiry date has passed; unless bSilent is set, an expired license
        ' also shows a warning that names the date in short date format.
        bExpired = IsLicenseExpired()
        If (Not bSilent) And (bExpired) Then
            MessageBox.Show(String.Format(m_oResMgr.GetString("ErrorLicenseExpired"), m_dtExpirationDate.ToShortDateString), m_MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        IsExpired = bExpired
    End Function

    ''' <summary>
    ''' Fills every feature field from a license-data object instead of a file, so dongle mode
    ''' populates the same properties; Name and Company are combined into the customer name.
    ''' </summary>
    Public Sub SetLicense(ByVal LD As clsLicenceData50, Optional ByVal Name As String = "", Optional ByVal Company As String = "")
        Dim sExpDate As String
        Dim LicType As Integer

        ' fill AppControl properties from LD
        If Len(LD.Expires) = 0 Then
            sExpDate = ""
        Else
            ' Expires is read by position: characters 0-3 are the year, 5-6 the month and 8-9 the
            ' day, so a value shaped YYYY?MM?DD becomes DD.MM.YYYY, the form
            ' ExpirationStringToExpirationDate splits on dots; a shorter non-empty value throws
            ' ArgumentOutOfRangeException.
            sExpDate = LD.Expires.Substring(8, 2) & "." & LD.Expires.Substring(5, 2) & "." & LD.Expires.Substring(0, 4)
        End If

        ' convert Licence type
        Select Case LD.LicType
            ' None and Demo both become 0, Eval becomes 2 and Full becomes 1; any other value
            ' leaves LicType at its Integer default of 0, which is then shown as a demo license.
            Case clsLicenceData.eLicType.None
                LicType = 0
            Case clsLicenceData.eLicType.Demo
                LicType = 0
            Case clsLicenceData.eLicType.Eval
                LicType = 2
            Case clsLicenceData.eLicType.Full
                LicType = 1
        End Select

        ' fill AppControl properties
        m_CheckSum = "0"                        ' always cecksum of DCM
        m_HardwareKey = LD.DongleNumber
        ' Whichever of Name and Company is non-empty becomes the customer name, or both are joined
        ' on two lines with CRLF; Len treats Nothing as zero, so omitted or Nothing arguments
        ' count as empty.
        If 0 = Len(Name) And 0 = Len(Company) Then
            m_Customername = ""
        ElseIf 0 = Len(Name) Then
            m_Customername = Company
        ElseIf 0 = Len(Company) Then
            m_Customername = Name
        Else
            m_Customername = Name & vbCrLf & Company
        End If
        m_ExpirationDate = sExpDate
        ' Must follow the assignment above, because the conversion reads m_ExpirationDate rather
        ' than taking a parameter.
        m_dtExpirationDate = ExpirationStringToExpirationDate()
        m_MaximumNumberOfExtractionFields = LD.NumberOfFields
        m_ClassificationOnly = LD.ClassificationOnly
        m_LayoutClassifier = LD.LayoutClassification
        m_AFClassifier = LD.ContentClassification
        m_Finereader = LD.FineReader
        m_Kadmos = LD.Kadmos
        m_TDS = LD.TDS
        m_LocTable = LD.Loc_Table
        m_LocInvoiceGroups = LD.Loc_InvoiceGroups
        m_LocIHL = LD.Loc_IHL
        m_LocAddress = LD.Loc_Address
        m_LocAdvancedZone = LD.Loc_AdvancedZone
        m_LocA2iAField = LD.Loc_A2iA_Field
        m_LocA2iACheck = LD.Loc_A2iA_Check
        m_LocA2iADocument = LD.Loc_A2iA_Document
        m_LocBarcode = LD.Loc_Barcode
        m_LocClassification = LD.Loc_Classification
        m_LocDatabase = LD.Loc_Database
        m_LocFormat = LD.Loc_Format
        m_EvalAddress = LD.Eval_Address
        m_EvalDatabase = LD.Eval_Database
        m_EvalOCRVoting = LD.Eval_OCRVoting
        m_EvalRelation = LD.Eval_Relation
        m_EvalStandard = LD.Eval_Standard
        m_Validation = LD.Validation
        m_Correction = LD.Correction
        m_DocumentReview = LD.DocumentReview
        m_CJK = LD.FineReaderCJK
        m_SoftwareVersion = LD.SoftwareVersion

        ' LicType can only be 0, 1 or 2 here, so unlike a file load a localized type text is
        ' always set.
        m_LicType = LicType
        Select Case LicType
            Case 0 : m_LicenseType = m_oResMgr.GetString("Demo")
            Case 1 : m_LicenseType = m_oResMgr.GetString("Permanent")
            Case 2 : m_LicenseType = m_oResMgr.GetString("Limited")
        End Select

        ' Validity here only records that data was supplied; expiry is evaluated separately
        ' through IsExpired.
        m_bValid = True
    End Sub

    ''' <summary>
    ''' Creates the licensing client from its ProgID by late binding and initializes it; this must
    ''' run before IsEvalKey or GetAscentHardwareKey, which throw while the client is Nothing.
    ''' </summary>
    Private Sub InitLicClnt()
        'Init licclnt
        m_oLicClient = CreateObject("ACLicClnt.LicClientConnection")
        m_oLicClient.Init()
    End Sub

    ''' <summary>
    ''' Releases the client and clears the reference, so the client check in IsEvalKey and
    ''' GetAscentHardwareKey throws again afterwards.
    ''' </summary>
    Private Sub DeInitLicClnt()
        'Deinit licclnt
        m_oLicClient.ClientDispose()
        m_oLicClient = Nothing
    End Sub

    Private Function IsEvalKey() As Boolean
        If m_oLicClient Is Nothing Then
            Throw New Exception(m_oResMgr.GetString("ErrorNoValidLicenseClient"))
        End If

        ' IsEvaluationMode is resolved at run time on the COM object; its result chooses between
        ' the demo file search and the hardware-key search.
        If m_oLicClient.IsEvaluationMode Then Return True Else Return False
    End Function

    Private Function GetAscentHardwareKey() As String
        Dim sHardwareKey As String

        If m_oLicClient Is Nothing Then
            Throw New Exception(m_oResMgr.GetString("ErrorNoValidLicenseClient"))
        End If

        ' The serial number returned here is compared with each file's AscentCaptureHardwareKey
        ' element and is shown in the error message when no file matches.
        sHardwareKey = m_oLicClient.GetDisplayAscentSerialNumber
        Return sHardwareKey
    End Function

    Private Function FindDemoXMLLicense(ByVal sPath As String) As String
        Dim saFiles As String()
        Dim i As Integer

        ' Returns the first .llc file whose Type element is 0; GetFiles gives no fixed order, so
        ' with several demo files any one of them may be chosen, and a file that cannot be parsed
        ' throws from IsDemoLicense and ends the search.
        saFiles = System.IO.Directory.GetFiles(sPath, "*.llc")
        For i = 0 To UBound(saFiles)
            If IsDemoLicense(saFiles(i)) Then Return saFiles(i)
        Next
        ' Reached only when no file qualifies, including when the folder holds no .llc file; the
        ' empty return makes LoadLicenseData stop without reading a file.
        MessageBox.Show(m_oResMgr.GetString("ErrorDemoLicenseFileNotFound"), m_MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return ""
    End Function

    Private Function IsDemoLicense(ByVal FileName As String) As Boolean
        Dim oXmlDocument As System.Xml.XmlDocument
        Dim oElement As System.Xml.XmlElement
        Dim iLicType As Integer

        oXmlDocument = New System.Xml.XmlDocument
        ' With no resolver, references to external DTDs or entities in the license file are not
        ' fetched while loading.
        oXmlDocument.XmlResolver = Nothing
        oXmlDocument.Load(FileName)
        ' GetElementsByTagName searches all descendants and takes the first match; a missing Type
        ' element yields Nothing and the InnerText access throws, as does non-numeric text in
        ' CInt.
        oElement = oXmlDocument.DocumentElement.GetElementsByTagName("Type")(0)
        iLicType = CInt(oElement.InnerText)

        If iLicType = 0 Then          ' 0: Demo License
            Return True
        Else
            Return False

        End If
    End Function

    Private Function LicenseMatchesKey(ByVal FileName As String, ByVal HardwareKey As String) As Boolean
        Dim oXmlDocument As System.Xml.XmlDocument
        Dim oElement As System.Xml.XmlElement

        oXmlDocument = New System.Xml.XmlDocument
        oXmlDocument.XmlResolver = Nothing
        oXmlDocument.Load(FileName)
        oElement = oXmlDocument.DocumentElement.GetElementsByTagName("AscentCaptureHardwareKey")(0)
        ' Plain string equality with the client's serial number, so one missing or extra character
        ' means no match.
        If oElement.InnerText = HardwareKey Then
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Builds a license-data object from the XML document at m_LicensePath, copying only the
    ''' elements read below, so the object's other members keep their defaults; after a warning it
    ''' returns Nothing when the file lacks a Finereader element.
    ''' </summary>
    Public Function GetLicDataLLC() As clsLicenceData
        Dim LD As clsLicenceData
        Dim oXmlDocument As System.Xml.XmlDocument
        Dim oElement As System.Xml.XmlElement

        oXmlDocument = New System.Xml.XmlDocument
        oXmlDocument.XmlResolver = Nothing
        LD = New clsLicenceData

        oXmlDocument.Load(m_LicensePath)

        oElement = oXmlDocument.DocumentElement.GetElementsByTagName("Finereader")(0)
        ' A file without Finereader is treated as the older license format, both here and in
        ' LoadLicenseData.
        If oElement Is Nothing Then
            MsgBox(m_oResMgr.GetString("OldLLC"), MsgBoxStyle.Exclamation, m_MsgBoxTitle)
            Return Nothing
        End If

        oElement = oXmlDocument.DocumentElement.GetElementsByTagName("MaximumNumberOfExtractionFields")(0)
        LD.NumberOfFields = CInt(oElement.InnerText)

        oElement = oXmlDocument.DocumentElement.GetElementsByTagName("LayoutClassifier")(0)
        ' Flags are stored as numbers: CInt and then CBool give True for any non-zero value, so
        ' "1" and "2" both enable the feature and "0" disables it; a missing element throws on
        ' InnerText.
        LD.LayoutClassification = CBool(CInt(oElement.InnerText))

        oElement = oXmlDocument.DocumentElement.GetElementsByTagName("AFClassifier")(0)
        LD.ContentClassification = CBool(CInt(oElement.InnerText))

        oElement = oXmlDocument.DocumentElement.GetElementsByTagName("Finereader")(0)
        LD.FineReader = CBool(CInt(oElement.InnerText))

        oElement = oXmlDocument.DocumentElement.GetElementsByTagName("Kadmos")(0)
        LD.Kadmos = CBool(CInt(oElement.InnerText))

        oElement = oXmlDocument.DocumentElement.GetElementsByTagName("VersionNumber")(0)
        LD.SoftwareVersion = CInt(oElement.InnerText)

        oElement = oXmlDocument.DocumentElement.GetElementsByTagName("TableLocator")(0)
        LD.Loc_Table = CBool(CInt(oElement.InnerText))

        oElement = oXmlDocument.DocumentElement.GetElementsByTagName("Validation")(0)
        LD.Validation = CBool(CInt(oElement.InnerText))

        oElement = oXmlDocument.DocumentElement.GetElementsByTagName("DocumentReview")(0)
        LD.DocumentReview = CBool(CInt(oElement.InnerText))

        oElement = oXmlDocument.DocumentElement.GetElementsByTagName("ClassificationOnly")(0)
        LD.ClassificationOnly = CBool(CInt(oElement.InnerText))

        oElement = oXmlDocument.DocumentElement.GetElementsByTagName("CJK")(0)
        LD.FineReaderCJK = CBool(CInt(oElement.InnerText))

        oElement = oXmlDocument.DocumentElement.GetElementsByTagName("FieldGroupLocator")(0)
        LD.Loc_InvoiceGroups = CBool(CInt(oElement.InnerText))

        Return LD
    End Function


    ''' <summary>
    ''' Reloads the file only when both passed flags are False; the flags stored by the constructor
    ''' do not change, and fields the file does not contain keep whatever SetLicense put there.
    ''' </summary>
    Public Sub Refresh(ByVal LicensingViaACDongle As Boolean, ByVal LicensingViaHASP As Boolean)
        If LicensingViaACDongle = False And LicensingViaHASP = False Then LoadLicenseData(m_LicensePath)
    End Sub

    ''' <summary>
    ''' Chooses a license file according to the application type, then copies its elements into the
    ''' fields; any failure after a file has been chosen is shown to the user and rethrown to the
    ''' caller.
    ''' </summary>
    Private Sub LoadLicenseData(ByVal sPath As String)
        Dim oXmlDocument As System.Xml.XmlDocument
        Dim oElement As System.Xml.XmlElement

        oXmlDocument = New System.Xml.XmlDocument
        oXmlDocument.XmlResolver = Nothing

        ' Configuration and Validation applications take the first .llc file found, and
        ' FindXMLLicenseConfiguration stores its path in m_XMLLicenseFile itself.
        If m_ApplicationType = eApplicationType.Configuration Or m_ApplicationType = eApplicationType.Validation Then
            If Not FindXMLLicenseConfiguration(sPath) Then
                MessageBox.Show(String.Format(m_oResMgr.GetString("ErrorLicenseFileNotFound"), sPath), m_MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Else
            ' Other application types need the licensing client only for the two questions below,
            ' so it is created and released around them.
            InitLicClnt()
            If IsEvalKey() = True Then
                m_XMLLicenseFile = FindDemoXMLLicense(sPath)
            Else
                m_XMLLicenseFile = FindXMLLicenseProduction(sPath)
            End If
            DeInitLicClnt()
            ' An empty name means the search has already told the user that no file was found; the
            ' fields are left as they were.
            If m_XMLLicenseFile Is Nothing Then Exit Sub
            If m_XMLLicenseFile.Length = 0 Then Exit Sub
        End If

        Try
            oXmlDocument.Load(m_XMLLicenseFile)
            ' A Finereader element marks a current-format file; without it m_bValid turns False
            ' and nothing else is read.
            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("Finereader")(0)
            If oElement Is Nothing Then
                m_bValid = False
                Exit Sub
            Else
                m_bValid = True
            End If

            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("CheckSum")(0)
            m_CheckSum = oElement.InnerText

            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("AscentCaptureHardwareKey")(0)
            m_HardwareKey = oElement.InnerText

            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("CustomerName")(0)
            m_Customername = oElement.InnerText

            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("ExpirationDate")(0)
            m_ExpirationDate = oElement.InnerText
            ' Parsed right after the text is stored because the conversion reads m_ExpirationDate;
            ' text without two dots or with non-numeric parts throws and lands in the Catch below.
            m_dtExpirationDate = ExpirationStringToExpirationDate()

            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("MaximumNumberOfExtractionFields")(0)
            m_MaximumNumberOfExtractionFields = CInt(oElement.InnerText)

            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("ClassificationOnly")(0)
            m_ClassificationOnly = CBool(CInt(oElement.InnerText))

            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("Type")(0)
            m_LicType = CInt(oElement.InnerText)
            ' Types other than 0, 1 and 2 keep the number but leave m_LicenseType with its
            ' previous text.
            Select Case m_LicType
                Case 0 : m_LicenseType = m_oResMgr.GetString("Demo")
                Case 1 : m_LicenseType = m_oResMgr.GetString("Permanent")
                Case 2 : m_LicenseType = m_oResMgr.GetString("Limited")
            End Select

            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("LayoutClassifier")(0)
            m_LayoutClassifier = CBool(CInt(oElement.InnerText))
            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("AFClassifier")(0)
            m_AFClassifier = CBool(CInt(oElement.InnerText))

            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("Finereader")(0)
            m_Finereader = CBool(CInt(oElement.InnerText))

            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("Kadmos")(0)
            m_Kadmos = CBool(CInt(oElement.InnerText))

            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("TableLocator")(0)
            m_LocTable = CBool(CInt(oElement.InnerText))

            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("FieldGroupLocator")(0)
            m_LocInvoiceGroups = CBool(CInt(oElement.InnerText))

            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("Validation")(0)
            m_Validation = CBool(CInt(oElement.InnerText))

            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("DocumentReview")(0)
            m_DocumentReview = CBool(CInt(oElement.InnerText))

            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("CJK")(0)
            m_CJK = CBool(CInt(oElement.InnerText))


            oElement = oXmlDocument.DocumentElement.GetElementsByTagName("VersionNumber")(0)
            m_SoftwareVersion = CInt(oElement.InnerText)


        Catch ex As Exception
            Dim sMsg As String

            ' The message names the file and the exception text; Throw then rethrows the same
            ' exception, so the constructor or Refresh still fails for the caller.
            sMsg = String.Format(m_oResMgr.GetString("FailedLoading LicFile"), m_XMLLicenseFile, ex.Message)
            MsgBox(sMsg, MsgBoxStyle.Exclamation, m_MsgBoxTitle)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns whether any .llc file exists and, as a side effect, stores the first one in
    ''' m_XMLLicenseFile; UBound of an empty array is -1, which gives False.
    ''' </summary>
    Private Function FindXMLLicenseConfiguration(ByVal sPath As String) As Boolean

        Dim saFiles As String()

        saFiles = System.IO.Directory.GetFiles(sPath, "*.llc")

        If UBound(saFiles) < 0 Then
            Return False
        Else
            m_XMLLicenseFile = saFiles(0)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns the first .llc file whose hardware key equals the client's serial number, or an
    ''' empty string after showing an error that includes that serial number.
    ''' </summary>
    Private Function FindXMLLicenseProduction(ByVal sPath As String) As String
        Dim saFiles As String()
        Dim sTemp As String = ""
        Dim sHardwareKey As String
        Dim i As Integer
        Dim sErrorString As String

        'get HardwareKey from SN
        sHardwareKey = GetAscentHardwareKey()

        saFiles = System.IO.Directory.GetFiles(sPath, "*.llc")

        For i = 0 To UBound(saFiles)
            ' Collects the names of the files tried as a comma-separated list: with files a.llc
            ' and b.llc, sTemp becomes "a.llc, b.llc, " and the last two characters are cut below.
            sTemp = sTemp & saFiles(i) & ", "
            If LicenseMatchesKey(saFiles(i), sHardwareKey) = True Then
                Return saFiles(i)
            End If
        Next

        ' sTemp is non-empty exactly when the folder held at least one .llc file, which picks the
        ' invalid-file message over the no-file message.
        If Not sTemp Is Nothing AndAlso sTemp.Length > 0 Then
            'bug#35506 -- We do not need all the filenames added to the beginning of our message.
            '             Our multilingual callout text string does that for us.
            sTemp = sTemp.Substring(0, sTemp.Length - 2)
            sTemp = String.Format(m_oResMgr.GetString("ErrorProductionLicenseInvalidLicenseFile"), saFiles)
        Else
            sTemp = m_oResMgr.GetString("ErrorProductionLicenseNoLicenseFile")
        End If

        'MultiLang
        sErrorString = String.Format(m_oResMgr.GetString("ErrorProductionLicenseInvalid"), sHardwareKey) & " " & sTemp
        MessageBox.Show(sErrorString, m_MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return ""
    End Function

    ''' <summary>
    ''' DateTime.MaxValue comes from an empty expiry text and never expires. Otherwise the stored
    ''' date is midnight of its day while Now includes the time, so the license counts as expired
    ''' from the start of its expiration day. A date field that was never set holds the Date
    ''' default, which lies before Now.
    ''' </summary>
    Private Function IsLicenseExpired() As Boolean
        If m_dtExpirationDate = DateTime.MaxValue Then Return False

        If m_dtExpirationDate >= Now Then Return False Else Return True
    End Function

    ''' <summary>
    ''' Splits the dd.mm.yyyy text on dots into day, month and year; empty or Nothing text, which VB
    ''' compares as equal to "", returns DateTime.MaxValue, and an out-of-range day or month makes
    ''' the DateTime constructor throw.
    ''' </summary>
    Private Function ExpirationStringToExpirationDate() As DateTime
        'dd.mm.yyyy
        Dim saParts As String()
        Dim nDay As String, nMon As String, nYear As String

        If m_ExpirationDate = "" Then Return DateTime.MaxValue

        saParts = Split(m_ExpirationDate, ".")
        nDay = saParts(0)
        nMon = saParts(1)
        nYear = saParts(2)

        Return New DateTime(CInt(nYear), CInt(nMon), CInt(nDay))
    End Function

    ''' <summary>
    ''' Maps each error to its localized message; an alias reaches the case of the member it equals,
    ''' for example licOCR reaches FRLic. Only integer values cast outside the declared members fall
    ''' to Case Else and get an empty string.
    ''' </summary>
    Public Function GetLicenseError(ByVal eLicenseError As LicenseError) As String
        Select Case eLicenseError
            Case LicenseError.ColorProcLic
                Return m_oResMgr.GetString("ErrorColorProcLic")
            Case LicenseError.FRLic
                Return m_oResMgr.GetString("ErrorFRLic")
            Case LicenseError.ImageLic
                Return m_oResMgr.GetString("ErrorImageLic")
            Case LicenseError.ProjectLic
                Return m_oResMgr.GetString("ErrorProjectLic")
            Case LicenseError.XDocLic
                Return m_oResMgr.GetString("ErrorXDocLic")
            Case LicenseError.RecSearchLic
                Return m_oResMgr.GetString("ErrorRecSearchLic")
            Case LicenseError.PageRecogLic
                Return m_oResMgr.GetString("ErrorPageRecogLic")
            Case LicenseError.ZoneRecogLic
                Return m_oResMgr.GetString("ErrorZoneRecogLic")
            Case Else
                Return ""
        End Select
    End Function
End Class
