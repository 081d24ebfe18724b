''' <summary>
''' Licence data as the licence sources deliver it (licence file, capture licence client, SAL
''' licence service) and as Licensing.SetLicense takes it. Expires is "yyyy-MM-dd", empty for never.
''' </summary>
Public Class clsLicenceData50
    ''' <summary>
    ''' The names of each licence generation; the same kind of licence has the same value.
    ''' </summary>
    Enum eLicType
        None
        Demo
        Eval
        Full
        ltNone = None
        ltDemo = Demo
        ltEval = Eval
        ltPerm = Full
        UNKNOWN = None
        TRIAL = Eval
        PRODUCTION = Full
        NotSet = None
        Temporary = Eval
        Normal = Full
    End Enum

    Enum eDongleType
        ACDongle
        HASP
    End Enum

    Public LicType As eLicType
    Public DongleType As eDongleType
    Public DongleNumber As String
    Public Expires As String
    Public NumberOfFields As Integer
    Public SoftwareVersion As Integer

    Public ClassificationOnly As Boolean
    Public LayoutClassification As Boolean
    Public ContentClassification As Boolean
    Public FineReader As Boolean
    Public FineReaderCJK As Boolean
    Public Kadmos As Boolean
    Public TDS As Boolean
    Public ArabicOCR As Boolean
    Public Validation As Boolean
    Public Correction As Boolean
    Public DocumentReview As Boolean
    Public ProjectPlanner As Boolean
    Public DocumentSeparation As Boolean
    Public KTMForForms As Boolean

    Public Base_5Fields As Boolean
    Public Base_OldPageCount As Boolean
    Public Base_UnlimitedFields As Boolean
    Public Legacy_AutoIndexBase As Boolean
    Public Legacy_UnlimitedFieldsUpgrade As Boolean
    Public Module_Validation As Boolean
    Public Module_DocumentReview As Boolean
    Public Module_Correction As Boolean
    Public Module_Verification As Boolean

    Public Loc_Table As Boolean
    Public Loc_InvoiceGroups As Boolean
    Public Loc_IHL As Boolean
    Public Loc_Address As Boolean
    Public Loc_AdvancedZone As Boolean
    Public Loc_A2iA_Field As Boolean
    Public Loc_A2iA_Check As Boolean
    Public Loc_A2iA_Document As Boolean
    Public Loc_Barcode As Boolean
    Public Loc_Classification As Boolean
    Public Loc_Database As Boolean
    Public Loc_Format As Boolean
    Public Eval_Address As Boolean
    Public Eval_Database As Boolean
    Public Eval_OCRVoting As Boolean
    Public Eval_Relation As Boolean
    Public Eval_Standard As Boolean

    ''' <summary>
    ''' The feature ids (locators) that the licence source reports as licensed.
    ''' </summary>
    Public FeatureIDs As New List(Of Integer)

    Public Function IsFeatureIDLicensed(ByVal FeatureID As Integer) As Boolean
        Return FeatureIDs.Contains(FeatureID)
    End Function

    ''' <summary>
    ''' Expires as a date; an empty Expires never expires.
    ''' </summary>
    Public ReadOnly Property ExpirationDate() As Date
        Get
            If Len(Expires) = 0 Then Return Date.MaxValue
            Return Date.ParseExact(Expires, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
        End Get
    End Property
End Class
