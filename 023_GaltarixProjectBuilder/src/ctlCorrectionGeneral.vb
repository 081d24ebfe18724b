' A settings page that shows a project's correction options as check boxes and a two-choice sort
' selector. InitializeControlItems must run first: it stores the project, fills the controls, and
' only then arms change notification. SaveChanges copies every control value back into the
' project's CorrectionSettings. Each user edit raises SettingsChanged, but edits made while
' loading do not. The auto-dupe option is only available while the previous-field preview is
' checked; turning the preview off clears auto-dupe.
Option Strict On
Option Explicit On 

Imports Galtarix.Cascade.Project

Public Class ctlCorrectionGeneral
    Inherits System.Windows.Forms.UserControl

#Region " Member variables "
    Private m_Project As CscProject
    Private m_PageRecogProfile As Galtarix.Memphis.Forms.IMpsPageRecogProfile
    ''' <summary>
    ''' Starts True so that CheckedChanged events fired while the designer builds the controls do
    ''' not raise SettingsChanged before any project is loaded.
    ''' </summary>
    Private m_bDuringLoad As Boolean = True
    'Get access to resources for language localization
    Private m_oResMgr As Resources.ResourceManager = New Resources.ResourceManager("Galtarix.ProjectBuilder.ctlCorrectionGeneral_lng", GetType(ctlCorrectionGeneral).Module.Assembly)
#End Region

#Region " Constructor "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Set up styles for this control
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent

    End Sub
#End Region

    'Propagate changes to parent dialog
    Public Event SettingsChanged()

