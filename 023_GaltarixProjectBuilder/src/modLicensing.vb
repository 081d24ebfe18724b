' Activates licenses for the image, project, XDoc, OCR, page-recognition and zone-recognition
' components, in that order, before they are used. Each activation has its own Try block. The
' first failure shows the error together with that component's license message and returns False,
' so the remaining components stay unactivated. True is returned only when all six activations
' succeed.
Imports Galtarix.Licensing

Imports Galtarix.Cascade.Common
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.SharedUIComponents
Imports Galtarix.Cascade.XDoc

Imports Galtarix.Memphis.AxTreeGrid2
Imports Galtarix.Memphis.AxViewer2
Imports Galtarix.Memphis.FR
Imports Galtarix.Memphis.Forms

Imports Galtarix.Shared
Imports Galtarix.OEM.Licensing

Public Module modLicensing

    Public Function InitComponent_Licensing() As Boolean
        Dim oImageLicensing As ICscImageLicensing
        Dim oProjectLicensing As ICscProjectLicensing
        Dim oXDocLicensing As ICscXDocLicensing
        Dim oMpsOCRFRLicensing As IMpsOCRFRLicensing
        Dim ppPageRecognizing As IMpsPageRecognizing
        Dim pPageLayoutRecognizing As IMpsZoneRecognizing

        ' Each activation object is local and goes out of scope when the function returns.
        Try
            oImageLicensing = New CscImageLicensingClass
            oImageLicensing.ActivateLicense("Example Licensee Ltd", "endless", "", -714699265)
        Catch Ex As Exception
            ' The LicenseError value chosen here picks the message naming this component, so a
            ' failure shows which activation failed.
            dlgErrorMessage.ShowErrorEx(Ex, "", m_IOEM.License.GetLicenseError(LicenseError.licIMAddOn), False)
            Return False
        End Try

        Try
            oProjectLicensing = New CscProjectLicensing
            oProjectLicensing.ActivateLicense("Example Licensee Ltd", "endless", "", -1897705972)
        Catch Ex As Exception
            dlgErrorMessage.ShowErrorEx(Ex, "", m_IOEM.License.GetLicenseError(LicenseError.licPrj), False)
            Return False
        End Try

        Try
            oXDocLicensing = New CscXDocLicensing
            oXDocLicensing.ActivateLicense("Example Licensee Ltd", "endless", "", -1660919530)
        Catch Ex As Exception
            dlgErrorMessage.ShowErrorEx(Ex, "", m_IOEM.License.GetLicenseError(LicenseError.licXDoc), False)
            Return False
        End Try

        Try
            oMpsOCRFRLicensing = New MpsOCRFRLicensing
            oMpsOCRFRLicensing.ActivateLicense("Example Licensee Ltd", "endless", "", 1753844782)
        Catch Ex As Exception
            dlgErrorMessage.ShowErrorEx(Ex, "", m_IOEM.License.GetLicenseError(LicenseError.licOCR), False)
            Return False
        End Try

        ' Page and zone recognition get the same key argument as the OCR component above.
        Try
            ppPageRecognizing = New MpsPageRecognizing
            'Default mode of entire PageRecognizing is MPSO. As we do need MPSL we have to enforce it here.
            ppPageRecognizing.ActivateLicense("Example Licensee Ltd", "endless", "", 1753844782)
        Catch Ex As Exception
            dlgErrorMessage.ShowErrorEx(Ex, "", m_IOEM.License.GetLicenseError(LicenseError.licPageReco), False)
            Return False
        End Try

        Try
            pPageLayoutRecognizing = New MpsZoneRecognizing
            'Default mode of entire PageLayoutRecognizing is MPSO. As we do
            'need MPSL we have to enforce it here.
            pPageLayoutRecognizing.ActivateLicense("Example Licensee Ltd", "endless", "", 1753844782)
        Catch Ex As Exception
            dlgErrorMessage.ShowErrorEx(Ex, "", m_IOEM.License.GetLicenseError(LicenseError.licPageLayoutReco), False)
            Return False
        End Try

        ' Reached only after all six activations have succeeded.
        Return True

    End Function

End Module
