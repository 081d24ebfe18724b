' Keeps one settings object for each registered zone recognition profile type, and stores each
' one's XML data as per-user settings in a section named ZoneRecogProfile. Stored Name/Data pairs
' go into a map from class name to XML. GetSettings builds and caches profile objects on demand.
' SaveSettings copies live DataXML back into the map and writes all pairs. Loading keeps every
' stored name and does not check the current index against the number of registered types.
Option Explicit On

Imports System.Collections.Generic
Imports Galtarix.Shared

Imports Galtarix.Memphis.Forms


Public Class clsZoneRecogProfileManager
    Private m_ZoneRecognizing As MpsZoneRecognizing
    Private m_SettingsRegistry As MpsZoneRecogProfileRegistry = New MpsZoneRecogProfileRegistryClass()
    ''' <summary>
    ''' Holds the last known XML for each class name, including names that no object has been
    ''' created for yet.
    ''' </summary>
    Private m_SettingsStringMap As New Dictionary(Of String, String)
    ''' <summary>
    ''' Caches the profile objects built by GetSettings. SaveSettings reads their DataXML, so edits
    ''' made to these objects are saved.
    ''' </summary>
    Private m_SettingsMap As New Dictionary(Of String, IMpsZoneRecogProfile)

    Private m_CurrentSettingsIndex As Integer = 0

    Const m_REG_ProgramPath As String = "Software\\Galtarix\\"
    Private m_REG_ProgramName As String
    Const m_REG_SectionName As String = "ZoneRecogProfile"

    Public Sub New(ByVal ProgramName As String, ByVal ZoneRecognizing As MpsZoneRecognizing)

        m_REG_ProgramName = m_REG_ProgramPath & ProgramName
        m_ZoneRecognizing = ZoneRecognizing
        ' The recognizer passed in is activated while the manager is being constructed.
        m_ZoneRecognizing.ActivateLicense("Galtarix Development GmbH", "endless", "", &H0)

    End Sub

    Public Sub LoadSettings()

        ' The stored index is used as read and is not reset here when it is at or above Count. A
        ' non-numeric stored value makes Integer.Parse throw.
        m_CurrentSettingsIndex = Integer.Parse(Registry.GetUserSettings(m_REG_ProgramName, m_REG_SectionName, "Current", "0"))
        Dim PCount As Integer = Integer.Parse(Registry.GetUserSettings(m_REG_ProgramName, m_REG_SectionName, "Count", "0"))
        For I As Integer = 0 To PCount - 1
            Dim Name As String = Registry.GetUserSettings(m_REG_ProgramName, m_REG_SectionName, "Name" & I.ToString(), "")
            Dim Data As String = Registry.GetUserSettings(m_REG_ProgramName, m_REG_SectionName, "Data" & I.ToString(), "")
            ' Every stored name is kept, even one that matches no registered class, and
            ' SaveSettings writes it back. If a name appears twice in storage, the later Data
            ' wins.
            m_SettingsStringMap(Name) = Data
            Dim Settings As IMpsZoneRecogProfile = Nothing
            ' TryGetValue leaves Settings as Nothing when the profile has not been created yet, so
            ' only live objects receive the loaded XML.
            m_SettingsMap.TryGetValue(Name, Settings)
            If Settings IsNot Nothing Then
                Settings.DataXML = Data
            End If
        Next
    End Sub

    Public Sub SaveSettings()

        ' Live objects may have changed since loading, so their DataXML replaces the string copy
        ' before writing.
        Dim Ser As Dictionary(Of String, IMpsZoneRecogProfile).Enumerator = m_SettingsMap.GetEnumerator()
        While (Ser.MoveNext())
            Dim data As IMpsZoneRecogProfile = Ser.Current.Value
            m_SettingsStringMap(Ser.Current.Key) = data.DataXML
        End While

        Dim Ind As Integer = 0

        Registry.SaveUserSettings(m_REG_ProgramName, m_REG_SectionName, "Current", m_CurrentSettingsIndex)

        ' Pairs are renumbered from 0 in the map's enumeration order, so a Count of 3 writes Name0
        ' to Name2 and their Data keys.
        Registry.SaveUserSettings(m_REG_ProgramName, m_REG_SectionName, "Count", m_SettingsStringMap.Count)
        Dim SerStr As Dictionary(Of String, String).Enumerator = m_SettingsStringMap.GetEnumerator()
        While (SerStr.MoveNext())
            Registry.SaveUserSettings(m_REG_ProgramName, m_REG_SectionName, "Name" & Ind.ToString(), SerStr.Current.Key)
            Registry.SaveUserSettings(m_REG_ProgramName, m_REG_SectionName, "Data" & Ind.ToString(), SerStr.Current.Value)
            Ind += 1
        End While
    End Sub

    Public ReadOnly Property Count() As Int32
        Get
            Count = m_SettingsRegistry.Count
        End Get
    End Property

    Default Public ReadOnly Property Name(ByVal Index As Integer) As String
        Get
            Name = m_SettingsRegistry.ClassName(Index)
        End Get
    End Property

    Public ReadOnly Property DisplayName(ByVal Index As Integer) As String
        Get
            DisplayName = m_SettingsRegistry.Displayname(Index)
        End Get
    End Property

    ''' <summary>
    ''' The setter does no range check. GetSettings returns Nothing when the class-name lookup
    ''' throws.
    ''' </summary>
    Public Property CurrentSettingsIndex() As Integer
        Get
            CurrentSettingsIndex = m_CurrentSettingsIndex
        End Get
        Set(ByVal value As Integer)
            m_CurrentSettingsIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Any exception, including one caused by an out-of-range stored index, yields Nothing.
    ''' </summary>
    Public Function GetCurrentSettings() As IMpsZoneRecogProfile
        Try
            GetCurrentSettings = GetSettings(m_CurrentSettingsIndex)
        Catch ex As Exception
            GetCurrentSettings = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Turns the index into a class name and returns the cached object if there is one. Otherwise
    ''' it creates the object through the registry, applies the stored XML and caches it.
    ''' </summary>
    Public Function GetSettings(ByVal Index As Integer) As IMpsZoneRecogProfile
        Dim Name As String
        Try
            Name = m_SettingsRegistry.ClassName(Index)
        Catch ex As Exception
            Return Nothing
        End Try

        Dim Settings As IMpsZoneRecogProfile = Nothing
        m_SettingsMap.TryGetValue(Name, Settings)
        If Settings Is Nothing Then
            Try
                Settings = m_SettingsRegistry.CreateZoneRecogProfileByClassname(Name)
                Dim SettingsData As String = Nothing
                m_SettingsStringMap.TryGetValue(Name, SettingsData)
                If SettingsData IsNot Nothing Then
                    Settings.DataXML = SettingsData
                End If
                ' The object is cached only after creation and the XML assignment both succeed, so
                ' a failure returns Nothing and the next call tries again.
                m_SettingsMap(Name) = Settings
            Catch ex As Exception
                Settings = Nothing
            End Try
        End If

        Return Settings

    End Function
End Class
