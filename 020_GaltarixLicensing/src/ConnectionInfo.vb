Imports Microsoft.Win32

''' <summary>
''' Where the licence service "GaltarixLicenseService" listens: HKLM
''' SOFTWARE\Galtarix\Transformation\4.0\LicenseService, value Port.
''' </summary>
Public Class ConnectionInfo
    Public Port As Integer

    Public Sub LoadFromRegistry()
        Dim oKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Galtarix\Transformation\4.0\LicenseService")
        If Not oKey Is Nothing Then
            Port = CInt(oKey.GetValue("Port", 0))
            oKey.Close()
        End If
    End Sub
End Class
