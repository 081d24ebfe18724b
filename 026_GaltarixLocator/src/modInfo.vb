''' <summary>
''' Globals of the hosting application, set by it at start-up (Project Builder: clsAppStarter.Launch).
''' </summary>
Public Module modInfo
    Public pApplicationWindow As System.Windows.Forms.Form
    Public REG_ROOT As String
    Public HKLM_REG_KEY_LANGUAGES As String
    Public REG_SEC_SETTINGS As String
End Module
