' Runs an extraction benchmark over the project's documents and shows the results in a summary
' grid and a per-document fields grid. Init stores the file list, project and parent form,
' restores the saved window placement, sets the title from the benchmark type, shows the dialog
' and calls ResetForm. ResetForm builds a fresh clsBenchmarkExtraction and binds its summaries and
' documents to the grids. StartBenchmark checks its preconditions, locks the UI, runs
' PerformBenchmark synchronously and then unlocks it. In the fields grid, setting the data source
' clears m_bInitializedFieldsGrid, so InitFieldsGrid rebuilds the six fixed columns. InitFieldsRow
' then fills each row, including the per-field columns that AddGridFieldsColumn must already have
' added.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Windows
Imports Galtarix.ProjectBuilder.Common
Imports Galtarix.Shared
Imports Galtarix.Shared.Registry

Partial Friend Class dlgExtractionBenchmark
	Inherits System.Windows.Forms.Form

#Region "Dialog Registry Functions"

	''' <summary>
	''' Reads the placement stored under RegRoot\ProjectBuilder, section ExtractionBenchmark. Each
	''' read passes the current value as its default, so a missing entry leaves that property
	''' unchanged. Because of On Error Resume Next, a failed read or assignment only skips that
	''' line.
	''' </summary>
	Private Sub LoadDialogRegSettings()
		On Error Resume Next

		Me.Top = GetUserSettings(Path.Combine(frmMain.RegRoot, "ProjectBuilder"), "ExtractionBenchmark", "WindowTop", Me.Top)
		Me.Left = GetUserSettings(Path.Combine(frmMain.RegRoot, "ProjectBuilder"), "ExtractionBenchmark", "WindowLeft", Me.Left)
		Me.Height = GetUserSettings(Path.Combine(frmMain.RegRoot, "ProjectBuilder"), "ExtractionBenchmark", "WindowHeight", Me.Height)
		Me.Width = GetUserSettings(Path.Combine(frmMain.RegRoot, "ProjectBuilder"), "ExtractionBenchmark", "WindowWidth", Me.Width)

		' The state is applied after the bounds, and its default of 0 is FormWindowState.Normal.
		Me.WindowState = GetUserSettings(Path.Combine(frmMain.RegRoot, "ProjectBuilder"), "ExtractionBenchmark", "WindowState", 0)

        ' When the restored placement is not reported as visible, the form returns to normal state
        ' at the screen origin so it can be reached again.
        If Not IsWindowVisible(Me) Then
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            Me.Left = 0
            Me.Top = 0
        End If

        ' Only the height is clamped to the primary working area. For example, a saved height of
        ' 1200 with a working area of 1040 becomes 1040, while the width is left as stored.
        If Me.Height > Screen.PrimaryScreen.WorkingArea.Height Then
            Me.Height = Screen.PrimaryScreen.WorkingArea.Height
        End If
    End Sub

	''' <summary>
	''' Writes the same five keys that LoadDialogRegSettings reads, so a key renamed in one method
	''' must be renamed in the other. Any write error is ignored.
	''' </summary>
	Private Sub SaveDialogRegSettings()
		On Error Resume Next

		SaveUserSettings(Path.Combine(frmMain.RegRoot, "ProjectBuilder"), "ExtractionBenchmark", "WindowState", Me.WindowState)
		SaveUserSettings(Path.Combine(frmMain.RegRoot, "ProjectBuilder"), "ExtractionBenchmark", "WindowTop", Me.Top)
		SaveUserSettings(Path.Combine(frmMain.RegRoot, "ProjectBuilder"), "ExtractionBenchmark", "WindowLeft", Me.Left)
		SaveUserSettings(Path.Combine(frmMain.RegRoot, "ProjectBuilder"), "ExtractionBenchmark", "WindowHeight", Me.Height)
		SaveUserSettings(Path.Combine(frmMain.RegRoot, "ProjectBuilder"), "ExtractionBenchmark", "WindowWidth", Me.Width)

	End Sub

