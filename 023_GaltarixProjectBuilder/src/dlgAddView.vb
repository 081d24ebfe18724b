Imports VB = Microsoft.VisualBasic
Imports Galtarix.Locator

Friend Class dlgAddView
    Inherits System.Windows.Forms.Form
	
	
	'
	' This dialog is used to configure a new view in an existing project.
	'
	' General variables and initialization
	Private m_ViewOptions As clsViewOptions 'Holder for the view configuration parameter
	Private m_bOKPressed As Boolean 'Flag if the OK-button has been pressed.
    Private m_Project As Galtarix.Cascade.Project.CscProject
    Private Const nCONTEXTID As Integer = 10

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	'Button handler for changing the learnset path in the "Use Existing LS" box
	Private Sub btnSelExistingLSPath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelExistingLSPath.Click
        Dim strSelectedLS As String
        strSelectedLS = BrowseForFolder((My.Resources.dlgAddView_lng.dlgAddView_lng.DialogTitle_SelectPath), txtExistingLSPath.Text)
        If Len(strSelectedLS) > 0 Then txtExistingLSPath.Text = strSelectedLS
	End Sub
	
	'Button handler for the cancel-button
	Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click
		
		' m_bOKPressed stays False, so DisplayDialog returns False.
		Me.Close()
	End Sub
	'Handles when the checkbox "use exiting Learnset" has been clicked.
	Private Sub chkUseExLearnset_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUseExLearnset.CheckStateChanged
		
		If chkUseExLearnset.CheckState = System.Windows.Forms.CheckState.Checked Then
			txtExistingLSPath.Enabled = True
			btnSelExistingLSPath.Enabled = True
			txtFilemask.Enabled = True
			chkCreateAddClasses.Enabled = True
		Else
			txtExistingLSPath.Enabled = False
			btnSelExistingLSPath.Enabled = False
			txtFilemask.Enabled = False
			chkCreateAddClasses.Enabled = False
		End If
	End Sub
	'Initiates the elements of the AddView-dialog.
	Private Sub InitDialog()
		txtViewName.Text = m_ViewOptions.ViewName
		'Initialize the classifiers to be used based on the number of classifiers.
		' Set the user-selected (and last used) classifier to the combobox.
		InitClassifierComboBox(m_Project)
		' Set the doc type according to the selected classifier type
		UpdateDocType()
		' A path stored in the options wins over the path last saved for this user.
		If Len(m_ViewOptions.ExistingLearnsetPath) > 0 Then
			txtExistingLSPath.Text = m_ViewOptions.ExistingLearnsetPath
		Else
			txtExistingLSPath.Text = Galtarix.Shared.Registry.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ExLearnsetPath", "")
		End If
		' This runs after UpdateDocType, so a stored mask overrides the classifier's default mask.
		' An empty stored mask keeps that default.
		If Len(m_ViewOptions.ExistingLearnsetFilemask) > 0 Then txtFilemask.Text = m_ViewOptions.ExistingLearnsetFilemask
		' The explicit handler call below is needed because setting an unchanged state raises no
		' CheckStateChanged, which would leave the enable states as the designer set them.
		If m_ViewOptions.bUseExistingLearnset Then
			chkUseExLearnset.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			chkUseExLearnset.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		' ... and reroute the event to change the GUI
		Call chkUseExLearnset_CheckStateChanged(chkUseExLearnset, New System.EventArgs())
		If m_ViewOptions.bCreateAddClasses Then
			chkCreateAddClasses.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			chkCreateAddClasses.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		' Init the Learnset Copy options - click on the "use existing view learnset" if there is a view
		' available to use as a model learnset
		Select Case m_ViewOptions.LearnsetManagement
			Case clsViewOptions.eLSManagement.eLSMCopy
				optCopyDocs(0).Checked = True
			Case clsViewOptions.eLSManagement.eLSMReference
				optCopyDocs(1).Checked = True
			Case clsViewOptions.eLSManagement.eLSMShareWithExView
				optCopyDocs(2).Checked = True
		End Select
		' We can only use a learnset from an existing view if any view exists
		If m_Project.Views.Count = 0 Then optCopyDocs(2).Enabled = False
		' Init the layout and the controls.
		InitViewComboBox()
		' The handler does nothing unless the button passed in is checked. When it does act, the
		' view list is enabled only if option 2 is the checked one.
		optCopyDocs_CheckedChanged(optCopyDocs.Item(0), New System.EventArgs())
	End Sub
	
	'Initiates the combobox showing all views in the currently open project file
	Private Sub InitViewComboBox()
		Dim i As Integer
		Dim nCount As Integer
		
		cmbViewNames.Items.Clear()
		nCount = m_Project.Views.Count
		' Runs from 1 to Count because the project's view list is 1-based.
		For i = 1 To nCount
			cmbViewNames.Items.Add(m_Project.Views.Item(i).Name)
		Next i
		' Note - m_project.views( ) is 1-based
		If m_Project.Views.Count > 0 Then cmbViewNames.SelectedIndex = 0
		
	End Sub
	' Update the doc type according to the classifier type selected
	Private Sub UpdateDocType()
		Dim nIdx As Integer
		Dim sDocType As String
		
		txtDocType.Text = vbNullString
		nIdx = cmbClassifierComboBox.SelectedIndex
		If nIdx < 0 Then Exit Sub
		' Tags are read by combo index, which only works because the combo was filled in ViewTypes
		' order. Only "Asci" and "Tiff" set a file mask; any other tag leaves the doc type empty
		' and the mask unchanged.
		sDocType = m_Project.ViewTypes.ExternalRepTag(nIdx)
		Select Case sDocType
			Case "Asci"
				txtDocType.Text = My.Resources.dlgAddView_lng.dlgAddView_lng.LabelText
				txtFilemask.Text = "txt"
			Case "Tiff"
				txtDocType.Text = My.Resources.dlgAddView_lng.dlgAddView_lng.LabelImage
				txtFilemask.Text = "tif"
		End Select
	End Sub
	
	'Checks if the view name is already present in the project (and therefore
	'can't be used).
	Private Function CheckViewName() As Boolean
		
		' Only duplicates are checked here; an empty name is prevented by the OK button being
		' disabled.
		If m_Project.Views.ItemNameExists(txtViewName.Text) Then
            MessageBox.Show(My.Resources.dlgAddView_lng.dlgAddView_lng.Msg_Error_View_Exists, m_IOEM.MsgBoxTitle)
			txtViewName.Focus()
			CheckViewName = False
		Else
			CheckViewName = True
		End If
		
	End Function
	'Displays the dialog and updates the view options parameters.
	' Returns True if "OK" was pressed.
    Public Function DisplayDialog(ByRef ViewOptions As clsViewOptions, ByRef Project As Galtarix.Cascade.Project.CscProject) As Boolean
        Dim bRetVal As Boolean
        m_ViewOptions = ViewOptions
        m_Project = Project
        ' Reset here so that Cancel or closing the window returns False.
        m_bOKPressed = False
        Call InitDialog()
        ' OK and Cancel close the modal form without disposing it (on Mono only a close enables the
        ' windows again), so ShowDialog returns with the controls intact and the path can still be read.
        Me.ShowDialog()
        bRetVal = m_bOKPressed
        If m_bOKPressed Then
            Galtarix.Shared.Registry.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ExLearnsetPath", txtExistingLSPath.Text)
        End If
        Me.Close()
        Return (bRetVal)
    End Function
	
	Private Sub InitClassifierComboBox(ByRef Project As Galtarix.Cascade.Project.CscProject)
		Dim i As Integer
		Dim nIdx As Integer
        ' Only the first call fills the list. On later calls the current selection is kept and the
        ' stored classifier is not read again.
        If cmbClassifierComboBox.Items.Count > 0 Then Exit Sub
		
		cmbClassifierComboBox.Items.Clear()
		
		' Fill the combobox with the avaialbe clasiffiers
		For i = 0 To Project.ViewTypes.Count - 1
			cmbClassifierComboBox.Items.Add(Project.ViewTypes.Displayname(i))
		Next 
		' Finally, select the classifier last used
		cmbClassifierComboBox.SelectedIndex = 0
		' Any failure while reading, converting or applying the stored index is skipped, so the
		' selection stays at 0. The default "2" picks the third classifier when nothing has been
		' stored yet.
		On Error Resume Next
        nIdx = CDbl(Galtarix.Shared.Registry.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, _
            "LastClassifierUsed", "2"))
		cmbClassifierComboBox.SelectedIndex = nIdx
	End Sub
	
	Private Sub cmbClassifierComboBox_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbClassifierComboBox.SelectionChanged
		Call UpdateDocType()
		
		Dim nIdx As Integer
		nIdx = cmbClassifierComboBox.SelectedIndex
		
		If nIdx >= 0 Then
			' This classifier type disables all learnset choices. The check box is disabled but
			' its check state is kept.
			If m_Project.ViewTypes.Name(nIdx) = "InstructionClassifier" Then
				chkUseExLearnset.Enabled = False
				optCopyDocs(0).Enabled = False
				optCopyDocs(1).Enabled = False
				optCopyDocs(2).Enabled = False
			Else
				chkUseExLearnset.Enabled = True
				optCopyDocs(0).Enabled = True
				optCopyDocs(1).Enabled = True
				optCopyDocs(2).Enabled = (m_Project.Views.Count > 0)
			End If
		End If
	End Sub
	
	Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click
		Try
			' Check view name for conflict with existing view names
			If Not CheckViewName() Then Exit Sub
			If chkUseExLearnset.Checked Then
				' The path is required and must exist only when an existing learnset is used. It
				' is checked here, at OK time only.
				If Len(txtExistingLSPath.Text) = 0 Then
					Call MessageBox.Show(My.Resources.dlgAddView_lng.dlgAddView_lng.Msg_Error_NoLearnsetPathSpecified, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
					Exit Sub
				End If
				If Not IO.Directory.Exists(txtExistingLSPath.Text) Then
					Call MessageBox.Show(My.Resources.dlgAddView_lng.dlgAddView_lng.Msg_Error_SpecifiedLearnsetPathNotValid, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
					Exit Sub
				End If
			End If
			m_ViewOptions.ViewName = txtViewName.Text
			' If no classifier is selected, the classifier fields and the support flags keep their
			' previous values.
			If cmbClassifierComboBox.SelectedIndex >= 0 Then
				m_ViewOptions.ClassifierType = m_Project.ViewTypes.Name(cmbClassifierComboBox.SelectedIndex)
				m_ViewOptions.ClassifierDocType = m_Project.ViewTypes.ExternalRepTag(cmbClassifierComboBox.SelectedIndex)
				' Save last selected classifier used to the registry
				Galtarix.Shared.Registry.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "LastClassifierUsed", CStr(cmbClassifierComboBox.SelectedIndex))
				If cmbClassifierComboBox.Text = "Instruction Classifier" Then
					m_ViewOptions.bSupportLearnset = False
					m_ViewOptions.bSupportInstructions = True
				Else
					m_ViewOptions.bSupportLearnset = True
					m_ViewOptions.bSupportInstructions = False
				End If
			End If
			If chkUseExLearnset.CheckState = System.Windows.Forms.CheckState.Checked Then
				m_ViewOptions.bUseExistingLearnset = True
			Else
				m_ViewOptions.bUseExistingLearnset = False
			End If
			m_ViewOptions.ExistingLearnsetPath = txtExistingLSPath.Text
			m_ViewOptions.ExistingLearnsetFilemask = txtFilemask.Text
			If chkCreateAddClasses.CheckState = System.Windows.Forms.CheckState.Checked Then
				m_ViewOptions.bCreateAddClasses = True
			Else
				m_ViewOptions.bCreateAddClasses = False
			End If
			
			' Analyze the settings for the learnsets. If this view does not support
			' a learnset, set the mode for the learnset management to empty.
			If Not m_ViewOptions.bSupportLearnset Then
				' When there is no learnset support, the radio choice is ignored.
				m_ViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMEmpty
			Else
				' At most one button is checked. If none is, LearnsetManagement keeps its previous
				' value.
				If optCopyDocs(0).Checked = True Then
					m_ViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMCopy
				End If
				If optCopyDocs(1).Checked Then
					m_ViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMReference
				End If
				If optCopyDocs(2).Checked Then
					m_ViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMShareWithExView
				End If
			End If
			' Use learnset from selected view (if opt button is selected and something is selected to select)
			If cmbViewNames.SelectedIndex >= 0 Then
				' The project's view list is 1-based and the combo index is 0-based, so the first
				' entry (index 0) maps to Views.Item(1). This runs whenever a view is selected,
				' even if sharing was not chosen.
				m_ViewOptions.LearnsetSharedView = m_Project.Views.Item(cmbViewNames.SelectedIndex + 1).Name
			End If
			
			m_bOKPressed = True
			Me.Close()
		Catch ex As Exception
			' Resets the cursor before the error dialog is shown.
			Me.Cursor = System.Windows.Forms.Cursors.Default
			Call Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
		End Try
    End Sub
	
	Private Sub optCopyDocs_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optCopyDocs.CheckedChanged
        If CType(eventSender, System.Windows.Forms.RadioButton).Checked Then
            Dim Index As Short = optCopyDocs.GetIndex(CType(eventSender, System.Windows.Forms.RadioButton))
            If optCopyDocs(0).Checked Or optCopyDocs(1).Checked Then
                cmbViewNames.Enabled = False
            Else
                cmbViewNames.Enabled = True
            End If
        End If
    End Sub
	
	Private Sub txtViewName_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtViewName.KeyPress
		' Rejects typed characters that Windows does not allow in file names.
		If InStr("/\:*?<>""|", e.KeyChar) > 0 Then
			e.Handled = True
		End If
	End Sub
	
	Private Sub txtViewName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtViewName.TextChanged
        ' OK stays disabled while the name is empty.
        If Len(txtViewName.Text) = 0 Then OKButton.Enabled = False Else OKButton.Enabled = True
    End Sub
	
	' Displays a dialog for selecting a folder.
    Private Function BrowseForFolder(ByVal Title As String, ByVal StartPath As String) As String
        FolderBrowserDialog1.Description = Title
        FolderBrowserDialog1.SelectedPath = StartPath
        Dim Result As DialogResult = FolderBrowserDialog1.ShowDialog()
        ' Cancel returns an empty string, and the caller then keeps the current path.
        If Result = System.Windows.Forms.DialogResult.Cancel Then
            Return ""
        End If
        Return FolderBrowserDialog1.SelectedPath
    End Function

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        Galtarix.Shared.modHelp.ShowHelp(0, nCONTEXTID, System.Reflection.Assembly.GetExecutingAssembly(), m_IOEM.MsgBoxTitle, "")
    End Sub
    Private Sub dlgAddView_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub
End Class
