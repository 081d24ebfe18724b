''' <summary>
''' A user control that edits a project's document classification settings: whether classification
''' runs automatically, the layout and content classification modes, the default class, and minimum
''' confidence and distance thresholds for layout and content. InitializeControlItems must be called
''' first; it loads the project's values into the controls while m_bDuringLoad is True, so the
''' change handlers stay silent. After that, each user edit updates the controls and the four
''' threshold fields and raises SettingsChanged, but the project itself is left untouched.
''' SaveChanges writes everything back. The project keeps thresholds as fractions, while the control
''' shows them as 0 to 100, and each distance trackbar is inverted to show confidence minus
''' distance.
''' </summary>
Public Class ctlXDocClsOptions
	Inherits System.Windows.Forms.UserControl

    Private m_Project As Galtarix.Cascade.Project.CscProject
	''' <summary>
	''' Starts True so value-change events raised while the designer builds the controls are
	''' ignored. The distance handlers also set it to stop their own text and value updates from
	''' re-entering the handlers.
	''' </summary>
	Private m_bDuringLoad As Boolean = True

	''' <summary>
	''' Thresholds as percentages, from 0 to 100, copied from the project with a factor of 100 and
	''' written back divided by 100.
	''' </summary>
	Private m_LayoutMinConf As Double
	''' <summary>
	''' The handlers keep each distance between 0 and its matching confidence, because the distance
	''' trackbar shows confidence minus distance.
	''' </summary>
	Private m_LayoutMinDist As Double

	Private m_ContentMinConf As Double
	Private m_ContentMinDist As Double


	''' <summary>
	''' Localized texts come from this resource set, looked up in the assembly that contains
	''' frmMain.
	''' </summary>
	Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.ProjectBuilder.ctlXDocClsOptions_lng", GetType(Galtarix.ProjectBuilder.frmMain).Module.Assembly)

	Public Sub New()
		MyBase.New()

		' A Transparent BackColor is accepted only once SupportsTransparentBackColor is enabled,
		' so the style has to be set before the colour.
		Me.SetStyle(System.Windows.Forms.ControlStyles.UserPaint Or System.Windows.Forms.ControlStyles.SupportsTransparentBackColor, True)
		Me.BackColor = System.Drawing.Color.Transparent

		'This call is required by the Windows Form Designer.
		InitializeComponent()
		'Add any initialization after the InitializeComponent() call
	End Sub


	Public Event Changed()
	''' <summary>
	''' Raised after a user edit, never during loading; it carries no data, so listeners must ask
	''' for SaveChanges themselves.
	''' </summary>
	Public Event SettingsChanged()

	''' <summary>
	''' Must be called before SaveChanges, because m_Project is Nothing until then. Texts are
	''' localized before values are loaded, and the flag is cleared only after every programmatic
	''' assignment is done.
	''' </summary>
	Public Sub InitializeControlItems(ByVal Project As Galtarix.Cascade.Project.CscProject)
		m_Project = Project
		m_bDuringLoad = True
		LocalizeControls()
		InitControlsFromProject()
		m_bDuringLoad = False
	End Sub
	''' <summary>
	''' Copies the current control state and threshold fields into the project passed to
	''' InitializeControlItems.
	''' </summary>
	Public Sub SaveChanges()
		SaveChangesBackToProject()
	End Sub
	Private Sub InitControlsFromProject()

		Dim bEnableTrackBars As Boolean

		' Item 0 means automatic classification; the threshold controls can only be edited in that
		' mode.
		If m_Project.AutoXDocClassification = True Then
			Me.optEvaluation.CheckedItem = Me.optEvaluation.Items(0)
			bEnableTrackBars = True
		Else
			Me.optEvaluation.CheckedItem = Me.optEvaluation.Items(1)
			bEnableTrackBars = False
		End If

		' has to be before the classes below are added!!

		EnableTrackBars(bEnableTrackBars)

        ' The layout option order is FirstOnly = 0, All = 1, None = 2, and
        ' SaveChangesBackToProject uses the same order. An unlisted value leaves the selection as
        ' the designer set it.
        Select Case m_Project.LayoutClassificationType
            Case Galtarix.Cascade.Project.CscLayoutClassificatonType.CscLayoutStructureAll
                optLayout.CheckedItem = optLayout.Items(1)
            Case Galtarix.Cascade.Project.CscLayoutClassificatonType.CscLayoutStructureNone
                optLayout.CheckedItem = optLayout.Items(2)
            Case Galtarix.Cascade.Project.CscLayoutClassificatonType.CscLayoutStructureFirstOnly
                optLayout.CheckedItem = optLayout.Items(0)
        End Select

        ' The content option order is FirstOnly = 0, None = 1, All = 2, SingleContentPageDoc = 3,
        ' matching SaveChangesBackToProject.
        Select Case m_Project.ContentClassificationType
            Case Galtarix.Cascade.Project.CscContentClassificationType.CscContentStructureAll
                optContent.CheckedItem = optContent.Items(2)
            Case Galtarix.Cascade.Project.CscContentClassificationType.CscContentStructureNone
                optContent.CheckedItem = optContent.Items(1)
            Case Galtarix.Cascade.Project.CscContentClassificationType.CscContentStructureSingleContentPageDoc
                optContent.CheckedItem = optContent.Items(3)

            Case Galtarix.Cascade.Project.CscContentClassificationType.CscContentStructureFirstOnly

                optContent.CheckedItem = optContent.Items(0)
        End Select


		FillClassCombo()
		SetupConfidenceValues()

        ' For invoice projects where m_IOEM.SupportInvoiceEdition is true, the content and
        ' settings groups are locked after loading, so their values can be seen but not changed.
        If m_Project.IsInvoiceProject AndAlso m_IOEM.SupportInvoiceEdition Then
            grpContent.Enabled = False
            grpSettings.Enabled = False
        End If

	End Sub

	''' <summary>
	''' Converts the project's fractions to percentages. For example, MinLayoutConfidence 0.8 and
	''' MinLayoutDistance 0.1 give 80 and 10, and the distance trackbar is set to 80 - 10 = 70. This
	''' runs while m_bDuringLoad is True, so the text assignments do not trigger parsing. It expects
	''' the confidence to be between 0 and 1 and the distance to be no greater than the confidence,
	''' because a trackbar value outside 0 to 100 is rejected with an exception.
	''' </summary>
	Private Sub SetupConfidenceValues()
		m_LayoutMinConf = m_Project.MinLayoutConfidence * 100
		m_LayoutMinDist = m_Project.MinLayoutDistance * 100
		m_ContentMinConf = m_Project.MinContentConfidence * 100
		m_ContentMinDist = m_Project.MinContentDistance * 100

		' The range is set before Value so that the assignment is checked against 0 to 100.
		Me.tbLayoutMinConf.Minimum = 0
		Me.tbLayoutMinConf.Maximum = 100
		Me.tbLayoutMinConf.Value = CInt(m_LayoutMinConf)
		Me.txtLayoutMinConf.Text = m_LayoutMinConf.ToString

		Me.tbLayoutMinDist.Minimum = 0
		Me.tbLayoutMinDist.Maximum = 100
		' CInt rounds to the nearest whole number, with halves going to the even neighbour, so the
		' trackbar can differ slightly from the exact difference held in the fields.
		Me.tbLayoutMinDist.Value = CInt(m_LayoutMinConf - m_LayoutMinDist)
		Me.txtLayoutMinDist.Text = m_LayoutMinDist.ToString

		Me.tbContentMinConf.Minimum = 0
		Me.tbContentMinConf.Maximum = 100
		Me.tbContentMinConf.Value = CInt(m_ContentMinConf)
		Me.txtContentMinConf.Text = m_ContentMinConf.ToString

		Me.tbContentMinDist.Minimum = 0
		Me.tbContentMinDist.Maximum = 100
		Me.tbContentMinDist.Value = CInt(m_ContentMinConf - m_ContentMinDist)
		Me.txtContentMinDist.Text = m_ContentMinDist.ToString

	End Sub

	''' <summary>
	''' Rebuilds the default-class list. Each entry uses the class name as both data value and
	''' display text, and GetDefaultClassId later turns that name back into an ID.
	''' </summary>
	Private Sub FillClassCombo()

        Dim indx As Integer
        Dim lCount As Integer
        Dim l_Class As Galtarix.Cascade.Project.CscClass
        Dim l_Item As Infragistics.Win.ValueListItem
        Dim l_DefItem As Infragistics.Win.ValueListItem

		Me.cmbDefClass.Items.Clear()
		' The first entry has an empty data value; it stands for no default class, and
		' GetDefaultClassId maps it to 0.
		l_Item = Me.cmbDefClass.Items.Add("", m_oResMgr.GetString("DefClassUnclassified"))
		l_DefItem = l_Item

		lCount = m_Project.ClassCount

		For indx = 0 To lCount - 1
			l_Class = m_Project.ClassByIndex(indx)
			l_Item = Me.cmbDefClass.Items.Add(l_Class.Name, l_Class.Name)
			' If no class ID matches DefaultClassId, the selection stays on the empty entry.
			If m_Project.DefaultClassId = l_Class.ClassID Then _
			l_DefItem = l_Item
		Next indx

		If Not l_DefItem Is Nothing Then
			Me.cmbDefClass.SelectedItem = l_DefItem
		End If

	End Sub

	''' <summary>
	''' Switches all eight threshold controls, trackbars and text boxes, on or off together.
	''' </summary>
	Private Sub EnableTrackBars(ByVal Enable As Boolean)

		Me.tbContentMinConf.Enabled = Enable
		Me.tbContentMinDist.Enabled = Enable
		Me.tbLayoutMinConf.Enabled = Enable
		Me.tbLayoutMinDist.Enabled = Enable
		Me.txtContentMinConf.Enabled = Enable
		Me.txtContentMinDist.Enabled = Enable
		Me.txtLayoutMinConf.Enabled = Enable
		Me.txtLayoutMinDist.Enabled = Enable

	End Sub

	''' <summary>
	''' Assumes the designer already created two evaluation items, four content items and three
	''' layout items; only their display texts are replaced here.
	''' </summary>
	Private Sub LocalizeControls()

		With Me.optEvaluation.ValueList
			.ValueListItems.Item(0).DisplayText = m_oResMgr.GetString("optEvaluation0")
			.ValueListItems.Item(1).DisplayText = m_oResMgr.GetString("optEvaluation1")
		End With

		With optContent.ValueList
			.ValueListItems.Item(0).DisplayText = m_oResMgr.GetString("optContent0")
			.ValueListItems.Item(1).DisplayText = m_oResMgr.GetString("optContent1")
			.ValueListItems.Item(2).DisplayText = m_oResMgr.GetString("optContent2")
			.ValueListItems.Item(3).DisplayText = m_oResMgr.GetString("optContent3")
		End With

		With optLayout.ValueList
			.ValueListItems.Item(0).DisplayText = m_oResMgr.GetString("optLayout0")
			.ValueListItems.Item(1).DisplayText = m_oResMgr.GetString("optLayout1")
			.ValueListItems.Item(2).DisplayText = m_oResMgr.GetString("optLayout2")
		End With

	End Sub

	''' <summary>
	''' Both modes default to FirstOnly, so option index 0, or any index not tested below, saves
	''' FirstOnly.
	''' </summary>
	Private Sub SaveChangesBackToProject()


        Dim ctCmb As Galtarix.Cascade.Project.CscContentClassificationType = Galtarix.Cascade.Project.CscContentClassificationType.CscContentStructureFirstOnly
        Dim ltCmb As Galtarix.Cascade.Project.CscLayoutClassificatonType = Galtarix.Cascade.Project.CscLayoutClassificatonType.CscLayoutStructureFirstOnly


		If Me.optEvaluation.CheckedIndex = 0 Then
			m_Project.AutoXDocClassification = True
		Else
			m_Project.AutoXDocClassification = False
		End If


		If Me.optLayout.CheckedIndex = 1 Then
            ltCmb = Galtarix.Cascade.Project.CscLayoutClassificatonType.CscLayoutStructureAll
		End If

		If Me.optLayout.CheckedIndex = 2 Then
            ltCmb = Galtarix.Cascade.Project.CscLayoutClassificatonType.CscLayoutStructureNone
		End If

		If Me.optContent.CheckedIndex = 1 Then
            ctCmb = Galtarix.Cascade.Project.CscContentClassificationType.CscContentStructureNone
		End If

		If Me.optContent.CheckedIndex = 3 Then
			ctCmb = Galtarix.Cascade.Project.CscContentClassificationType.CscContentStructureSingleContentPageDoc
		End If

		If Me.optContent.CheckedIndex = 2 Then
            ctCmb = Galtarix.Cascade.Project.CscContentClassificationType.CscContentStructureAll
		End If

		m_Project.LayoutClassificationType = ltCmb
		m_Project.ContentClassificationType = ctCmb

		m_Project.DefaultClassId = GetDefaultClassId()

		' Percentages return to fractions, for example 80 becomes 0.8. The fields hold the last
		' valid entries, so invalid text still shown in a box is not saved.
		m_Project.MinLayoutDistance = m_LayoutMinDist / 100
		m_Project.MinLayoutConfidence = m_LayoutMinConf / 100
		m_Project.MinContentDistance = m_ContentMinDist / 100
		m_Project.MinContentConfidence = m_ContentMinConf / 100

	End Sub


	''' <summary>
	''' Returns 0 when nothing is selected, when the empty entry is selected, or when looking the
	''' class up by name throws for any reason.
	''' </summary>
	Private Function GetDefaultClassId() As Integer

		Try
			If Me.cmbDefClass.SelectedItem Is Nothing Then
				GetDefaultClassId = 0
			Else
				Dim dataval As String = CType(Me.cmbDefClass.SelectedItem.DataValue, String)
				If Len(dataval) = 0 Then
					GetDefaultClassId = 0
				Else
					GetDefaultClassId = Me.m_Project.ClassByName(dataval).ClassID
				End If
			End If

		Catch ex As Exception
			GetDefaultClassId = 0
		End Try

	End Function

	''' <summary>
	''' Enables or disables the threshold controls straight away when the mode changes, instead of
	''' waiting for a save.
	''' </summary>
	Private Sub optEvaluation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optEvaluation.ValueChanged
		If m_bDuringLoad = False Then
			If Me.optEvaluation.CheckedIndex = 0 Then
				EnableTrackBars(True)
			Else
				EnableTrackBars(False)
			End If

			RaiseEvent SettingsChanged()
		End If
	End Sub

	Private Sub cmbDefClass_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDefClass.SelectionChanged
		If m_bDuringLoad = False Then
			RaiseEvent SettingsChanged()
		End If
	End Sub

	Private Sub OptLayout_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLayout.ValueChanged
		If m_bDuringLoad = False Then
			RaiseEvent SettingsChanged()
		End If
	End Sub

	Private Sub optContent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optContent.ValueChanged
		If m_bDuringLoad = False Then
			RaiseEvent SettingsChanged()
		End If
	End Sub

	''' <summary>
	''' Scroll fires only for user moves. A lower confidence pulls the distance down with it: with
	''' confidence 80 and distance 30, moving to 20 sets the distance to 20 and the distance
	''' trackbar to 0.
	''' </summary>
	Private Sub tbLayoutMinConf_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbLayoutMinConf.Scroll
		If m_bDuringLoad = False Then
			m_LayoutMinConf = Me.tbLayoutMinConf.Value

			If m_LayoutMinDist > m_LayoutMinConf Then
				m_LayoutMinDist = m_LayoutMinConf
			End If

			' Changing this text fires txtLayoutMinConf_TextChanged, because the flag is False.
			' That handler parses the same whole number and repeats these updates.
			Me.txtLayoutMinConf.Text = Me.tbLayoutMinConf.Value.ToString
			Me.tbLayoutMinDist.Value = CInt(m_LayoutMinConf - m_LayoutMinDist)
			Me.txtLayoutMinDist.Text = m_LayoutMinDist.ToString
			RaiseEvent SettingsChanged()
		End If
	End Sub

	''' <summary>
	''' Accepts any number from 0 to 100, parsed with the current culture. Text out of range or not
	''' a number shows an error and leaves the fields unchanged, but SettingsChanged is still
	''' raised.
	''' </summary>
	Private Sub txtLayoutMinConf_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLayoutMinConf.TextChanged
		If m_bDuringLoad = False Then
			Dim value As Double
			Dim bIsValid As Boolean

			Try
				bIsValid = True
				value = System.Convert.ToDouble(Me.txtLayoutMinConf.Text)

				If value < 0 Or value > 100 Then
					bIsValid = False
					Me.ErrorProvider1.SetError(Me.txtLayoutMinConf, m_oResMgr.GetString("InvalidConfidence"))
				End If

				If bIsValid Then
					ErrorProvider1.SetError(Me.txtLayoutMinConf, "")

					m_LayoutMinConf = System.Convert.ToDouble(Me.txtLayoutMinConf.Text)
					' The field keeps the exact value, while the trackbar gets it rounded; 72.5
					' shows as 72.
					Me.tbLayoutMinConf.Value = System.Convert.ToInt32(m_LayoutMinConf)

					If m_LayoutMinDist > m_LayoutMinConf Then
						m_LayoutMinDist = m_LayoutMinConf
					End If

					Me.tbLayoutMinDist.Value = CInt(m_LayoutMinConf - m_LayoutMinDist)
					Me.txtLayoutMinDist.Text = m_LayoutMinDist.ToString

				End If

			Catch ex As Exception
				Me.ErrorProvider1.SetError(Me.txtLayoutMinConf, m_oResMgr.GetString("InvalidConfidence"))
			End Try

			RaiseEvent SettingsChanged()
		Else
			' Clears stale error marks when values are reloaded.
			Me.ErrorProvider1.SetError(Me.txtLayoutMinConf, "")
		End If
	End Sub

	''' <summary>
	''' The flag is set so that the text assignment below does not run txtLayoutMinDist_TextChanged
	''' again.
	''' </summary>
	Private Sub tbLayoutMinDist_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbLayoutMinDist.Scroll
		If m_bDuringLoad = False Then
			m_bDuringLoad = True
			Dim bReset As Boolean

			bReset = False

			' For example, with confidence 60 and the trackbar at 90, dist is -30; it is clamped
			' to 0 and the trackbar is reset to 60, the largest position that still makes sense.
			Dim dist As Double = m_LayoutMinConf - Me.tbLayoutMinDist.Value
			If dist < 0 Then
				bReset = True
				dist = 0
			End If

			If dist > m_LayoutMinConf Then
				bReset = True
				dist = m_LayoutMinConf
			End If

			m_LayoutMinDist = dist
			If bReset = True Then
				Me.tbLayoutMinDist.Value = CInt(m_LayoutMinConf - m_LayoutMinDist)
			End If

			Me.txtLayoutMinDist.Text = m_LayoutMinDist.ToString
			RaiseEvent SettingsChanged()

			m_bDuringLoad = False
		End If
	End Sub

	''' <summary>
	''' Only whole numbers from 0 to the current confidence are accepted. Convert.ToInt32 throws on
	''' text such as 12.5, which then shows the same error as a value out of range.
	''' </summary>
	Private Sub txtLayoutMinDist_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLayoutMinDist.TextChanged
		If m_bDuringLoad = False Then
			m_bDuringLoad = True
			Dim value As Double
			Dim strMsg As String
			Dim bIsValid As Boolean
			Dim ex As System.Exception

			Try
				bIsValid = True
				value = System.Convert.ToInt32(Me.txtLayoutMinDist.Text)

				If value < 0 Then
					bIsValid = False
				End If

				If value > m_LayoutMinConf Then
					bIsValid = False
				End If

				If bIsValid Then
					m_LayoutMinDist = value
					Me.tbLayoutMinDist.Value = CInt(m_LayoutMinConf - m_LayoutMinDist)
					ErrorProvider1.SetError(Me.txtLayoutMinDist, "")
				Else
					strMsg = m_oResMgr.GetString("InvalidDistance")
					' The message receives 0 and the current confidence as format arguments 0 and
					' 1.
					ErrorProvider1.SetError(Me.txtLayoutMinDist, System.String.Format(strMsg, 0, m_LayoutMinConf))
				End If

			Catch ex
				strMsg = m_oResMgr.GetString("InvalidDistance")
				ErrorProvider1.SetError(Me.txtLayoutMinDist, System.String.Format(strMsg, 0, m_LayoutMinConf))
			End Try

			RaiseEvent SettingsChanged()

			m_bDuringLoad = False
		Else
			ErrorProvider1.SetError(Me.txtLayoutMinDist, "")
		End If
	End Sub

	''' <summary>
	''' Works like tbLayoutMinConf_Scroll for the content thresholds, including firing
	''' txtContentMinConf_TextChanged through the text assignment.
	''' </summary>
	Private Sub tbContentMinConf_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbContentMinConf.Scroll
		If m_bDuringLoad = False Then
			m_ContentMinConf = Me.tbContentMinConf.Value

			If m_ContentMinDist > m_ContentMinConf Then
				m_ContentMinDist = m_ContentMinConf
			End If

			Me.txtContentMinConf.Text = Me.tbContentMinConf.Value.ToString
			Me.tbContentMinDist.Value = CInt(m_ContentMinConf - m_ContentMinDist)
			Me.txtContentMinDist.Text = m_ContentMinDist.ToString
			RaiseEvent SettingsChanged()
		End If
	End Sub

	''' <summary>
	''' Works like txtLayoutMinConf_TextChanged, checking the range 0 to 100 and pulling the content
	''' distance down to the new confidence.
	''' </summary>
	Private Sub txtContentMinConf_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtContentMinConf.TextChanged
		If m_bDuringLoad = False Then
			Dim value As Double
			Dim bIsValid As Boolean

			Try
				bIsValid = True
				value = System.Convert.ToDouble(Me.txtContentMinConf.Text)

				If value < 0 Or value > 100 Then
					bIsValid = False
					Me.ErrorProvider1.SetError(Me.txtContentMinConf, m_oResMgr.GetString("InvalidConfidence"))
				End If

				If bIsValid Then
					ErrorProvider1.SetError(Me.txtContentMinConf, "")

					m_ContentMinConf = System.Convert.ToDouble(Me.txtContentMinConf.Text)
					Me.tbContentMinConf.Value = System.Convert.ToInt32(m_ContentMinConf)

					If m_ContentMinDist > m_ContentMinConf Then
						m_ContentMinDist = m_ContentMinConf
					End If

					Me.tbContentMinDist.Value = CInt(m_ContentMinConf - m_ContentMinDist)
					Me.txtContentMinDist.Text = m_ContentMinDist.ToString

				End If

			Catch ex As Exception
				Me.ErrorProvider1.SetError(Me.txtContentMinConf, m_oResMgr.GetString("InvalidConfidence"))
			End Try

			RaiseEvent SettingsChanged()
		Else
			Me.ErrorProvider1.SetError(Me.txtContentMinConf, "")
		End If
	End Sub

	''' <summary>
	''' Works like tbLayoutMinDist_Scroll. The flag keeps the text assignment from parsing again,
	''' and a negative distance is clamped to 0, after which the trackbar is reset.
	''' </summary>
	Private Sub tbContentMinDist_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbContentMinDist.Scroll
		If m_bDuringLoad = False Then
			m_bDuringLoad = True
			Dim bReset As Boolean

			bReset = False

			Dim dist As Double = m_ContentMinConf - Me.tbContentMinDist.Value
			If dist < 0 Then
				bReset = True
				dist = 0
			End If

			If dist > m_ContentMinConf Then
				bReset = True
				dist = m_ContentMinConf
			End If

			m_ContentMinDist = dist
			If bReset = True Then
				Me.tbContentMinDist.Value = CInt(m_ContentMinConf - m_ContentMinDist)
			End If

			Me.txtContentMinDist.Text = m_ContentMinDist.ToString
			RaiseEvent SettingsChanged()

			m_bDuringLoad = False
		End If
	End Sub

	''' <summary>
	''' Works like txtLayoutMinDist_TextChanged: whole numbers from 0 to m_ContentMinConf are
	''' accepted, and anything else shows the formatted range error.
	''' </summary>
	Private Sub txtContentMinDist_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtContentMinDist.TextChanged
		If m_bDuringLoad = False Then
			m_bDuringLoad = True
			Dim value As Double
			Dim strMsg As String
			Dim bIsValid As Boolean
			Dim ex As System.Exception

			Try
				bIsValid = True
				value = System.Convert.ToInt32(Me.txtContentMinDist.Text)

				If value < 0 Then
					bIsValid = False
				End If

				If value > m_ContentMinConf Then
					bIsValid = False
				End If

				If bIsValid Then
					m_ContentMinDist = value
					Me.tbContentMinDist.Value = CInt(m_ContentMinConf - m_ContentMinDist)
					ErrorProvider1.SetError(Me.txtContentMinDist, "")
				Else
					strMsg = m_oResMgr.GetString("InvalidDistance")
					ErrorProvider1.SetError(Me.txtContentMinDist, System.String.Format(strMsg, 0, m_ContentMinConf))
				End If

			Catch ex
				strMsg = m_oResMgr.GetString("InvalidDistance")
				ErrorProvider1.SetError(Me.txtContentMinDist, System.String.Format(strMsg, 0, m_ContentMinConf))
			End Try

			RaiseEvent SettingsChanged()

			m_bDuringLoad = False
		Else
			' Clears error marks left over from earlier input when values are reloaded.
			ErrorProvider1.SetError(Me.txtContentMinDist, "")
		End If
	End Sub
End Class