#End Region

#Region "Main Event Handling"

	Public Event Hidden As HiddenEventHandler
	Public Event DocumentSelected As DocumentSelectedEventHandler
	Public Event DisplaySelectionList As DisplaySelectionListEventHandler
	Public Event HideSelectionList As HideSelectionListEventHandler
    Public Event DisplayDocumentViewer As DisplayDocumentViewerEventHandler


	''' <summary>
	''' Must run before StartBenchmark, because that method reads m_Project, m_CtlFileLists and
	''' m_ParentForm as stored here. A benchmark type other than the three checked below leaves the
	''' title unchanged.
	''' </summary>
	Public Sub Init(ByVal CtlFileLists As ctlFileLists, ByVal Project As Galtarix.Cascade.Project.CscProject, ByVal ParentForm As IDisable, ByVal benchamrkOption As Galtarix.ProjectBuilder.clsBenchmarkCommon.BenchmarkType)
		m_CtlFileLists = CtlFileLists
		m_Project = Project
		m_ParentForm = ParentForm
		m_currectBenchmarkOption = benchamrkOption

        LoadDialogRegSettings()

        If m_currectBenchmarkOption = clsBenchmarkCommon.BenchmarkType.ExtractionOnlySelectedClass Then
            Me.Text = m_ResMgr.GetString("DialogTitleOnlySelectedClass")
        ElseIf m_currectBenchmarkOption = clsBenchmarkCommon.BenchmarkType.ExtractionClassAndSubclasses Then
            Me.Text = m_ResMgr.GetString("DialogTitleSelClassAndSubClasses")
        ElseIf m_currectBenchmarkOption = clsBenchmarkCommon.BenchmarkType.ExtractionAllClasses Then
            Me.Text = m_ResMgr.GetString("DialogTitleAllClasses")
        End If

		' ResetForm runs after Show and enables Cancel. The next lines then select the first tab
		' and disable Cancel again, so an idle dialog starts with Cancel off.
		Me.Show()
		ResetForm()

		utcBenchmark.SelectedTab = utcBenchmark.Tabs(0)
		btnCancel.Enabled = False
	End Sub

	''' <summary>
	''' The checks run in order: no classes, then no documents, then no selected class. Only
	''' ExtractionAllClasses may run without a selected class. A failed check shows an error and
	''' changes nothing else.
	''' </summary>
	Private Sub StartBenchmark()
		Dim lPerformBenchmarkTime As Integer    'Declare a Time variable to record the elapsed time since the Benchmark has started.

		If m_Project.ClassCount = 0 Then
			btnCancel.Enabled = False
			MessageBox.Show(m_ResMgr.GetString("MESSAGE_NoClasses"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
		ElseIf m_CtlFileLists.DocNodeCount = 0 Then
			btnCancel.Enabled = False
			MessageBox.Show(m_ResMgr.GetString("MESSAGE_NoDocuments"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
		ElseIf m_currectBenchmarkOption <> clsBenchmarkCommon.BenchmarkType.ExtractionAllClasses And m_SelectedClass Is Nothing Then
			btnCancel.Enabled = False
			MessageBox.Show(m_ResMgr.GetString("MESSAGE_ChooseClassForExtractionBenchmark"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Else
			' handle enabling/disabling buttons and activating grid column selection
			btnStart.Enabled = False
			utcBenchmark.Tabs(1).Enabled = False
			m_ParentForm.Disable()

			GridSum.DisplayLayout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
			GridSum.DisplayLayout.Bands(0).Columns(0).Header.Enabled = False

			' m_IsBenchmarkRunning is true only while PerformBenchmark runs. Its Integer result is
			' the elapsed time written into the label.
			m_IsBenchmarkRunning = True 'Start the benchmark
			lPerformBenchmarkTime = PerformBenchmark()
			m_IsBenchmarkRunning = False

			'Get the string version of the elapsed time
			lbl_ElapsedTime.Text = String.Format(m_ResMgr.GetString("ElapsedTime"), lPerformBenchmarkTime.ToString())

			' handle enabling/disabling buttons and activating grid column selection
			btnCancel.Enabled = False
			' Export and Save are offered only when the first tab is showing and the run was not
			' cancelled. Otherwise they keep the disabled state ResetForm gave them.
			If utcBenchmark.Tabs(0).Selected AndAlso Not m_clsBenchmarkExt.CancelPerformBenchmark Then
				btnExport.Enabled = True
				btnSave.Enabled = True
			End If
			GridSum.Enabled = True
			utcBenchmark.Tabs(1).Enabled = True
			btnStart.Enabled = True
			m_ParentForm.Enable()
			GridSum.DisplayLayout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
			GridSum.DisplayLayout.Bands(0).Columns(0).Header.Enabled = True
			btnStart.Focus()
		End If

	End Sub

	''' <summary>
	''' Points the file list at the X folder, reads the current class and creates a new
	''' clsBenchmarkExtraction. That object and clsBenchmarkCommon share m_benchmarksSavePath.
	''' Existing benchmark data is shown without running anything.
	''' </summary>
	Private Sub ResetForm()
		m_CtlFileLists.FileListSource = DocViewerSource.DocViewerFromXFolder

		m_SelectedClass = pfrmMain.GetSelectedClass()

		btnCancel.Enabled = True
		btnExport.Enabled = False
		btnSave.Enabled = False
		ProgressBar.Value = 0

		Dim lClassName As String = String.Empty

		utcBenchmark.Tabs(0).Selected = True

		' Assign the selected class value from the buttons procedure
		If Not m_SelectedClass Is Nothing Then
			' When no class is selected, lClassName stays an empty string, and that empty string
			' is what the extraction object receives.
			lClassName = m_SelectedClass.Name
		End If

		' HERE CREATE the instance of the class (during Reset Form) and check if exists benchmark
		' data or not, read and display the read data, and only start benchmark on Start Benchmark button
		m_clsBenchmarkExt = New clsBenchmarkExtraction(m_currectBenchmarkOption, m_Project, lClassName)
		m_clsBenchmarkExt.SetBenchmarksPath(m_benchmarksSavePath)

		m_commonBenchmarkClass = New clsBenchmarkCommon(m_benchmarksSavePath)

		grpSummary.Text = m_ResMgr.GetString("SortedByDefault")

		' The details caption follows the sort mode the new object starts in. A mode other than
		' STATUS or TEXT keeps the previous caption.
		If m_clsBenchmarkExt.CurrentSortFieldsMode = clsBenchmarkExtraction.SortFieldsMode.STATUS Then
			grpDetails.Text = m_ResMgr.GetString("DetailsSortByStatusMode")
		ElseIf m_clsBenchmarkExt.CurrentSortFieldsMode = clsBenchmarkExtraction.SortFieldsMode.TEXT Then
			grpDetails.Text = m_ResMgr.GetString("DetailsSortByTextMode")
		End If

        
		' Assign the benchmarking data to the grid => display
		GridSumDataSource = m_clsBenchmarkExt.BenchmarkSummaries
		GridFieldsDataSource = m_clsBenchmarkExt.BenchmarkDocuments

        ' Column 0 is the file-name column added first by InitFieldsGrid, so the fields grid shows
        ' as ascending by file name.
        GridFields.DisplayLayout.Bands(0).Columns(0).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

		' The comparison grids are emptied, so results from an earlier load do not stay next to
		' the new data.
		GridSumCompDataSource = Nothing
		GridFieldsCompDataSource = Nothing

		' The progress bar runs from 0 to the number of document nodes. For example, 40 documents
		' give a maximum of 40.
		ProgressBar.Maximum = m_CtlFileLists.DocNodeCount
		lblProgress.Text = String.Empty
		lblClass.Text = String.Empty
		lbl_ElapsedTime.Text = String.Empty
	End Sub

#End Region

#Region "Grid Fields Handling (properties, events, functions)"

	''' <summary>
	''' Clears the init flag before binding so the layout event raised by DataBind rebuilds the
	''' columns. The source is set to Nothing first so that assigning the same collection still
	''' forces a full rebind. The layout is suspended during the swap.
	''' </summary>
	Private WriteOnly Property GridFieldsDataSource() As Object
		Set(ByVal Value As Object)
			m_bInitializedFieldsGrid = False

			GridFields.SuspendLayout()
			GridFields.DataSource = Nothing

			' Bind the data collection to the grid
			GridFields.DataSource = Value
			GridFields.DataBind()
			GridFields.ResumeLayout()
		End Set
	End Property


	''' <summary>
	''' Sets a read-only, row-select look and adds six fixed columns at indexes 0 to 5: file name,
	''' class, then A, B, C and D. InitFieldsRow, InitFieldsGridHeaderColors and
	''' SetFieldsColumnSeparators all address columns by these indexes. Per-field columns are added
	''' later, after index 5.
	''' </summary>
	Private Sub InitFieldsGrid(ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
		'  Initialize the application with all the necessary items queried from the Assembly content
		If m_bInitializedFieldsGrid Then
			Exit Sub
		End If

		' readonly grid
		e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False

		'disable click
		e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

		'' allow the wrap header text
		e.Layout.Override.WrapHeaderText = Infragistics.Win.DefaultableBoolean.True

		' set the AutoFitStyle to None
		e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

		' use fixed headers to allow scrolling
		e.Layout.UseFixedHeaders = True

		' display the fixed headers that are marked as fixed
		e.Layout.Bands(0).Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

		' If you want to use a row selector and allow
		'the user to click and drag to select  columns/cells you'll 
		'need to set the SelectTypeCol, SelectTypeRow and SelectTypeCell properties
		e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
		e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
		e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None

		' If you want a tooltip to be displayed set TipStyleCell
		'and TipStyleHeader to Show
		e.Layout.Override.TipStyleCell = Infragistics.Win.UltraWinGrid.TipStyle.Hide
		e.Layout.Override.TipStyleHeader = Infragistics.Win.UltraWinGrid.TipStyle.Hide

		' cell rend parameters
		' Make all cells black for maximum contrast
		e.Layout.Appearance.BorderColor = Color.Black
		e.Layout.Appearance.BorderColor2 = Color.Black
		e.Layout.Appearance.BorderColor3DBase = Color.Black

		' Stores additional properties for the UltraGridRow that affect
		' the behavior and appearance of rows in the grid.
		e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement

		Dim ugbcTemp As Infragistics.Win.UltraWinGrid.UltraGridColumn

		'file name column
		ugbcTemp = e.Layout.Bands(0).Columns.Add
		ugbcTemp.Key = FILE_NAME_COLUMN_KEY
		ugbcTemp.Header.Caption = m_ResMgr.GetString("Filename")
		ugbcTemp.Header.ToolTipText = m_ResMgr.GetString("FilenameToolTip")
		ugbcTemp.Header.Appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
		ugbcTemp.Width = 80
		ugbcTemp.DataType = GetType(String)
		ugbcTemp.Header.Fixed = True

		'class column
		ugbcTemp = e.Layout.Bands(0).Columns.Add
		ugbcTemp.Key = BENCHMARK_CLASS_COLUMN_KEY
		ugbcTemp.Header.Caption = m_ResMgr.GetString("BenchmarkClass")
		ugbcTemp.Header.Appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
		ugbcTemp.Width = 80
		ugbcTemp.DataType = GetType(String)
		ugbcTemp.Header.Fixed = True
		ugbcTemp.Header.ToolTipText = m_ResMgr.GetString("ClassToolTip")

		' Only in the selected-class-only mode is the class column hidden; it is still created, so
		' the column indexes do not shift.
		If m_currectBenchmarkOption = clsBenchmarkCommon.BenchmarkType.ExtractionOnlySelectedClass Then
			ugbcTemp.Hidden = True
		End If
        
		'TP
		ugbcTemp = e.Layout.Bands(0).Columns.Add
		ugbcTemp.Key = A_COLUMN_KEY
		ugbcTemp.Header.Caption = SummaryRow.A.ToString
		ugbcTemp.Header.Appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
		ugbcTemp.Width = 55
		ugbcTemp.DataType = GetType(String)
		ugbcTemp.Header.Fixed = True
		ugbcTemp.Header.ToolTipText = m_ResMgr.GetString("TruePositivesPerDocTooltip")
        ' The cells hold formatted percentage text such as "12.50%", and the raw number is kept in
        ' the cell Tag. This column sorts with CustomComparerBySingleValue instead of the grid's
        ' default comparison.
        ugbcTemp.SortComparer = New clsBenchmarkExtraction.CustomComparerBySingleValue

		'TN
		ugbcTemp = e.Layout.Bands(0).Columns.Add
		ugbcTemp.Key = B_COLUMN_KEY
		ugbcTemp.Header.Caption = SummaryRow.B.ToString
		ugbcTemp.Header.Appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
		ugbcTemp.Width = 55
		ugbcTemp.DataType = GetType(String)
		ugbcTemp.Header.Fixed = True
		ugbcTemp.Header.ToolTipText = m_ResMgr.GetString("TrueNegativesPerDocTooltip")
        ugbcTemp.SortComparer = New clsBenchmarkExtraction.CustomComparerBySingleValue

		'FN
		ugbcTemp = e.Layout.Bands(0).Columns.Add
		ugbcTemp.Key = C_COLUMN_KEY
		ugbcTemp.Header.Caption = SummaryRow.C.ToString
		ugbcTemp.Header.Appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
		ugbcTemp.Width = 55
		ugbcTemp.DataType = GetType(String)
		ugbcTemp.Header.Fixed = True
		ugbcTemp.Header.ToolTipText = m_ResMgr.GetString("FalseNegativesPerDocTooltip")
        ugbcTemp.SortComparer = New clsBenchmarkExtraction.CustomComparerBySingleValue

		'FP
		ugbcTemp = e.Layout.Bands(0).Columns.Add
		ugbcTemp.Key = D_COLUMN_KEY
		ugbcTemp.Header.Caption = SummaryRow.D.ToString
		ugbcTemp.Header.Appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
		ugbcTemp.Width = 55
		ugbcTemp.DataType = GetType(String)
		ugbcTemp.Header.Fixed = True
		ugbcTemp.Header.ToolTipText = m_ResMgr.GetString("FalsePositivesPerDocTooltip")
        ugbcTemp.SortComparer = New clsBenchmarkExtraction.CustomComparerBySingleValue

		' A grid holds one creation filter and one draw filter, so these calls replace any filters
		' it had before.
		SetGridRowSelectorButton(GridFields)
		' add the separators between the columns
		SetFieldsColumnSeparators(GridFields)

		' The flag is set last, so later layout events skip the rebuild until a new data source
		' clears it again.
		m_bInitializedFieldsGrid = True
    End Sub

    ''' <summary>
    ''' Colors headers 2 to 5 green, sky blue, yellow and red, the same colors InitFieldsRow uses
    ''' for true positives, true negatives, false negatives and false positives. Reordering the
    ''' fixed columns would break this match.
    ''' </summary>
    Private Sub InitFieldsGridHeaderColors(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
        If sender Is Me.GridFields Then
            ' here set the color of the header for the result columns
            e.Layout.Bands(0).Columns(2).Header.Appearance.ForeColor = System.Drawing.Color.Black
            e.Layout.Bands(0).Columns(2).Header.Appearance.BackColor = Me.m_LightGreen

            e.Layout.Bands(0).Columns(3).Header.Appearance.ForeColor = System.Drawing.Color.Black
            e.Layout.Bands(0).Columns(3).Header.Appearance.BackColor = Me.m_LightSkyBlue

            e.Layout.Bands(0).Columns(4).Header.Appearance.ForeColor = System.Drawing.Color.Black
            e.Layout.Bands(0).Columns(4).Header.Appearance.BackColor = Me.m_LightYellow

            e.Layout.Bands(0).Columns(5).Header.Appearance.ForeColor = System.Drawing.Color.Black
            e.Layout.Bands(0).Columns(5).Header.Appearance.BackColor = Me.m_LightRed
        End If
    End Sub

	Private Sub SetGridRowSelectorButton(ByVal grid As Infragistics.Win.UltraWinGrid.UltraGrid)
		' The same m_gridFieldsRowSelectorHeaderButton instance is reused on each call and gets
		' the SortData image before it is installed.
		m_gridFieldsRowSelectorHeaderButton.BackgroundImage = My.Resources.SortData
		grid.CreationFilter = m_gridFieldsRowSelectorHeaderButton
	End Sub

	Private Sub SetFieldsColumnSeparators(ByVal grid As Infragistics.Win.UltraWinGrid.UltraGrid)
		' One separator object covers all six fixed columns from index 0 to 5. Per-field columns
		' get no separator here.
		Dim column As New clsBenchmarkExtraction.GridColumnSeparator

		column.AddSeparatorToSpecificColumn(0)
		column.AddSeparatorToSpecificColumn(1)
		column.AddSeparatorToSpecificColumn(2)
		column.AddSeparatorToSpecificColumn(3)
		column.AddSeparatorToSpecificColumn(4)
		column.AddSeparatorToSpecificColumn(5)

		grid.DrawFilter = column
	End Sub

	''' <summary>
	''' Rows without a list object are skipped, and so is every row while m_addingColumns is set.
	''' Each field in the document fills the cell whose column key equals the field name.
	''' </summary>
	Private Sub InitFieldsRow(ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs)
		'  Initialize the row with all the necessary items queried from the Assembly content
		If e.Row.ListObject Is Nothing Then
			Exit Sub
		End If

		If m_addingColumns Then
			Exit Sub
		End If

		Dim BenchmarkDoc As clsBenchmarkExtraction.BenchmarkDocument
		Dim strExtractedText As String = String.Empty
		Dim strOriginalText As String = String.Empty
		Dim strExtractedAndOriginalText As String = String.Empty
		Dim strExtractedConfidence As String
		Dim strLocatorTreshold As String
		Dim strExtractedTextHTMLEncoded As String    ' HTML encoded! Expected text extraction result
		Dim strOriginalTextHTMLEncoded As String     ' HTML encoded! Original text known by the user
		Dim cellToolTip As String

		strExtractedConfidence = String.Empty
		strLocatorTreshold = String.Empty
		strExtractedTextHTMLEncoded = String.Empty
		strOriginalTextHTMLEncoded = String.Empty
		cellToolTip = String.Empty

		BenchmarkDoc = TryCast(e.Row.ListObject, clsBenchmarkExtraction.BenchmarkDocument)

		' set cell values for each row
		Dim benchFile As New FileInfo(BenchmarkDoc.Name)
		e.Row.Cells(0).Value = benchFile.Name
		e.Row.Cells(0).ToolTipText = BenchmarkDoc.Name
		e.Row.Cells(1).Value = BenchmarkDoc.className
		e.Row.Cells(1).ToolTipText = BenchmarkDoc.className

		' The "0.00%" format multiplies by 100, so 0.125 shows as "12.50%". The unformatted number
		' goes into Tag for sorting.
		e.Row.Cells(2).Value = BenchmarkDoc.TruePositives.ToString("0.00%")
		e.Row.Cells(2).Tag = BenchmarkDoc.TruePositives
		e.Row.Cells(3).Value = BenchmarkDoc.TrueNegatives.ToString("0.00%")
		e.Row.Cells(3).Tag = BenchmarkDoc.TrueNegatives
		e.Row.Cells(4).Value = BenchmarkDoc.FalseNegatives.ToString("0.00%")
		e.Row.Cells(4).Tag = BenchmarkDoc.FalseNegatives
		e.Row.Cells(5).Value = BenchmarkDoc.FalsePositives.ToString("0.00%")
		e.Row.Cells(5).Tag = BenchmarkDoc.FalsePositives

		For Each BenchmarkField As clsBenchmarkExtraction.BenchmarkDocument.DocumentField In BenchmarkDoc.DocumentFields
            Dim localizationValueList As New Infragistics.Win.ValueList()

			' A value that is empty after trimming is shown as EMPTY_VALUE_SIGN, both in the cell
			' and in its tooltip.
			If BenchmarkField.ExtractedText.Trim.Length > 0 Then
				strExtractedText = BenchmarkField.ExtractedText
			Else
				' For Displaying purposes only
				strExtractedText = clsBenchmarkExtraction.EMPTY_VALUE_SIGN
			End If

			If BenchmarkField.OriginalText.Trim.Length > 0 Then
				strOriginalText = BenchmarkField.OriginalText
			Else
				' For Displaying purposes only
				strOriginalText = clsBenchmarkExtraction.EMPTY_VALUE_SIGN
			End If
			If BenchmarkField.ExtractedConfidence.Trim.Length > 0 Then
				strExtractedConfidence = BenchmarkField.ExtractedConfidence
			Else
				' For Displaying purposes only
				strExtractedConfidence = clsBenchmarkExtraction.EMPTY_VALUE_SIGN
			End If
			If BenchmarkField.LocatorThreshold.Trim.Length > 0 Then
				strLocatorTreshold = BenchmarkField.LocatorThreshold
			Else
				' For Displaying purposes only
				strLocatorTreshold = clsBenchmarkExtraction.EMPTY_VALUE_SIGN
			End If

			' The comparison uses the raw texts, not the display placeholders. A differing field
			' shows the extracted text followed by the original in gray bold brackets. For
			' example, extracted 12 and original 15 give "12 <font color="DimGray"> &nbsp;
			' <b>[</b>15<b>]</b></font>", with both parts HTML-encoded first.
			If Not BenchmarkField.ExtractedText.Equals(BenchmarkField.OriginalText) Then
				strExtractedTextHTMLEncoded = clsBenchmarkExtraction.HTMLEncodeSpecialChars(strExtractedText)
				strOriginalTextHTMLEncoded = clsBenchmarkExtraction.HTMLEncodeSpecialChars(strOriginalText)
				strExtractedAndOriginalText = strExtractedTextHTMLEncoded & "<font color=" & Chr(34) & "DimGray" & Chr(34) & ">" & " &nbsp; <b>[</b>" & strOriginalTextHTMLEncoded & "<b>]</b></font>"
			Else
				strExtractedAndOriginalText = clsBenchmarkExtraction.HTMLEncodeSpecialChars(strExtractedText)
			End If

            ' The cell is found by field name, so a column with that key must already exist. Tag
            ' stores the result type as a Double.
            e.Row.Cells(BenchmarkField.Name).Value = strExtractedAndOriginalText
            e.Row.Cells(BenchmarkField.Name).Tag = CDbl(CType(BenchmarkField.ResType, Integer))

            ' The resource string receives a newline as {0}, then the extracted text, the original
            ' text, the confidence and the locator threshold. These are the display values without
            ' HTML encoding.
            cellToolTip = String.Format(m_ResMgr.GetString("CellToolTip"), Environment.NewLine, strExtractedText, strOriginalText, strExtractedConfidence, strLocatorTreshold)

			If BenchmarkField.ResType = clsBenchmarkExtraction.ResultType.ResultMissing Then
				' For a missing field, the notice is placed in front of the normal tooltip with a
				' blank line between them.
				cellToolTip = String.Format("{0}{1}{2}", m_ResMgr.GetString("FieldIsMissingInTheDocument"), Environment.NewLine & Environment.NewLine, cellToolTip)
			End If

            e.Row.Cells(BenchmarkField.Name).ToolTipText = cellToolTip

			' colorize the cell based on the result
			Select Case BenchmarkField.ResType
				Case clsBenchmarkExtraction.ResultType.ResultTruePositives
					e.Row.Cells(BenchmarkField.Name).Appearance.BackColor = m_LightGreen

				Case clsBenchmarkExtraction.ResultType.ResultTrueNegatives
					e.Row.Cells(BenchmarkField.Name).Appearance.BackColor = m_LightSkyBlue

				Case clsBenchmarkExtraction.ResultType.ResultFalseNegatives
					e.Row.Cells(BenchmarkField.Name).Appearance.BackColor = m_LightYellow

				Case clsBenchmarkExtraction.ResultType.ResultFalsePositives
					e.Row.Cells(BenchmarkField.Name).Appearance.BackColor = m_LightRed

				Case clsBenchmarkExtraction.ResultType.ResultMissing

			End Select

		Next

	End Sub

	''' <summary>
	''' When AddGridColumn returns Nothing, nothing is set. Otherwise the new column gets a header
	''' tooltip and always draws through the shared FormatFieldCellsEditor, which renders the markup
	''' built in InitFieldsRow.
	''' </summary>
	Private Sub AddGridFieldsColumn(ByVal columnName As String)

		Dim newColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn

		newColumn = AddGridColumn(GridFields, columnName)
		If Not newColumn Is Nothing Then
			newColumn.Header.ToolTipText = m_ResMgr.GetString("HeaderToolTip")
			newColumn.CellDisplayStyle = Infragistics.Win.UltraWinGrid.CellDisplayStyle.FullEditorDisplay
			newColumn.EditorControl = FormatFieldCellsEditor

		End If
    End Sub

	''' <summary>
	''' Acts only when the sender is GridFields, switching STATUS to TEXT or TEXT to STATUS and
	''' updating the caption. Any other mode is left unchanged. A re-sort happens only when a column
	''' is already sorted: the custom comparer is reapplied to the first sorted column and the sort
	''' is refreshed.
	''' </summary>
	Private Sub SwitchFieldsGridSortMode(ByVal sender As Object)
		If CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid) Is Me.GridFields Then

			If m_clsBenchmarkExt.CurrentSortFieldsMode = clsBenchmarkExtraction.SortFieldsMode.STATUS Then
                'the main grid is sorted by text
                m_clsBenchmarkExt.CurrentSortFieldsMode = clsBenchmarkExtraction.SortFieldsMode.TEXT
                grpDetails.Text = m_ResMgr.GetString("DetailsSortByTextMode")
			ElseIf m_clsBenchmarkExt.CurrentSortFieldsMode = clsBenchmarkExtraction.SortFieldsMode.TEXT Then
                'the main grid is sorted by status
                m_clsBenchmarkExt.CurrentSortFieldsMode = clsBenchmarkExtraction.SortFieldsMode.STATUS
                grpDetails.Text = m_ResMgr.GetString("DetailsSortByStatusMode")
			End If

            If CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).DisplayLayout.Bands(0).SortedColumns.Count > 0 Then

                ' apply sorting to the first band    
                ApplyColumnCustomComparer(CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid), CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).DisplayLayout.Bands(0).SortedColumns(0))

                RefreshSorting(CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid))
            End If
		End If
	End Sub

#End Region
End Class
