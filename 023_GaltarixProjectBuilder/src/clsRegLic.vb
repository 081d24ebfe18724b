Imports Galtarix.OEM

''' <summary>
''' The licence of the program as the dongle gives it, with the name and company it is
''' registered to.
''' </summary>
Public Class clsRegLicData
    Public Name As String = ""
    Public Company As String = ""
    Public LD As New clsLicenceData50
    Public Valid As Boolean

    Public ReadOnly Property IsDongleAC() As Boolean
        Get
            Return m_IOEM IsNot Nothing AndAlso m_IOEM.Hardware = HardwareType.Softlok
        End Get
    End Property

    Public ReadOnly Property IsDongleSAL() As Boolean
        Get
            Return m_IOEM IsNot Nothing AndAlso m_IOEM.Hardware = HardwareType.SafeNet
        End Get
    End Property
End Class

''' <summary>
''' The SDK licence: the dongle's licence, registered to a name and company that the startup
''' licence file beside the program keeps, encrypted and bound to the MAC addresses of this
''' machine. Without a valid licence the licence dialog is shown; the program starts only with a
''' licence that the dialog accepts.
''' </summary>
Friend Class clsRegLic
    Private m_OEM As IOEM_ProjectBuilder
    Private m_Data As New clsRegLicData
    Private m_sKeyFile As String

    Public Sub Init(ByVal oOEM As IOEM_ProjectBuilder)
        m_OEM = oOEM
        m_sKeyFile = System.IO.Path.ChangeExtension(System.Reflection.Assembly.GetExecutingAssembly.Location, ".key")
    End Sub

    Public Function LoadLic(ByVal bShowDialog As Boolean) As Boolean
        If m_OEM Is Nothing Then Return False
        ReadKeyFile()
        GetDongleInfo(m_Data)
        If Not m_Data.Valid OrElse Len(m_Data.Name) = 0 Then Return bShowDialog AndAlso ChangeLic(True)
        m_OEM.License.SetLicense(m_Data.LD, m_Data.Name, m_Data.Company)
        Return True
    End Function

    ''' <summary>
    ''' The licence dialog, in the taskbar at start-up and without it from the main window. Only a
    ''' licence that it accepts is kept and set.
    ''' </summary>
    Public Function ChangeLic(ByVal bShowInTaskbar As Boolean) As Boolean
        Dim dlg As New dlgLicenseChange
        dlg.Init(m_Data, bShowInTaskbar, m_OEM.MsgBoxTitle)
        If dlg.ShowDialog() <> DialogResult.OK Then Return False
        m_Data = dlg.RegLicDataNew
        WriteKeyFile()
        m_OEM.License.SetLicense(m_Data.LD, m_Data.Name, m_Data.Company)
        Return True
    End Function

    ''' <summary>
    ''' Lines: name, company, MAC addresses. A key of another machine is not taken.
    ''' </summary>
    Private Sub ReadKeyFile()
        If Not System.IO.File.Exists(m_sKeyFile) Then Exit Sub
        Dim sKey As String = System.IO.File.ReadAllText(m_sKeyFile)
        If Not Decrypt(sKey) Then Exit Sub
        Dim asLines() As String = Split(sKey, vbLf)
        If asLines.Length < 3 OrElse Not CheckMacAddresses(asLines(2), GetMacAddresses()) Then Exit Sub
        m_Data.Name = asLines(0)
        m_Data.Company = asLines(1)
    End Sub

    Private Sub WriteKeyFile()
        Dim sKey As String = m_Data.Name & vbLf & m_Data.Company & vbLf & GetMacAddresses()
        If Encrypt(sKey) Then System.IO.File.WriteAllText(m_sKeyFile, sKey)
    End Sub
End Class
