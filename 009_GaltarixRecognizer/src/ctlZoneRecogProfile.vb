Imports Galtarix.Shared
Imports Galtarix.Memphis.Forms
Imports System.Reflection

''' <summary>
''' The zone twin of ctlPageRecogProfile: the profile class combo and, below it, the settings control of
''' the chosen class, loaded from its plug-in assembly into PanelProfile. When the subtype may not change,
''' CanClose refuses a profile whose subtype differs from the one passed to Init.
''' </summary>
Public Class ctlZoneRecogProfile
    ''' <summary>
    ''' True only while Init fills the combo, so that the selection handler loads the control of the
    ''' passed profile instead of creating a new profile, and raises no Modified.
    ''' </summary>
    Private m_bOnLoad As Boolean = False
    Private m_ZoneRecogProfileRegistry As MpsZoneRecogProfileRegistry
    Private m_Profile As IMpsZoneRecogProfile
    ''' <summary>
    ''' This field and m_ProfileControl2 hold the same object: the interface serves Init,
    ''' SaveChanges, CanClose and GetContextID, and the UserControl serves PanelProfile and sizing.
    ''' It is Nothing while the selected entry has Tag -1.
    ''' </summary>
    Private m_ProfileControl As IZoneRecogProfileControl
    Private m_ProfileControl2 As System.Windows.Forms.UserControl
    Private m_bAllowSubtypeChange As Boolean
    ''' <summary>
    ''' The subtype of the profile passed to Init, which CanClose compares with when the subtype may
    ''' not change.
    ''' </summary>
    Private m_Subtype As MpsRecogSubtype
    ''' <summary>
    ''' The keys read through this manager are SubtypeNotChangeable, SubtypeChanged, InvalidProfile,
    ''' Loading, LoadFailed, CreateInstanceFailed and InterfaceNotSupported.
    ''' </summary>
    Private m_ResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.Recognizer.ctlZoneRecogProfile_lng", GetType(ctlZoneRecogProfile).Module.Assembly)

    Public Event Modified()
    Public Event ProfileLoaded(ByVal bValid As Boolean)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The SupportsTransparentBackColor style must be set before BackColor becomes Transparent,
        ' because WinForms rejects a transparent back colour otherwise.
        Me.SetStyle(System.Windows.Forms.ControlStyles.UserPaint Or System.Windows.Forms.ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = System.Drawing.Color.Transparent
    End Sub

    ''' <summary>
    ''' Lists the registry classes (only those with a registry value under Main.RegSection when it is set)
    ''' and loads the control of the passed profile. A profile whose class is not listed gets Tag -1.
    ''' </summary>
    Public Sub Init(ByVal ZoneRecogProfileRegistry As MpsZoneRecogProfileRegistry, ByVal Profile As IMpsZoneRecogProfile, _
                    ByVal AllowSubtypeChange As Boolean, ByVal ShowSubtypeChangeMessage As Boolean)
        m_ZoneRecogProfileRegistry = ZoneRecogProfileRegistry
        m_Profile = Profile
        m_Subtype = Profile.Subtype
        m_bAllowSubtypeChange = AllowSubtypeChange
        ' The note takes 32 pixels, so the label, combo and panel move down by that much each time
        ' Init runs with these flags.
        If Not AllowSubtypeChange And ShowSubtypeChangeMessage Then
            lblSubtype.Text = m_ResMgr.GetString("SubtypeNotChangeable")
            lblSubtype.Visible = True
            Label1.Top += 32
            cmbProfileClasses.Top += 32
            PanelProfile.Top += 32
        End If

        ' While this is true, setting SelectedIndex below reaches the handler without replacing
        ' m_Profile.
        m_bOnLoad = True
        cmbProfileClasses.Items.Clear()
        Dim iLoadedProfileIndex As Integer = -1
        Dim cmbItem As Infragistics.Win.ValueListItem
        For i As Integer = 0 To m_ZoneRecogProfileRegistry.Count - 1
            ' A class is listed when no RegSection is set, or when its HKLM value under RegSection
            ' is non-empty. Tag keeps the registry index, not the combo position: with classes 0,
            ' 1 and 2 and only 0 and 2 registered, positions 0 and 1 carry Tags 0 and 2.
            If Len(Main.RegSection) = 0 OrElse Len(Registry.ReadRegistry(Registry.RegistryRoot.LocalMachine, Main.RegSection, m_ZoneRecogProfileRegistry.ClassName(i), "")) > 0 Then
                cmbItem = cmbProfileClasses.Items.Add(m_ZoneRecogProfileRegistry.Displayname(i))
                cmbItem.Tag = i
                If Profile.ClassName = m_ZoneRecogProfileRegistry.ClassName(i) Then iLoadedProfileIndex = cmbProfileClasses.Items.Count - 1
            End If
        Next i
        ' The profile's class was filtered out or is not in the registry, so it is appended under
        ' its own display name and the handler shows InvalidProfile for it.
        If iLoadedProfileIndex = -1 Then
            cmbItem = cmbProfileClasses.Items.Add(Profile.Displayname)
            cmbItem.Tag = -1
            iLoadedProfileIndex = cmbProfileClasses.Items.Count - 1
        End If
        cmbProfileClasses.SelectedIndex = iLoadedProfileIndex
        m_bOnLoad = False
    End Sub

    Public ReadOnly Property Profile() As IMpsZoneRecogProfile
        Get
            ' The selection handler replaces m_Profile when the user picks another class, so
            ' callers read this after closing instead of keeping the profile given to Init.
            Profile = m_Profile
        End Get
    End Property

    ''' <summary>
    ''' With no control loaded, closing is allowed. Otherwise the child control is asked first, and
    ''' then, when the subtype is locked, its values are saved into m_Profile so that the Subtype
    ''' compared below is the edited one. Msg carries the reason when False is returned.
    ''' </summary>
    Public Function CanClose(ByRef Msg As String) As Boolean
        If m_ProfileControl Is Nothing Then Return True
        If Not m_ProfileControl.CanClose(Msg) Then Return False
        If Not m_bAllowSubtypeChange Then
            m_ProfileControl.SaveChanges()
            If m_Profile.Subtype <> m_Subtype Then
                Msg = m_ResMgr.GetString("SubtypeChanged")
                Return False
            End If
        End If
        Return True
    End Function

    Public Sub SaveChanges()
        If Not (m_ProfileControl Is Nothing) Then m_ProfileControl.SaveChanges()
    End Sub

    Public Function GetContextID() As Integer
        If m_ProfileControl Is Nothing Then Return 0
        Return m_ProfileControl.GetContextID()
    End Function

    Private Sub ProfileControlChangedHandler()
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Saves and detaches the old control; a user selection creates a new profile of the chosen class that
    ''' keeps the old Id. ProfileLoaded is raised once the new control is in place and sized.
    ''' </summary>
    Private Sub cmbProfileClasses_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProfileClasses.SelectionChanged
        ' Tag is the registry index or -1.
        Dim iItem As Integer = cmbProfileClasses.SelectedItem.Tag
        ' The old control writes its values into the old profile and stops raising Modified before
        ' it goes.
        If Not (m_ProfileControl Is Nothing) Then
            PanelProfile.Controls.Remove(m_ProfileControl2)
            RemoveHandler m_ProfileControl.Modified, AddressOf ProfileControlChangedHandler
            m_ProfileControl.SaveChanges()
            m_ProfileControl = Nothing
        End If
        ' No control is loaded, so CanClose, SaveChanges and GetContextID do nothing and
        ' ProfileLoaded gets False.
        If iItem < 0 Then
            lblLoading.Text = String.Format(m_ResMgr.GetString("InvalidProfile"), cmbProfileClasses.SelectedItem.DisplayText)
            lblLoading.Visible = True
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            lblLoading.Text = m_ResMgr.GetString("Loading")
            lblLoading.Visible = True
            ' Paints the Loading label before the assembly load below blocks the UI thread.
            Me.Refresh()
            ' Only a user choice replaces the profile: the new one comes from the registry with
            ' its own defaults and takes the old Id.
            If Not m_bOnLoad Then
                Dim iID As Integer = m_Profile.Id
                m_Profile = m_ZoneRecogProfileRegistry.CreateZoneRecogProfileByClassname(m_ZoneRecogProfileRegistry.ClassName(iItem))
                m_Profile.Id = iID
            End If
            Dim DllName As String = "", ClassName As String = ""
            ' DllName and ClassName are filled by reference.
            m_Profile.GetControlInfo(DllName, ClassName)
            ' When this throws, none of the steps below run, and the exception leaves the handler.
            LoadProfileControl(DllName, ClassName)
            m_ProfileControl.Init(m_Profile)
            PanelProfile.Controls.Add(m_ProfileControl2)
            AddHandler m_ProfileControl.Modified, AddressOf ProfileControlChangedHandler
            lblLoading.Visible = False
            ' The panel takes the control's size, and this control grows to the panel's bottom,
            ' which includes the 32-pixel shift when the note is shown.
            PanelProfile.Size = m_ProfileControl2.Size
            Me.Size = New System.Drawing.Size(PanelProfile.Width, PanelProfile.Bottom)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
        ' ProfileLoaded is raised during Init as well; Modified is raised only for user choices.
        RaiseEvent ProfileLoaded(iItem >= 0)
        If Not m_bOnLoad Then RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' As ctlPageRecogProfile.LoadProfileControl: the type is DllName.Classname, and each failing step
    ''' throws with a localized message.
    ''' </summary>
    Private Sub LoadProfileControl(ByVal DllName As String, ByVal Classname As String)
        ' Assembly.Load takes an assembly name, and the type is looked up in the namespace of the
        ' same name. If GetType finds nothing, it returns Nothing, CreateInstance then throws, and
        ' the second Catch reports CreateInstanceFailed with that message appended.
        Dim ProfileAssy As Assembly
        Dim oClass As Object
        Try
            ProfileAssy = Assembly.Load(DllName)
        Catch FeException As Exception
            Throw New Exception(String.Format(m_ResMgr.GetString("LoadFailed"), DllName))
        End Try
        Try
            oClass = Activator.CreateInstance(ProfileAssy.GetType(DllName + "." + Classname))
        Catch FeException As Exception
            Throw New Exception(String.Format(m_ResMgr.GetString("CreateInstanceFailed"), DllName + "." + Classname) + ", " + FeException.Message)
        End Try
        ' The object must both implement IZoneRecogProfileControl and be a UserControl. If either
        ' cast fails, the interface field is cleared so that no half-loaded control is used.
        m_ProfileControl = TryCast(oClass, IZoneRecogProfileControl)
        m_ProfileControl2 = TryCast(oClass, System.Windows.Forms.UserControl)
        If m_ProfileControl Is Nothing Or m_ProfileControl2 Is Nothing Then
            m_ProfileControl = Nothing
            Throw New Exception(String.Format(m_ResMgr.GetString("InterfaceNotSupported"), DllName + "." + Classname))
        End If
    End Sub
End Class
