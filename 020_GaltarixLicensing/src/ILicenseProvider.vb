''' <summary>
''' The volume licences that the extraction server books per document.
''' </summary>
Public Interface ILicenseProvider
    ReadOnly Property IsEvaluationMode() As Boolean
    Function VolumeLicenseExists(ByVal Id As Integer) As Boolean
    ''' <summary>
    ''' Books Count units of volume Id and returns the volume left.
    ''' </summary>
    Function UseVolumeLicense(ByVal Id As Integer, ByVal Count As Integer) As Integer
End Interface
