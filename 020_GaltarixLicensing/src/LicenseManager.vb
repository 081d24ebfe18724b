''' <summary>
''' The HASP dongle licence as the licence service "GaltarixLicenseService" serves it over .NET
''' Remoting.
''' </summary>
Public Class LicenseManager
    Inherits MarshalByRefObject

    Private m_oService As New LicenseServices.HaspLicenseService

    ''' <summary>
    ''' 0 when no dongle is attached.
    ''' </summary>
    Public Function GetCurrentDongleID() As Integer
        Return m_oService.DongleId
    End Function

    ''' <summary>
    ''' Year 0 when the licence does not expire.
    ''' </summary>
    Public Function GetExpirationDate() As LicenseDate
        Dim LicDate As New LicenseDate
        If m_oService.ExpirationDate.HasValue Then
            LicDate.Year = m_oService.ExpirationDate.Value.Year
            LicDate.Month = m_oService.ExpirationDate.Value.Month
            LicDate.Day = m_oService.ExpirationDate.Value.Day
        End If
        Return LicDate
    End Function

    Public Function GetFeatureLicenseCount() As Integer
        Return m_oService.FeatureIds.Length
    End Function

    Public Function GetFeatureLicenseIDByIndex(ByVal Index As Integer) As Integer
        Return m_oService.FeatureIds(Index)
    End Function

    Public Function GetFeatureLicense(ByVal ID As Integer) As Integer
        Return m_oService.GetFeatureLicense(ID)
    End Function

    Public Function GetLicenseName(ByVal ID As Integer) As String
        Return [Enum].GetName(GetType(eLicRes), ID)
    End Function
End Class

<Serializable()> _
Public Structure LicenseDate
    Public Year As Integer
    Public Month As Integer
    Public Day As Integer
End Structure

''' <summary>
''' The features of the HASP dongle licence.
''' </summary>
Public Enum eLicRes
    Fields
    Cls_Content
    Cls_Layout
    Loc_Table
    Validation
    Recognizer2
    Recognizer7
    Loc_AmountGroup
    Loc_InvoiceGroup
    Loc_OrderGroup
    Loc_TrainableGroup
    Eval_Address
    Loc_Address
    Loc_AdvancedZone
    Loc_Classification
    Eval_Database
    Loc_Database
    Loc_InvoiceHeader
    Eval_OCRVoting
    Loc_Format
    Eval_Relation
    Eval_Standard
    Loc_Barcode
    Loc_A2iA_Field
    Loc_A2iA_Check
    Loc_A2iA_Document
    ArabicOCR
    Eval_Invoice
    Loc_Vendor
    Loc_LineItemMatching
End Enum
