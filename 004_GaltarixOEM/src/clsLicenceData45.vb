''' <summary>
''' Licence data of the HASP dongle generation: clsLicenceData50 with the features only that
''' generation has.
''' </summary>
Public Class clsLicenceData45
    Inherits clsLicenceData50

    Public Cls_Content As Boolean
    Public Cls_Layout As Boolean
    Public Loc_AmountGroup As Boolean
    Public Loc_InvoiceGroup As Boolean
    Public Loc_OrderGroup As Boolean
    Public Loc_TrainableGroup As Boolean
    Public Loc_InvoiceHeader As Boolean
    Public Loc_Vendor As Boolean
    Public Loc_LineItemMatching As Boolean
    Public Eval_Invoice As Boolean
End Class
