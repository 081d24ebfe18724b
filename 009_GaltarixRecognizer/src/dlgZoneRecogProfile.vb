' Edits one zone recognition profile in a dialog that hosts an embedded profile control and, for
' Digit profiles, three override result strings. Init must run before the dialog is shown: it
' stores the options, sets the localized title and hands the profile to the embedded control. The
' control's ProfileLoaded and Modified events then drive the OK button, the dialog size and the
' asterisk dirty marker. Every close route passes through the control's CanClose, and the Closing
' handler saves the control's changes once closing is allowed.
Option Strict On
Option Explicit On 

Imports System.ComponentModel
Imports System.Reflection
Imports System.Resources
Imports Galtarix.Memphis.Forms
Imports Galtarix.Shared.modMain
Imports Galtarix.Locator.modHelp
Imports Galtarix.Shared.modHelp

Public Class dlgZoneRecogProfile

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' OK is usable only when the loaded profile is valid. For Digit the override group is shown
    ''' whatever ShowOverrides was passed to Init, and the group's 144 pixels are added to the
    ''' height. Example: a 400 x 300 control gives 424 x 524 for Digit and 424 x 380 otherwise.
    ''' </summary>
    Private Sub CtlZoneRecogProfile_ProfileLoaded(ByVal bValid As Boolean) Handles CtlZoneRecogProfile.ProfileLoaded
        btnOk.Enabled = bValid
        If CtlZoneRecogProfile.Profile.Subtype = MpsRecogSubtype.Digit Then
            If Not m_bAllowSubtypeChange And m_ShowSubtypeChangeMessage Then
                grpOverrides.Top += 32
            End If
            grpOverrides.Visible = True
            Size = New System.Drawing.Size(CtlZoneRecogProfile.Width + 24, CtlZoneRecogProfile.Height + 80 + 144)
        Else
            grpOverrides.Visible = False
            Size = New System.Drawing.Size(CtlZoneRecogProfile.Width + 24, CtlZoneRecogProfile.Height + 80)
        End If
    End Sub

    Private Sub CtlZoneRecogProfile_Modified() Handles CtlZoneRecogProfile.Modified
        SetModified()
    End Sub

    Private Sub dlgZoneRecogProfile_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        Dim sRes As String
        sRes = ""
        ' CanClose fills sRes with the reason when it refuses. Both buttons call Close and so end
        ' up here, which means SaveChanges runs whichever button was used.
        If CtlZoneRecogProfile.CanClose(sRes) Then
            CtlZoneRecogProfile.SaveChanges()
            'Close form. Will be called in parent dialog
        Else
            MsgBox(sRes, MsgBoxStyle.OkOnly, AppTitle)
            ' Cancelling keeps the dialog open so the user can correct the input.
            e.Cancel = True
        End If
    End Sub

    Private Sub dlgZoneRecogProfile_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub InternalShowHelp()
        ' Context ID 1231 opens a fixed help file under Common Program Files at its default topic,
        ' 1227 passes another file to the shared ShowHelp, and any other ID goes to the Locator
        ' help for the entry assembly.
        If CtlZoneRecogProfile.GetContextID = 1231 Then
            Dim path As String = System.Environment.GetEnvironmentVariable("CommonProgramFiles")
            Dim sHelpFile As String = path & "\Galtarix\Glory34\OCR_Glory.chm"
            ' HH_DISPLAY_TOPIC with zero data shows the file's default topic.
            HtmlHelp(0, sHelpFile & Chr(0), HH_DISPLAY_TOPIC, IntPtr.Zero)
        ElseIf CtlZoneRecogProfile.GetContextID = 1227 Then
            Dim path As String = System.Environment.GetEnvironmentVariable("CommonProgramFiles")
            Dim sHelpFile As String = path & "\Galtarix\iDRS114\OCR_iDRS.chm"
            Galtarix.Shared.modHelp.ShowHelp(0, CtlZoneRecogProfile.GetContextID, AppTitle, sHelpFile)
        Else
            Galtarix.Locator.modHelp.ShowHelp(0, CType(CtlZoneRecogProfile.GetContextID, Long), System.Reflection.Assembly.GetEntryAssembly, AppTitle)
        End If
    End Sub

    Dim m_ZoneRecogProfileRegistry As MpsZoneRecogProfileRegistry
    Dim m_Profile As IMpsRecogProfile
    Dim m_Modified As Boolean
    Dim m_ShowOverrides As Boolean
    ''' <summary>
    ''' Supplies the localized title format and the caption for the override group.
    ''' </summary>
    Dim m_ResMgr As New ResourceManager("Galtarix.Recognizer.dlgZoneRecogProfile_lng", GetType(dlgZoneRecogProfile).Module.Assembly)
    Private m_bAllowSubtypeChange As Boolean
    Private m_ShowSubtypeChangeMessage As Boolean

    Public Sub Init(ByVal ZoneRecogProfileRegistry As MpsZoneRecogProfileRegistry, ByVal Profile As IMpsRecogProfile, ByVal AllowSubtypeChange As Boolean, ByVal ShowSubtypeChangeMessage As Boolean, ByVal ShowOverrides As Boolean, ByVal ZoneName As String)
        m_ZoneRecogProfileRegistry = ZoneRecogProfileRegistry
        m_Profile = Profile
        m_ShowOverrides = ShowOverrides
        m_bAllowSubtypeChange = AllowSubtypeChange
        m_ShowSubtypeChangeMessage = ShowSubtypeChangeMessage
        ' Lets the form see F1 before the focused child control does, so help opens from any
        ' field.
        KeyPreview = True
        Text = String.Format(m_ResMgr.GetString("SettingsForProfile"), m_Profile.Name)
        If m_ShowOverrides Then
            grpOverrides.Visible = True
            ' The doubled quotes put literal quotes around the zone name.
            grpOverrides.Text = m_ResMgr.GetString("OverrideResultTextsForZone") & " """ & ZoneName & """"
        Else
            grpOverrides.Visible = False
        End If
        ' The flag is cleared before the control is initialized, because the control's Modified
        ' event sets it again.
        m_Modified = False
        ' CType throws InvalidCastException if the profile is not a zone profile.
        CtlZoneRecogProfile.Init(m_ZoneRecogProfileRegistry, CType(m_Profile, IMpsZoneRecogProfile), AllowSubtypeChange, ShowSubtypeChangeMessage)
    End Sub

    Public ReadOnly Property Profile() As IMpsZoneRecogProfile
        Get
            Profile = CtlZoneRecogProfile.Profile
        End Get
    End Property

    Public ReadOnly Property Modified() As Boolean
        Get
            Modified = m_Modified
        End Get
    End Property

    ''' <summary>
    ''' Marks the dialog dirty only once, so the title gains exactly one trailing asterisk no matter
    ''' how many edits follow.
    ''' </summary>
    Private Sub SetModified()
        If m_Modified = False Then
            m_Modified = True
            Text = Text & "*"
        End If
    End Sub

    ''' <summary>
    ''' Setting a different value also raises CheckedChanged, which marks the dialog modified.
    ''' </summary>
    Public Property OverrideResultStrings() As Boolean
        Get
            OverrideResultStrings = chkOverride.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkOverride.Checked = Value
        End Set
    End Property

    Public Property ResultStringUnchecked() As String
        Get
            ResultStringUnchecked = txtResultUnchecked.Text
        End Get
        Set(ByVal Value As String)
            txtResultUnchecked.Text = Value
        End Set
    End Property

    Public Property ResultStringChecked() As String
        Get
            ResultStringChecked = txtResultChecked.Text
        End Get
        Set(ByVal Value As String)
            txtResultChecked.Text = Value
        End Set
    End Property

    Public Property ResultStringUnsure() As String
        Get
            ResultStringUnsure = txtResultUnsure.Text
        End Get
        Set(ByVal Value As String)
            txtResultUnsure.Text = Value
        End Set
    End Property

    Private Sub chkOverride_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOverride.CheckedChanged
        ' The labels and text boxes follow the check box, so the override strings can be edited
        ' only while overriding is on.
        If chkOverride.Checked Then
            lblUnchecked.Enabled = True
            txtResultUnchecked.Enabled = True
            lblChecked.Enabled = True
            txtResultChecked.Enabled = True
            lblUnsure.Enabled = True
            txtResultUnsure.Enabled = True
        Else
            lblUnchecked.Enabled = False
            txtResultUnchecked.Enabled = False
            lblChecked.Enabled = False
            txtResultChecked.Enabled = False
            lblUnsure.Enabled = False
            txtResultUnsure.Enabled = False
        End If
        SetModified()
    End Sub

    Private Sub txtResultUnchecked_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtResultUnchecked.ValueChanged
        SetModified()
    End Sub

    Private Sub txtResultChecked_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtResultChecked.ValueChanged
        SetModified()
    End Sub

    Private Sub txtResultUnsure_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtResultUnsure.ValueChanged
        SetModified()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim sRes As String
        sRes = ""
        If CtlZoneRecogProfile.CanClose(sRes) Then
            ' Close triggers the Closing handler, which checks CanClose again and saves. The
            ' caller of ShowDialog then reads OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Close()
        Else
            MsgBox(sRes, MsgBoxStyle.OkOnly, AppTitle)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Dim sRes As String
        sRes = ""
        ' Cancel also needs CanClose to succeed. The dialog stays open while the control reports a
        ' problem.
        If CtlZoneRecogProfile.CanClose(sRes) Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Close()
        Else
            MsgBox(sRes, MsgBoxStyle.OkOnly, AppTitle)
        End If
    End Sub

#Region " Help API Declarations and Constants "

    ''' <summary>
    ''' Calls the ANSI entry point of the HTML Help control. A caller handle of 0 gives the help
    ''' window no owner.
    ''' </summary>
    Private Declare Function HtmlHelp Lib "hhctrl.ocx" Alias "HtmlHelpA" (ByVal hwndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByVal dwData As IntPtr) As Integer

    'Command sent to API
    Private Const HH_DISPLAY_TOPIC As Long = &H0
    Private Const HH_HELP_CONTEXT As Long = &HF


#End Region

End Class
