' Keeps one settings object for each registered page recognition profile type, and stores each
' one's XML data as per-user settings in a section named PageRecogProfile. LoadSettings reads the
' stored Name/Data pairs into a map from class name to XML. GetSettings creates a profile object
' on first request, applies any stored XML and caches it. SaveSettings copies each cached object's
' DataXML back into that map and then writes everything out. LoadSettings can run before or after
' objects exist, because it also pushes the loaded XML into objects that are already cached.
Option Explicit On
Option Strict On

Imports System.Collections.Generic
Imports Galtarix.Shared

Imports Galtarix.Memphis.Forms


Public Class clsPageRecogProfileManager
    Private m_PageRecognizing As MpsPageRecognizing
    Private m_SettingsRegistry As MpsPageRecogProfileRegistry = New MpsPageRecogProfileRegistryClass()
    ''' <summary>
    ''' Holds the last known XML for each class name. It is filled from storage and refreshed from
    ''' the live objects at save time, so profiles never opened in this session still get written
    ''' back.
    ''' </summary>
    Private m_SettingsStringMap As New Dictionary(Of String, String)
    ''' <summary>
    ''' Caches the created profile objects by class name. An entry appears only after GetSettings
    ''' has built it, and SaveSettings reads DataXML from these objects.
    ''' </summary>
    Private m_SettingsMap As New Dictionary(Of String, IMpsPageRecogProfile)
    Private m_CurrentSettingsIndex As Integer = 0

    Const m_REG_ProgramPath As String = "Software\\Galtarix\\"
    Private m_REG_ProgramName As String
    Const m_REG_SectionName As String = "PageRecogProfile"


    Public Sub New(ByVal ProgramName As String, ByVal PageRecognizing As MpsPageRecognizing)

        m_REG_ProgramName = m_REG_ProgramPath & ProgramName
        m_PageRecognizing = PageRecognizing

    End Sub

    Public Sub LoadSettings()

        ' A stored value that is not an integer makes Integer.Parse throw out of LoadSettings.
        ' When nothing is stored, the default "0" applies.
        m_CurrentSettingsIndex = Integer.Parse(Registry.GetUserSettings(m_REG_ProgramName, m_REG_SectionName, "Current", "0"))

        Dim PCount As Integer = Integer.Parse(Registry.GetUserSettings(m_REG_ProgramName, m_REG_SectionName, "Count", "0"))

        ' Stored pairs are numbered from 0 to Count-1, so a Count of 2 reads Name0, Data0, Name1
        ' and Data1.
        For I As Integer = 0 To PCount - 1

            Dim Name As String = Registry.GetUserSettings(m_REG_ProgramName, m_REG_SectionName, "Name" & I.ToString(), "")
            Dim Data As String = Registry.GetUserSettings(m_REG_ProgramName, m_REG_SectionName, "Data" & I.ToString(), "")
            Dim Found As Boolean = False
            ' A name that matches no registered class name is dropped, so that entry is not
            ' written again at the next save.
            For Idx As Integer = 0 To m_SettingsRegistry.Count - 1
                If (m_SettingsRegistry.ClassName(Idx) = Name) Then
                    Found = True
                    Exit For
                End If
            Next
            If Found = True Then
                m_SettingsStringMap(Name) = Data
                ' If this profile was already created, the live object gets the loaded XML too, so
                ' a reload after GetSettings still reaches it.
                If m_SettingsMap.ContainsKey(Name) Then
                    m_SettingsMap(Name).DataXML = Data
                End If
            End If
        Next

        ' The index is reset to 0 when it is not below the number of registered profile types. With
        ' nothing stored, it always becomes 0.
        If (m_CurrentSettingsIndex >= m_SettingsRegistry.Count) Then
            m_CurrentSettingsIndex = 0
        End If
    End Sub

    Public Sub SaveSettings()

        ' Live objects may have changed since loading, so their DataXML replaces the string copy
        ' before anything is written.
        Dim Ser As Dictionary(Of String, IMpsPageRecogProfile).Enumerator = m_SettingsMap.GetEnumerator()
        While (Ser.MoveNext())
            Dim data As IMpsPageRecogProfile = Ser.Current.Value
            m_SettingsStringMap(Ser.Current.Key) = data.DataXML
        End While

        Dim Ind As Integer = 0

        Registry.SaveUserSettings(m_REG_ProgramName, m_REG_SectionName, "Current", m_CurrentSettingsIndex.ToString())

        ' The Count written here limits what LoadSettings reads back. Pair indices follow the
        ' map's enumeration order, not the registry index.
        Registry.SaveUserSettings(m_REG_ProgramName, m_REG_SectionName, "Count", m_SettingsStringMap.Count.ToString())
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
            DisplayName = m_SettingsRegistry.DisplayName(Index)
        End Get
    End Property

    ''' <summary>
    ''' The setter does no range check. LoadSettings resets a value at or above Count, and
    ''' GetSettings returns Nothing when the class-name lookup throws.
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
    ''' Any exception, including one caused by a bad stored index, yields Nothing instead of
    ''' propagating.
    ''' </summary>
    Public Function GetCurrentSettings() As IMpsPageRecogProfile
        Try
            GetCurrentSettings = GetSettings(m_CurrentSettingsIndex)
        Catch ex As Exception
            GetCurrentSettings = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Turns the index into a class name and returns the cached object if there is one. Otherwise
    ''' it creates the object through the registry and applies the stored XML, so repeated calls
    ''' return the same object.
    ''' </summary>
    Public Function GetSettings(ByVal Index As Integer) As IMpsPageRecogProfile
        Dim Settings As IMpsPageRecogProfile

        Dim Name As String
        Try
            Name = m_SettingsRegistry.ClassName(Index)
        Catch ex As Exception
            Return Nothing
        End Try

        If (m_SettingsMap.ContainsKey(Name) = True) Then
            Return m_SettingsMap(Name)
        End If


        Try
            Settings = m_SettingsRegistry.CreatePageRecogProfileByClassname(Name)

            If (m_SettingsStringMap.ContainsKey(Name) = True) Then
                Settings.DataXML = m_SettingsStringMap(Name)
            End If
            ' The object is cached only after creation and the XML assignment both succeed, so a
            ' failure caches nothing and the next call tries again.
            m_SettingsMap(Name) = Settings
        Catch ex As Exception
            Settings = Nothing
        End Try

        GetSettings = Settings

    End Function

End Class
