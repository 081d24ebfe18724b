''' <summary>
''' The volume licences of the SAL licence service.
''' </summary>
Public Class clsSALLicenseProvider
    Implements ILicenseProvider

    ''' <summary>
    ''' Each provider instance creates its own service object, and every member passes its call
    ''' straight to it.
    ''' </summary>
    Private m_oService As New LicenseServices.SalLicenseService

    Public ReadOnly Property IsEvaluationMode() As Boolean Implements ILicenseProvider.IsEvaluationMode
        Get
            Return m_oService.IsEvaluationMode
        End Get
    End Property

    Public Function VolumeLicenseExists(ByVal Id As Integer) As Boolean Implements ILicenseProvider.VolumeLicenseExists
        Return m_oService.VolumeLicenseExists(Id)
    End Function

    ''' <summary>
    ''' Returns whatever the service returns for Id and Count; this class adds no checks of its own.
    ''' </summary>
    Public Function UseVolumeLicense(ByVal Id As Integer, ByVal Count As Integer) As Integer Implements ILicenseProvider.UseVolumeLicense
        Return m_oService.UseVolumeLicense(Id, Count)
    End Function
End Class
