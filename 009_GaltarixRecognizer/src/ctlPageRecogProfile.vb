' Hosts a recognizer-profile editor that is chosen at run time and loaded by reflection into
' PanelProfile. Init either lists the profile classes from the registry wrapper in a combo box, or
' shows the supplied profile alone. Each combo selection runs UpdateProfileControl, which saves
' and detaches the old editor, builds a new profile when the user made the change, and then loads,
' initialises and sizes a fresh editor. m_bOnLoad is set for the whole of Init, so selections made
' while loading keep the caller's profile and raise no Modified event.
Imports Galtarix.Shared
Imports System.Reflection
Imports System.Text
Imports System.IO

Public Class ctlPageRecogProfile
    ''' <summary>
    ''' True only while Init runs; it tells selection handling the change came from loading, not the
    ''' user.
    ''' </summary>
    Private m_bOnLoad As Boolean = False

	' Buffer to save data which come from page recog profile registry
	Private m_PageRecognizingRegistry As Galtarix.Memphis.Forms.MpsPageRecogProfileRegistry
	Private m_Profile As Galtarix.Memphis.Forms.IMpsPageRecogProfile
	Private m_Profiles As Galtarix.Memphis.Forms.MpsRecogProfiles
	''' <summary>
	''' m_ProfileControl and m_ProfileControl2 hold the same loaded editor: the interface is used
	''' for calls and events, the UserControl for Visible and Size.
	''' </summary>
	Private m_ProfileControl As IPageRecogProfileControl
	Private m_ProfileControl2 As System.Windows.Forms.UserControl 
    Private m_ProfileClassModified As Boolean = False 'True --> recognizer class was selected from the list
	Private m_ResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.Recognizer.ctlPageRecogProfile_lng", GetType(ctlPageRecogProfile).Module.Assembly)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.SetStyle(System.Windows.Forms.ControlStyles.UserPaint Or System.Windows.Forms.ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = System.Drawing.Color.Transparent
    End Sub

    Public Sub Init(ByRef PageRecognizingRegistry As Galtarix.Memphis.Forms.MpsPageRecogProfileRegistry, _
                    ByVal Profile As Galtarix.Memphis.Forms.IMpsPageRecogProfile, _
                    ByVal SingleProfile As Boolean, _
                    ByVal Profiles As Galtarix.Memphis.Forms.MpsRecogProfiles)

        m_PageRecognizingRegistry = PageRecognizingRegistry
        m_Profile = Profile
        m_Profiles = Profiles

        m_bOnLoad = True
        Dim iLoadedProfileIndex As Integer

        ' In single mode the combo is hidden, the panel moves up to fill its space, and the editor
        ' is loaded straight away as valid.
        If SingleProfile Then ' not changeable profile class
            Me.Label1.Visible = False
            Me.cmbProfileClasses.Visible = False
            Me.PanelProfile.Top = 0
            UpdateProfileControl(True, True, Profile.Displayname)
        Else ' changeable profile classes
            Me.cmbProfileClasses.Items.Clear()
            Dim bFound As Boolean = False ' Is selected in MPS at load profile valid and in INI file (allowed)
            Dim cmbItem As Infragistics.Win.ValueListItem

            For i As Integer = 0 To m_PageRecognizingRegistry.Count - 1
                ' When Main.RegSection is non-empty, a class is listed only if its class name has
                ' a non-empty value under that section in HKEY_LOCAL_MACHINE; otherwise every
                ' registry entry is listed.
                If Len(Main.RegSection) > 0 Then
                    'date is fetched from registry
                    Dim sClassName As String = m_PageRecognizingRegistry.ClassName(i)
                    Dim GroupSection As String = Registry.ReadRegistry(Registry.RegistryRoot.LocalMachine, Main.RegSection, sClassName, "")
                    If Len(GroupSection) > 0 Then
                        'Group KMLine was found---------------
                        cmbItem = Me.cmbProfileClasses.Items.Add(m_PageRecognizingRegistry.Displayname(i))
                        ' Tag keeps the registry index, which is not the combo position, because
                        ' CreatePageRecogProfileByIndex needs it later.
                        cmbItem.Tag = i
                        If Profile.ClassName = m_PageRecognizingRegistry.ClassName(i) Then
                            iLoadedProfileIndex = Me.cmbProfileClasses.Items.Count - 1
                            bFound = True
                        End If
                    End If
                Else
                    cmbItem = Me.cmbProfileClasses.Items.Add(m_PageRecognizingRegistry.Displayname(i))
                    cmbItem.Tag = i
                    If Profile.ClassName = m_PageRecognizingRegistry.ClassName(i) Then
                        iLoadedProfileIndex = Me.cmbProfileClasses.Items.Count - 1
                        bFound = True
                    End If
                End If
            Next i

            ' A loaded profile whose class is not listed gets its own entry tagged -1; the
            ' selection handler treats a negative tag as invalid and shows the InvalidProfile
            ' text.
            If Not bFound Then
                cmbItem = Me.cmbProfileClasses.Items.Add(Profile.Displayname)
                cmbItem.Tag = -1
                ' Setting SelectedIndex fires cmbProfile_SelectionChanged, and so
                ' UpdateProfileControl, while m_bOnLoad is still True.
                Me.cmbProfileClasses.SelectedIndex = Me.cmbProfileClasses.Items.Count - 1
            ElseIf (Me.cmbProfileClasses.Items.Count > 0) Then
                Me.cmbProfileClasses.SelectedIndex = iLoadedProfileIndex
            End If
        End If

        Me.Visible = True
        m_bOnLoad = False
    End Sub ' Init

    Public ReadOnly Property Profile() As Galtarix.Memphis.Forms.IMpsRecogProfile
        Get
            ' Once the user has picked a new class, every read of this property resets Id to -1 on
            ' the stored profile.
            If m_ProfileClassModified Then
                m_Profile.Id = -1
            End If
            Profile = m_Profile
        End Get
    End Property

    Public Sub SaveChanges()
        If Not (m_ProfileControl Is Nothing) Then
            m_ProfileControl.SaveChanges()
        End If
    End Sub

    Public Event Modified()
    Public Event ProfileLoaded(ByVal bValid As Boolean)

    Public Sub ProfileControlChangedHandler()
        RaiseEvent Modified()
    End Sub

    Public Function GetContextID() As Integer
        If m_ProfileControl Is Nothing Then Return 0
        Return m_ProfileControl.GetContextID()
    End Function


    Private Sub cmbProfile_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProfileClasses.SelectionChanged
        'Checks if selected profile is valid
        Dim iItem As Integer = cmbProfileClasses.SelectedItem.Tag
        ' ProfileLoaded is raised on every selection, including during Init, but Modified is
        ' raised only for user changes.
        Dim bValidProfile = (iItem >= 0)
        RaiseEvent ProfileLoaded(bValidProfile)

        UpdateProfileControl(False, bValidProfile, Me.cmbProfileClasses.SelectedItem.DisplayText)

        If Not m_bOnLoad Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub UpdateProfileControl(ByVal SingleProfile As Boolean, ByVal bValidProfile As Boolean, ByVal sProfile As String)
        Dim DllName As String = ""
        Dim ClassName As String = ""
        Dim iID As Integer

        If Not bValidProfile Then
            lblLoading.Text = String.Format(m_ResMgr.GetString("InvalidProfile"), sProfile)
            lblLoading.Visible = True
        End If

        Me.ParentForm.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' The old editor is removed and unsubscribed before SaveChanges, so its edits are written
        ' without raising Modified here.
        If Not (m_ProfileControl Is Nothing) Then
            m_ProfileControl2.Visible = False
            Me.PanelProfile.Controls.Remove(m_ProfileControl)
            RemoveHandler m_ProfileControl.Modified, AddressOf ProfileControlChangedHandler
            m_ProfileControl.SaveChanges()
        End If
        Me.Refresh()

        ' For an invalid profile the panel stays empty and the InvalidProfile message stays
        ' visible.
        If Not bValidProfile Then
            ' Do not create new configuration.
            Me.ParentForm.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        lblLoading.Visible = True
        lblLoading.Text = m_ResMgr.GetString("Loading")

        ' On a user selection a new profile is created for the chosen class, and the previous Id
        ' is carried over to it.
        If Not m_bOnLoad Then
            iID = m_Profile.Id
            m_ProfileClassModified = True
            m_Profile = m_PageRecognizingRegistry.CreatePageRecogProfileByIndex(cmbProfileClasses.SelectedItem.Tag)
            m_Profile.Id = iID
        End If

        ' DllName receives the assembly name and ClassName the class. LoadProfileControl throws
        ' with a localized message on any failure.
        m_Profile.GetControlInfo(DllName, ClassName)
        LoadProfileControl(DllName, ClassName)
        m_ProfileControl2.Visible = False
        m_ProfileControl.Init(m_Profile, m_Profiles)
        Me.PanelProfile.Controls.Add(m_ProfileControl)
        AddHandler m_ProfileControl.Modified, AddressOf ProfileControlChangedHandler
        lblLoading.Visible = False
        m_ProfileControl2.Visible = True
        Me.PanelProfile.Size = m_ProfileControl2.Size

        If SingleProfile Then ' Only profile
            ' The extra 28 pixels in the combo mode leave room for the class combo above the
            ' panel.
            Me.Size = New System.Drawing.Size(Me.PanelProfile.Width + 0, Me.PanelProfile.Height)
        Else ' extended - combobox placed over panel
            Me.Size = New System.Drawing.Size(Me.PanelProfile.Width + 0, Me.PanelProfile.Height + 28)
        End If

        Me.ParentForm.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub LoadProfileControl(ByVal DllName As String, ByVal Classname As String)
        Dim ProfileAssy As Assembly
        Dim ProfileType As System.Type
        Dim sErrMsg As String
        Dim oClass As Object

        Try
            ProfileAssy = Assembly.Load(DllName)
        Catch FeException As Exception
            sErrMsg = String.Format(m_ResMgr.GetString("LoadFailed"), DllName)
            Throw New Exception(sErrMsg)
        End Try

        Try
            ' A type name such as DllName "A" and Classname "B" becomes "A.B". Assembly.GetType
            ' returns Nothing for an unknown name, so a missing type shows up as the
            ' CreateInstanceFailed message.
            ProfileType = ProfileAssy.GetType(DllName + "." + Classname)
        Catch FeException As Exception
            sErrMsg = String.Format(m_ResMgr.GetString("GetTypeFailed"), DllName + "." + Classname) + ", " + FeException.Message
            Throw New Exception(sErrMsg)
        End Try

        Try
            oClass = Activator.CreateInstance(ProfileType)
        Catch FeException As Exception
            sErrMsg = String.Format(m_ResMgr.GetString("CreateInstanceFailed"), DllName + "." + Classname) + ", " + FeException.Message
            Throw New Exception(sErrMsg)
        End Try

        Try
            ' Each step throws a new Exception that carries only a localized message, plus the
            ' inner message except on load; the original exception object is not kept.
            m_ProfileControl = CType(oClass, IPageRecogProfileControl)
        Catch FeException As Exception
            sErrMsg = String.Format(m_ResMgr.GetString("InterfaceNotSupported"), DllName + "." + Classname) + ", " + FeException.Message
            Throw New Exception(sErrMsg)
        End Try

        Try
            ' This conversion fails when the created type is not a UserControl.
            m_ProfileControl2 = m_ProfileControl
        Catch FeException As Exception
            sErrMsg = String.Format(m_ResMgr.GetString("ControlConversion"), DllName + "." + Classname) + ", " + FeException.Message
            Throw New Exception(sErrMsg)
        End Try
    End Sub

End Class
