''' <summary>
''' The name under which the licence file reader and the capture licence reader build their
''' licence data: the same data as clsLicenceData50.
''' </summary>
Public Class clsLicenceData
    Inherits clsLicenceData50
End Class
