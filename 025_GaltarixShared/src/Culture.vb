Imports System.Globalization
Imports System.Threading
Imports Microsoft.Win32

''' <summary>
''' Sets the UI culture of a program from the language stored in the registry, so that its
''' resources are read in that language. An empty or missing value keeps the system's culture.
''' </summary>
Public Module Culture

    Private m_PreviousCulture As CultureInfo

    ''' <summary>
    ''' Window programs: the value "Language" under HKCU\RegPath, else under HKLM\RegPath.
    ''' </summary>
    Public Sub InitializeCulture(ByVal RegPath As String)
        Dim Language As String = ReadLanguage(Registry.CurrentUser, RegPath, "Language")
        If Language = "" Then
            Language = ReadLanguage(Registry.LocalMachine, RegPath, "Language")
        End If
        SetCulture(Language)
    End Sub

    ''' <summary>
    ''' Services: the value "ServiceLanguage" under HKLM\RegPath\Server, which the service
    ''' configuration writes. It also holds for the threads that the service starts later.
    ''' </summary>
    Public Sub InitializeCultureForService(ByVal RegPath As String)
        Dim Language As String = ReadLanguage(Registry.LocalMachine, RegPath & "\Server", "ServiceLanguage")
        SetCulture(Language)
        If Language <> "" Then
            CultureInfo.DefaultThreadCurrentUICulture = Thread.CurrentThread.CurrentUICulture
        End If
    End Sub

    ''' <summary>
    ''' Gives the thread back the UI culture it had before InitializeCulture.
    ''' </summary>
    Public Sub UninitializeCulture()
        If Not m_PreviousCulture Is Nothing Then
            Thread.CurrentThread.CurrentUICulture = m_PreviousCulture
            m_PreviousCulture = Nothing
        End If
    End Sub

    Private Sub SetCulture(ByVal Language As String)
        If Language = "" Then Return
        Dim NewCulture As CultureInfo = New CultureInfo(Language)
        If m_PreviousCulture Is Nothing Then
            m_PreviousCulture = Thread.CurrentThread.CurrentUICulture
        End If
        Thread.CurrentThread.CurrentUICulture = NewCulture
    End Sub

    Private Function ReadLanguage(ByVal Root As RegistryKey, ByVal KeyPath As String, ByVal ValueName As String) As String
        Using Key As RegistryKey = Root.OpenSubKey(KeyPath)
            If Key Is Nothing Then Return ""
            Return CStr(Key.GetValue(ValueName, "")).Trim()
        End Using
    End Function

End Module
