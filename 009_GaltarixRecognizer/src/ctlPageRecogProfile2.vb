' Lets the user pick one of the settings objects held by a clsPageRecogProfileManager and shows
' its editor control, loaded by reflection, in SettingsPanel. Editors are cached per settings
' ClassName, so switching back to a class reuses its control instead of loading it again. Any
' AddProhibitedProfile calls must come before Init, which leaves those feature IDs out of the
' combo. Deinit later calls Deinit on every cached editor.
Imports Galtarix.Shared
Imports System.Reflection
Imports System.Text

Public Class ctlPageRecogProfile2
    Private m_bOnLoad As Boolean = False
    ''' <summary>
    ''' Shared, so all instances look up the same localized resource set.
    ''' </summary>
    Private Shared m_oResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.Recognizer.ctlPageRecogProfile2_lng", GetType(ctlPageRecogProfile2).Module.Assembly)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.SetStyle(System.Windows.Forms.ControlStyles.UserPaint Or System.Windows.Forms.ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = System.Drawing.Color.Transparent
    End Sub

    ' Buffer to save data which come from page recog profile registry
    Private m_Settings As Galtarix.Memphis.Forms.IMpsPageRecogProfile
    Private m_SettingsControl As IPageRecogProfileControl
    Private m_SettingsControl2 As System.Windows.Forms.UserControl
    Private m_PageRecogProfileManager As clsPageRecogProfileManager

    Public Event SettingsChanged()

    ''' <summary>
    ''' The two maps are keyed by settings ClassName and always get entries together, holding the
    ''' same editor as interface and as UserControl.
    ''' </summary>
    Private m_SettingsControlMap As New Dictionary(Of String, IPageRecogProfileControl)
    Private m_SettingsControl2Map As New Dictionary(Of String, System.Windows.Forms.UserControl)
    Private m_Profiles As Galtarix.Memphis.Forms.MpsRecogProfiles
    Private m_MsgBoxTitle As String
    ''' <summary>
    ''' FeatureLicenseId values whose settings are left out of the combo; these entries are only
    ''' added, never removed.
    ''' </summary>
    Private m_NotUsedProfiles As New List(Of Integer)

    Public Sub Init(ByRef PageRecogProfiles As clsPageRecogProfileManager, _
                    ByVal MsgBoxTitle As String, _
                    ByVal Profiles As Galtarix.Memphis.Forms.MpsRecogProfiles)

        m_PageRecogProfileManager = PageRecogProfiles
        m_MsgBoxTitle = MsgBoxTitle
        m_Profiles = Profiles

        m_bOnLoad = True

        Me.cmbSettings.Items.Clear()
        Dim selectedItem As Integer = -1
        Dim i As Integer
        For i = 0 To m_PageRecogProfileManager.Count - 1
            If Not m_NotUsedProfiles.Contains(m_PageRecogProfileManager.GetSettings(i).FeatureLicenseId) Then
                ' DataValue holds the manager index, so filtered items keep their real index for
                ' CurrentSettingsIndex. Example: with three settings and index 0 prohibited, the
                ' items are indexes 1 and 2; if the current index is 2, selectedItem becomes combo
                ' position 1.
                Me.cmbSettings.Items.Add(i, m_PageRecogProfileManager.DisplayName(i))
                If m_PageRecogProfileManager.CurrentSettingsIndex >= 0 AndAlso _
                m_PageRecogProfileManager.CurrentSettingsIndex = i Then
                    selectedItem = Me.cmbSettings.Items.Count - 1
                End If
            End If
        Next i
        ' A match at position 0 and no match both end up selecting the first item.
        If selectedItem > 0 Then
            Me.cmbSettings.SelectedIndex = selectedItem
        Else
            Me.cmbSettings.SelectedIndex = 0
        End If
        Me.Visible = True
        m_bOnLoad = False
    End Sub

    Public Sub AddProhibitedProfile(ByVal FeatureID As Integer)
        m_NotUsedProfiles.Add(FeatureID)
    End Sub

    Public Sub Deinit()
        ' Only cached editors are deinitialised, and the maps are not cleared afterwards.
        Dim Enumerator As Dictionary(Of String, IPageRecogProfileControl).Enumerator
        Enumerator = m_SettingsControlMap.GetEnumerator
        While Enumerator.MoveNext
            Dim SettingsControl As IPageRecogProfileControl = Enumerator.Current.Value
            SettingsControl.Deinit()
        End While
    End Sub

    Public Sub SaveSettings()
        If Not (m_SettingsControl Is Nothing) Then
            m_SettingsControl.SaveChanges()
        End If
    End Sub

    Public Sub SettingsControlChangedHandler()
        RaiseEvent SettingsChanged()
    End Sub

    Private Sub cmbSettings_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSettings.SelectionChanged
        UpdateSettingsControl()
        If Not m_bOnLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub UpdateSettingsControl()
        Dim Message As String = ""
        Me.ParentForm.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' The old editor is saved and unhooked but not disposed, because it stays in the cache for
        ' reuse.
        If Not (m_SettingsControl Is Nothing) Then
            m_SettingsControl2.Visible = False
            Me.SettingsPanel.Controls.Remove(m_SettingsControl)
            RemoveHandler m_SettingsControl.Modified, AddressOf SettingsControlChangedHandler
            m_SettingsControl.SaveChanges()
        End If

        m_PageRecogProfileManager.CurrentSettingsIndex = cmbSettings.SelectedItem.DataValue
        m_Settings = m_PageRecogProfileManager.GetCurrentSettings()

        ' If loading fails, a message box shows the loader's text and the panel is left empty.
        If GetSettingsControl(m_Settings, m_SettingsControl, m_SettingsControl2, Message) Then
            Me.SettingsPanel.Controls.Add(m_SettingsControl)
            AddHandler m_SettingsControl.Modified, AddressOf SettingsControlChangedHandler
            m_SettingsControl2.Visible = True
            Me.SettingsPanel.Size = m_SettingsControl2.Size
            ' The extra 15 and 48 pixels make room around the panel for the combo and margins.
            Me.Size = New System.Drawing.Size(Me.SettingsPanel.Width + 15, Me.SettingsPanel.Height + 48)
        Else
            Windows.Forms.MessageBox.Show(Message, m_MsgBoxTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
        End If
        Me.ParentForm.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Public Function GetSettingsControl(ByVal Settings As Galtarix.Memphis.Forms.IMpsPageRecogProfile, ByRef SettingsControl As IPageRecogProfileControl, ByRef SettingsControl2 As System.Windows.Forms.UserControl, ByRef Message As String) As Boolean
        Dim ClassName As String = ""
        Dim DllName As String = ""

        ' A cached editor is returned without calling Init again, so it keeps whatever state it
        ' got the first time.
        If (m_SettingsControlMap.ContainsKey(Settings.ClassName)) Then
            SettingsControl = m_SettingsControlMap(Settings.ClassName)
            SettingsControl2 = m_SettingsControl2Map(Settings.ClassName)
        Else
            Try
                ' Control info is read from m_Settings, which UpdateSettingsControl sets to the
                ' same object just before calling.
                m_Settings.GetControlInfo(DllName, ClassName)
                LoadSettingsControl(DllName, ClassName, SettingsControl, SettingsControl2)
                SettingsControl.Init(Settings, m_Profiles)
                m_SettingsControlMap(Settings.ClassName) = SettingsControl
                m_SettingsControl2Map(Settings.ClassName) = SettingsControl2
                Message = ""
            Catch e As Exception
                SettingsControl = Nothing
                SettingsControl2 = Nothing
                Message = e.Message
                Return False
            End Try
        End If
        Return True
    End Function

    ''' <summary>
    ''' Follows the same load, type lookup, instantiate and cast steps as the single-profile
    ''' control, but returns the editor through ByRef parameters. Each failure is turned into a
    ''' localized message.
    ''' </summary>
    Private Sub LoadSettingsControl(ByVal DllName As String, ByVal Classname As String, ByRef SettingsControl As IPageRecogProfileControl, ByRef SettingsControl2 As System.Windows.Forms.UserControl)
        Dim ProfileAssy As Assembly
        Dim ProfileType As System.Type
        Dim sErrMsg As String
        Dim oClass As Object

        Try
            ProfileAssy = Assembly.Load(DllName)
        Catch FeException As Exception
            sErrMsg = String.Format(m_oResMgr.GetString("LoadFailed"), DllName)
            Throw New Exception(sErrMsg)
        End Try

        Try
            ProfileType = ProfileAssy.GetType(DllName + "." + Classname)
        Catch FeException As Exception
            sErrMsg = String.Format(m_oResMgr.GetString("GetTypeFailed"), DllName + "." + Classname) + ", " + FeException.Message
            Throw New Exception(sErrMsg)
        End Try

        Try
            oClass = Activator.CreateInstance(ProfileType)
        Catch FeException As Exception
            sErrMsg = String.Format(m_oResMgr.GetString("CreateInstanceFailed"), DllName + "." + Classname) + ", " + FeException.Message
            Throw New Exception(sErrMsg)
        End Try

        Try
            SettingsControl = CType(oClass, IPageRecogProfileControl)
        Catch FeException As Exception
            sErrMsg = String.Format(m_oResMgr.GetString("InterfaceNotSupported"), DllName + "." + Classname) + ", " + FeException.Message
            Throw New Exception(sErrMsg)
        End Try

        Try
            SettingsControl2 = SettingsControl
        Catch FeException As Exception
            sErrMsg = String.Format(m_oResMgr.GetString("ControlConversion"), DllName + "." + Classname) + ", " + FeException.Message
            Throw New Exception(sErrMsg)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 until an editor has been shown.
    ''' </summary>
    Public Function GetContextID() As Integer
        If m_SettingsControl Is Nothing Then Return 0
        Return m_SettingsControl.GetContextID()
    End Function

End Class
