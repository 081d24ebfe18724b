' Handles licensing for the builder: it reads license data from the hardware key type reported by
' m_IOEM and judges validity from the license type and expiry date. It also collects the machine's
' network adapter MAC addresses as a pipe-separated list and compares two such lists. The
' encryption wrappers pass this module's fixed key to the shared encryption routines.
' GetDongleInfo records its verdict in the clsRegLicData object passed in, as well as returning a
' Boolean.
Imports Galtarix.OEM
Imports System.Management

Module modRegLicTools

    ''' <summary>
    ''' Ecrypts and Decrypts Startup License file (Key)
    ''' </summary>
    ''' <remarks></remarks>
    Private Const m_EncryptionKey As String = "YOUR_ENCRYPTION_KEY"

    ''' <summary>
    ''' Only Softlok and SafeNet hardware are queried; any other hardware type, or a provider that
    ''' returns Nothing, marks the license invalid. A license type of none is invalid, a missing or
    ''' empty expiry means the license never expires, and an expiry that cannot be parsed returns
    ''' False.
    ''' </summary>
    Public Function GetDongleInfo(ByVal RegLic As clsRegLicData) As Boolean
      Dim LicenceDataSeries As clsLicenceData50 = Nothing
      Dim MyLicProv As New Licensing.clsLicenseProvider
      Dim ExpDate As Date
      Dim lDays As Long

      If m_IOEM.Hardware = HardwareType.Softlok Then
        LicenceDataSeries = MyLicProv.GetLicDataAC(m_IOEM.MsgBoxTitle)
      ElseIf m_IOEM.Hardware = HardwareType.SafeNet Then
        LicenceDataSeries = MyLicprov.GetLicDataSAL(m_IOEM.MsgBoxTitle)
      End If

      If LicenceDataSeries Is Nothing Then
        RegLic.Valid = False
        Return False
      End If

      RegLic.LD = LicenceDataSeries
      If RegLic.LD.LicType = clsLicenceData50.eLicType.none Then
        RegLic.Valid = False
      ElseIf Not RegLic.LD.Expires Is Nothing AndAlso RegLic.LD.Expires.Length > 0 Then
        Try
          ExpDate = Date.Parse(RegLic.LD.Expires) 'set the expiration date from the license data expiration data (if any)
        Catch ex As Exception
          Return False
        End Try
        ' Counts days from today to the expiry date: a license expiring today gives 0 and stays
        ' valid, while one that expired yesterday gives -1 and is rejected.
        lDays = DateDiff(DateInterval.Day, CDate(Date.Today), CDate(ExpDate)) ' Returns the number of days until it expires
        If lDays < 0 Then
          RegLic.Valid = False
          Return False
        Else
          RegLic.Valid = True
        End If
      Else
        RegLic.Valid = True
        Return True
      End If
      Return True

    End Function

    ''' <summary>
    ''' Joins each adapter's non-empty MacAddress with "|", so two adapters give two addresses
    ''' separated by one pipe; returns an empty string when creating the WMI class throws
    ''' NotImplementedException.
    ''' </summary>
    Public Function GetMacAddresses() As String

      Dim MyNC As Management.ManagementClass
      Dim MyNCCol As Management.ManagementObjectCollection
      Dim MyNCVal As String


      GetMacAddresses = ""

      Try
        MyNC = New ManagementClass("Win32_NetworkAdapterConfiguration")
        MyNCCol = MyNC.GetInstances
      Catch ex As NotImplementedException
        Exit Function ' no WMI on this platform: no MAC address
      End Try

      Dim o As ManagementObject
      For Each o In MyNCCol
        MyNCVal = CStr(o.Item("MacAddress")) 'try to get reg value
        If MyNCVal IsNot Nothing AndAlso Len(MyNCVal) > 0 Then
          If Len(GetMacAddresses) > 0 Then GetMacAddresses &= "|"
          GetMacAddresses &= CStr(o.Item("MacAddress"))
        End If
      Next

    End Function

    ''' <summary>
    ''' S is passed ByRef so the shared routine can write its output back into the caller's string;
    ''' the hash it produces is discarded.
    ''' </summary>
    Public Function Encrypt(ByRef S As String) As Boolean
      Dim sHash As String = ""

      Encrypt = Galtarix.Shared.modEncryption.Encrypt(S, m_EncryptionKey, 50, sHash)

    End Function

    Public Function Decrypt(ByRef S As String) As Boolean
      Dim sHash As String = ""
      Decrypt = Galtarix.Shared.modEncryption.Decrypt(S, m_EncryptionKey, sHash)
    End Function

    ''' <summary>
    ''' Returns True as soon as any entry of one pipe-separated list equals any entry of the other,
    ''' so a single shared adapter is enough. Entries are compared whole, not as substrings.
    ''' </summary>
    Public Function CheckMacAddresses(ByVal Macs1 As String, ByVal Macs2 As String) As Boolean

      Dim arMacs1() As String
      Dim arMacs2() As String
      Dim II As Integer, JJ As Integer

      CheckMacAddresses = False

      arMacs1 = Split(Macs1, "|")
      arMacs2 = Split(Macs2, "|")

      For II = 0 To arMacs1.Length - 1
        For JJ = 0 To arMacs2.Length - 1
          If arMacs1(II) = arMacs2(JJ) Then
            Return True
          End If
        Next
      Next

    End Function

End Module