#Region " Control Population Functions "

    Public Sub InitializeControlItems(ByVal Project As CscProject)
        m_Project = Project
        ' Takes the recognition profile whose ID is the collection's default profile ID; CType
        ' throws if that item does not implement IMpsPageRecogProfile.
        m_PageRecogProfile = CType(m_Project.RecogProfiles.ItemByID(m_Project.RecogProfiles.DefaultProfileIdPr), Galtarix.Memphis.Forms.IMpsPageRecogProfile)
        ' The flag must be set before the controls are filled, because every assignment to Checked
        ' or CheckedIndex below fires a handler that would otherwise raise SettingsChanged.
        m_bDuringLoad = True
        LocalizeControls()
        InitControlsFromProject()
        m_bDuringLoad = False
    End Sub

    ''' <summary>
    ''' m_Project is only set by InitializeControlItems, so calling this first fails on a null
    ''' project.
    ''' </summary>
    Public Sub SaveChanges()
        SaveChangesBackToProject()
    End Sub

    Private Sub LocalizeControls()
        'Localize control captions
        Me.grpLayout.Text = m_oResMgr.GetString("Layout_Title")
        Me.Label1.Text = m_oResMgr.GetString("Layout_Label")
        Me.chkFieldPreviews.Text = m_oResMgr.GetString("Layout_Previews")
        Me.chkFieldNext.Text = m_oResMgr.GetString("Layout_Next")
        Me.Label6.Text = m_oResMgr.GetString("Layout_Label2")
        ' Index 0 means field order and index 1 means document order; InitControlsFromProject and
        ' SaveChangesBackToProject rely on the same mapping.
        Me.optFieldsSortedBy.Items(0).DisplayText = m_oResMgr.GetString("Layout_SortedByF")
        Me.optFieldsSortedBy.Items(1).DisplayText = m_oResMgr.GetString("Layout_SortedByD")

        Me.grpFatures.Text = m_oResMgr.GetString("Features_Title")
        Me.Label2.Text = m_oResMgr.GetString("Features_Label")
        Me.chkOCRValue.Text = m_oResMgr.GetString("Features_OCRDate")
        Me.chkAutodupe.Text = m_oResMgr.GetString("Features_AutoDupe")
        Me.chkFullImagePreview.Text = m_oResMgr.GetString("Features_FullImagePreview")

        Me.grpSave.Text = m_oResMgr.GetString("Save_Title")
        Me.Label4.Text = m_oResMgr.GetString("Save_NOTE")
        Me.chkFastSave.Text = m_oResMgr.GetString("Save_FastSave")
    End Sub


    Private Sub InitControlsFromProject()

        Me.chkFieldPreviews.Checked = m_Project.CorrectionSettings.ShowPreviousField
        Me.chkFieldNext.Checked = m_Project.CorrectionSettings.ShowNextField

        ' Any load order other than by-original-field selects index 1, so saving afterwards writes
        ' ByOriginalDocument.
        If m_Project.CorrectionSettings.LoadingOrder = CscCorrectionLoadOrder.cscCorrectionLoadOrderByOriginalField Then
            Me.optFieldsSortedBy.CheckedIndex = 0
        Else
            Me.optFieldsSortedBy.CheckedIndex = 1
        End If

        Me.chkOCRValue.Checked = m_Project.CorrectionSettings.ShowOCR
        Me.chkAutodupe.Checked = m_Project.CorrectionSettings.AutoDupe

        Me.chkFullImagePreview.Checked = m_Project.CorrectionSettings.FullImagePreview

        Me.chkFastSave.Checked = m_Project.CorrectionSettings.FastSaving
        ' Setting chkFieldPreviews above already fired its handler, but chkAutodupe was loaded
        ' after that, so the dependency is applied again here. If the project holds AutoDupe True
        ' with ShowPreviousField False, the box is cleared, and the next save writes AutoDupe
        ' False.
        If chkFieldPreviews.Checked Then
            Me.chkAutodupe.Enabled = True
        Else
            Me.chkAutodupe.Checked = False
            Me.chkAutodupe.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Each setting is written unconditionally, whether or not the user changed it.
    ''' </summary>
    Private Sub SaveChangesBackToProject()
        'Write changes (if any) back to the project 
        m_Project.CorrectionSettings.ShowPreviousField = Me.chkFieldPreviews.Checked
        m_Project.CorrectionSettings.ShowNextField = Me.chkFieldNext.Checked

        If Me.optFieldsSortedBy.CheckedIndex = 0 Then
            m_Project.CorrectionSettings.LoadingOrder = CscCorrectionLoadOrder.cscCorrectionLoadOrderByOriginalField
        Else
            m_Project.CorrectionSettings.LoadingOrder = CscCorrectionLoadOrder.cscCorrectionLoadOrderByOriginalDocument
        End If
        m_Project.CorrectionSettings.ShowOCR = Me.chkOCRValue.Checked
        m_Project.CorrectionSettings.AutoDupe = Me.chkAutodupe.Checked
        m_Project.CorrectionSettings.FullImagePreview = Me.chkFullImagePreview.Checked
        m_Project.CorrectionSettings.FastSaving = chkFastSave.Checked
    End Sub
#End Region

#Region " Event Handlers "
    ''' <summary>
    ''' Also runs during loading; only the event is suppressed, the auto-dupe enabling still
    ''' happens.
    ''' </summary>
    Private Sub chkFieldPreviews_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFieldPreviews.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If

        If Me.chkFieldPreviews.Checked Then
            Me.chkAutodupe.Enabled = True
        Else
            ' Clearing the box fires chkAutodupe_CheckedChanged, so a user who unchecks the
            ' preview while auto-dupe is checked causes SettingsChanged to be raised twice.
            Me.chkAutodupe.Checked = False
            Me.chkAutodupe.Enabled = False
        End If
    End Sub

    Private Sub chkFieldNext_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFieldNext.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

#End Region

    Private Sub chkAutodupe_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutodupe.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub chkOCRValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOCRValue.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub chkFullImagePreview_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFullImagePreview.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    Private Sub chkFastSave_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFastSave.CheckedChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub

    ''' <summary>
    ''' ValueChanged fires for both user picks and the CheckedIndex assignment made while loading;
    ''' the flag filters out the latter.
    ''' </summary>
    Private Sub optFieldsSortedBy_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFieldsSortedBy.ValueChanged
        If Not m_bDuringLoad Then
            RaiseEvent SettingsChanged()
        End If
    End Sub
End Class
