' Searches for classifier settings that give a higher precision on a test set, and lets the user
' keep the best settings or go back to the original ones. DisplayDialog copies the classifier's
' current settings into m_StartParams and shows the form modally. btnStart_Click then tunes one
' parameter at a time: for each one enabled in m_AFParamRange it tries every value in the range
' and keeps the best, and it repeats the whole pass while any pass improved precision. Each test
' goes through TestWithParams, which trains on the train set, classifies the test set and reads
' the error matrix's beta value, and it reuses results already cached in m_TestedParams.
' m_bStopPressed is shared by the search loop, TestWithParams and the project's progress events,
' and the frequent DoEvents calls let a Stop click be handled during long training or
' classification. When the dialog closes, the user chooses whether the classifier gets the best or
' the start settings.
Option Strict Off
Option Explicit On
Imports System.ComponentModel

Friend Class frmAutoOpt
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Localized message strings for this dialog, looked up in the assembly that contains frmMain.
	''' </summary>
	Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.ProjectBuilder.frmAutoOpt_lng", GetType(frmMain).Module.Assembly)
	
	Private m_AFClassifier As Galtarix.Cascade.AFC.CscAFClassifier
	''' <summary>
	''' Declared WithEvents so the project's training and classification progress events reach the
	''' handlers at the end of this class, which update the progress display and cancel work once
	''' Stop is pressed.
	''' </summary>
	Private WithEvents m_Project As Galtarix.Cascade.Project.CscProject
	Private m_TrainSet As Galtarix.Cascade.Project.CscFileDocSet
	Private m_TestSet As Galtarix.Cascade.Project.CscFileDocSet
	Private m_ViewOpt As clsViewOptions
	''' <summary>
	''' m_StartParams holds the classifier settings as they were when the dialog opened, plus their
	''' measured precision once a run has started. m_BestParams stays Nothing until some tested
	''' combination beats the best precision so far, and it keeps its value across runs until the
	''' dialog is closed.
	''' </summary>
	Private m_StartParams As clsAFClsParams
	Private m_BestParams As clsAFClsParams
	''' <summary>
	''' Every parameter object that was fully trained and measured. ParamsExists looks in it so the
	''' same combination is never trained twice on the same test set.
	''' </summary>
	Private m_TestedParams As Collection
	Private m_AFParamRange As clsAFCParamRange
	''' <summary>
	''' m_bStopPressed is set by Stop, Close and closing the form, and it is read by the search
	''' loop, TestWithParams and both progress handlers. m_bRunning keeps the form from closing in
	''' the middle of a run.
	''' </summary>
	Private m_bStopPressed As Boolean
	Private m_bRunning As Boolean
	''' <summary>
	''' Lowest and highest percentage shown so far, used to scale the chart's Y axis. btnStart_Click
	''' resets them to -100 and 200 so that the first value sets both.
	''' </summary>
	Private m_MinVal As Double
	Private m_MaxVal As Double
	''' <summary>
	''' True right after ClearChart, so that the first DisplayPrecision writes into row 1 instead of
	''' moving on to row 2.
	''' </summary>
	Private bChartEmpty As Boolean
	''' <summary>
	''' Label of the test set used by the previous run, either "Train set" or the folder path. A
	''' different label throws away the cached results, because those precisions were measured on
	''' other data.
	''' </summary>
	Private m_LastTestset As String
	
	Private Const nCONTEXTID As Integer = 2 ' Context Help ID
	
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	
	''' <summary>
	''' Passes the shared range object to the settings form. The sweeps in btnStart_Click read their
	''' enable flags, start values, end values and steps from this same object.
	''' </summary>
	Private Sub btnAdvanced_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAdvanced.Click
		Dim frmSettings As frmAutoOptSettings
		frmSettings = New frmAutoOptSettings
		frmSettings.DisplaySettings(m_AFParamRange)
	End Sub
	
	''' <summary>
	''' Stops any run, then asks about applying changes only if a better combination was found. Yes
	''' applies the best settings, No restores the start settings, and Cancel leaves the dialog
	''' open. Clearing m_BestParams afterwards keeps the Closing handler from asking the same
	''' question a second time.
	''' </summary>
	Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
		Dim eRes As System.Windows.Forms.DialogResult
		Dim sMessage As String
		
		m_bStopPressed = True
		
		If m_BestParams Is Nothing = False Then
			sMessage = String.Format(m_oResMgr.GetString("ApplyChanges"), (m_StartParams.m_Precision * 100).ToString("0.000"), (m_BestParams.m_Precision * 100).ToString("0.000"))
			eRes = MessageBox.Show(sMessage, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNoCancel)
			If eRes = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
			If eRes = System.Windows.Forms.DialogResult.Yes Then ApplyParamsToClassifier(m_BestParams)
			If eRes = System.Windows.Forms.DialogResult.No Then ApplyParamsToClassifier(m_StartParams)
			
			m_BestParams = Nothing
		End If
		
		Me.Close()
	End Sub
	
	''' <summary>
	''' Only sets the flag. The run actually ends after the current test returns, or sooner when a
	''' progress event passes the flag on through bCancel.
	''' </summary>
	Private Sub btnStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnStop.Click
		m_bStopPressed = True
		btnStop.Enabled = False
	End Sub
	
	''' <summary>
	''' Blanks the chart but keeps its row count. Each pass deletes row 1 and appends an empty row
	''' at the end, so with 10 rows, ten passes replace every data row. The data cursor then goes
	''' back to row 1, column 1.
	''' </summary>
	Private Sub ClearChart()
		Dim nRowCount As Integer
		Dim nCount As Integer
		
		MSChart1.AutoIncrement = False
		
		nRowCount = MSChart1.RowCount
		For nCount = 0 To nRowCount - 1
			MSChart1.DataGrid.DeleteRows(1, 1)
			MSChart1.DataGrid.InsertRows(nRowCount, 1)
		Next 
		MSChart1.Row = 1
		MSChart1.Column = 1
		
		bChartEmpty = True
	End Sub
	
	''' <summary>
	''' Writes a precision, given as a fraction, as a whole-number percentage into the next chart
	''' row. Once the last row is full, the chart scrolls: row 1 is deleted and a blank row is
	''' appended, so the cursor stays on the last row. The Y axis only ever widens. For example,
	''' 0.873 becomes 87.3, stored as "87". A new maximum of 87.3 is rounded to 87 by CType and sets
	''' the top to 92, and any maximum above 95 sets it to 100. A new minimum of 62.6 rounds to 63
	''' and sets the bottom to 58, and any minimum of 5 or less sets it to 0.
	''' </summary>
	Private Sub DisplayPrecision(ByRef dValue As Double, Optional ByRef Capt As String = "")
		Dim nPercentage As Double
		
		nPercentage = dValue * 100
		
		If MSChart1.Row < MSChart1.RowCount Then
			If bChartEmpty = False Then
				MSChart1.Row = MSChart1.Row + 1
			Else
				bChartEmpty = False
			End If
		Else
			MSChart1.DataGrid.DeleteRows(1, 1)
			MSChart1.DataGrid.InsertRows(MSChart1.RowCount + 1, 1)
		End If
		
		MSChart1.Data = nPercentage.ToString("0.")
		MSChart1.RowLabel = Capt
		
		If nPercentage > m_MaxVal Then
			m_MaxVal = nPercentage
			If m_MaxVal > 95 Then
				MSChart1.Plot.Axis(MSChart20Lib.VtChAxisId.VtChAxisIdY).ValueScale.Maximum = 100
			Else
				MSChart1.Plot.Axis(MSChart20Lib.VtChAxisId.VtChAxisIdY).ValueScale.Maximum = CType(m_MaxVal, Integer) + 5
			End If
		End If
		If nPercentage < m_MinVal Then
			m_MinVal = nPercentage
			If m_MinVal > 5 Then
				MSChart1.Plot.Axis(MSChart20Lib.VtChAxisId.VtChAxisIdY).ValueScale.Minimum = CType(m_MinVal, Integer) - 5
			Else
				MSChart1.Plot.Axis(MSChart20Lib.VtChAxisId.VtChAxisIdY).ValueScale.Minimum = 0
			End If
		End If
	End Sub
	
	''' <summary>
	''' Cancel is kept in a Short here, and the value is turned back into a Boolean at the end. The
	''' close is refused while a run is active. Otherwise, if a better combination exists, the user
	''' gets the same apply question as btnClose, and Cancel keeps the form open.
	''' </summary>
	Private Sub frmAutoOpt_Closing(ByVal eventSender As System.Object, ByVal eventArgs As CancelEventArgs) Handles MyBase.Closing
		Dim Cancel As Short = eventArgs.Cancel
		Dim eRes As System.Windows.Forms.DialogResult
		Dim sMessage As String
		
		If m_bRunning = True Then
			MessageBox.Show(m_oResMgr.GetString("PressStop"), m_IOEM.MsgBoxTitle)
			Cancel = True
		Else
			If m_BestParams Is Nothing = False Then
				sMessage = String.Format(m_oResMgr.GetString("ApplyChanges"), (m_StartParams.m_Precision * 100).ToString("0.000"), (m_BestParams.m_Precision * 100).ToString("0.000"))
				eRes = MessageBox.Show(sMessage, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
				If eRes = System.Windows.Forms.DialogResult.Cancel Then
					Cancel = True
					eventArgs.Cancel = Cancel
					Exit Sub
				End If
				m_bStopPressed = True
				If eRes = System.Windows.Forms.DialogResult.Yes Then ApplyParamsToClassifier(m_BestParams)
				If eRes = System.Windows.Forms.DialogResult.No Then ApplyParamsToClassifier(m_StartParams)
			End If
			
			' Releases the references held by the form. Setting m_Project to Nothing also unhooks
			' its WithEvents handlers.
			m_AFClassifier = Nothing
			m_Project = Nothing
			m_TrainSet = Nothing
			m_TestSet = Nothing
			m_ViewOpt = Nothing
			m_StartParams = Nothing
			m_BestParams = Nothing
			m_TestedParams = Nothing
			m_AFParamRange = Nothing
		End If
		
		eventArgs.Cancel = Cancel
	End Sub
	
	''' <summary>
	''' An empty result means the folder dialog was cancelled, so the current path stays as it is.
	''' </summary>
	Private Sub btnSelTestset_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelTestset.Click
		Dim sPath As String
		
		sPath = BrowseForFolder(m_oResMgr.GetString("SelectTestset"), txtTestsetPath.Text)
		If Len(sPath) > 0 Then
			txtTestsetPath.Text = sPath
		End If
	End Sub
	
	''' <summary>
	''' The only entry point shown here, and it must run before anything else because every handler
	''' uses the fields it fills. The view named in ViewOpt is cast to CscAFClassifier, so a view of
	''' another type makes this call throw. The classifier's seven settings are copied into
	''' m_StartParams so they can be restored later. ShowDialog blocks until the form closes.
	''' </summary>
	Public Sub DisplayDialog(ByRef oParent As System.Windows.Forms.Form, ByRef Proj As Galtarix.Cascade.Project.CscProject, ByRef ViewOpt As clsViewOptions, ByRef TestsetPath As String)
		m_Project = Proj
		m_AFClassifier = CType(m_Project.Views.Item(ViewOpt.ViewName), Galtarix.Cascade.AFC.CscAFClassifier)
		m_TrainSet = ViewOpt.Learnset
		m_ViewOpt = ViewOpt
		
		m_StartParams = New clsAFClsParams
		m_StartParams.m_MaxFeatures = m_AFClassifier.MaxFeatures
		m_StartParams.m_MaxFeatureLen = m_AFClassifier.MaxFeatureLen
		m_StartParams.m_MinFeatureLen = m_AFClassifier.MinFeatureLen
		m_StartParams.m_MinFeatureFreq = m_AFClassifier.MinFreq
		m_StartParams.m_MinClassEntropy = m_AFClassifier.MinClassEntropy
		m_StartParams.m_UseFuzzyStrMatch = m_AFClassifier.UseStrings
		m_StartParams.m_UseWords = m_AFClassifier.WordsBegin
		
		m_TestedParams = New Collection
		m_AFParamRange = New clsAFCParamRange
		
		ClearChart()
		
		Me.ShowInTaskbar = False
		
		Me.ShowDialog(oParent)
		
		
	End Sub
	
	Private Sub DisplayBestValues(ByRef Params As clsAFClsParams)
		lblMaxPrecision.Text = (Params.m_Precision * 100).ToString("0.000") & " %"
	End Sub
	
	''' <summary>
	''' Runs the whole search on the UI thread. The buttons are disabled so that only Stop can be
	''' used until the exit label turns them back on.
	''' </summary>
	Private Sub btnStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnStart.Click
		Dim bUseWordsStart As Boolean
		Dim dMinClassEntropy As Double
		Dim dMinClassEntropyStart As Double
		Dim dMinClassEntropyEnd As Double
		Dim nBestValue As Integer
		Dim nMaxFeatureLenStart As Integer
		Dim nMaxFeatureLenEnd As Integer
		Dim nMinFeatureFreqStart As Integer
		Dim nMinFeatureFreqEnd As Integer
		Dim bParamsFound As Boolean
		Dim BestPrecision As Double
		Dim TestedParams As clsAFClsParams
		Dim dMinClassEntropyStep As Double
		Dim nMaxFeaturesStep As Integer
		Dim nMaxFeatureLenStep As Integer
		Dim nMinFeatureLenStep As Integer
		Dim nMinFeatureFreqStep As Integer
		Dim TestsetPath As String
		Dim sMessage As String
		
		m_bStopPressed = False
		
		btnStart.Enabled = False
		btnStop.Enabled = True
		btnAdvanced.Enabled = False
		btnClose.Enabled = False
		
		m_bRunning = True
		
		ClearChart()
		
		Try
			' The first option measures precision on the train set itself. The other option loads
			' a document set from the chosen folder, using the view's file mask and document type.
			' An empty path shows a message and jumps straight to the exit label.
			If optTestset(0).Checked = True Then
				m_TestSet = m_TrainSet
				TestsetPath = "Train set"
			Else
				If Len(txtTestsetPath.Text) = 0 Then
					MessageBox.Show(m_oResMgr.GetString("SpecifyBaseDir"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK)
					GoTo ExitButtonClick
				End If
				m_TestSet = New Galtarix.Cascade.Project.CscFileDocSet
				m_TestSet.SetPathInfo(txtTestsetPath.Text, m_ViewOpt.ExistingLearnsetFilemask)
				m_TestSet.LoadTrainingSet(m_Project, m_ViewOpt.ClassifierDocType)
				TestsetPath = txtTestsetPath.Text
			End If
			
			' On the first run m_LastTestset is Nothing, which compares equal to an empty string,
			' so the new label differs and the cache is recreated.
			If m_LastTestset <> TestsetPath Then
				m_TestedParams = New Collection
			End If
			m_LastTestset = TestsetPath
			
			StatusBar1.Panels(1).Text = m_oResMgr.GetString("TestOrgSettings")
			
			' Measures the baseline. The baseline's precision is stored in m_StartParams, and it
			' is the value a candidate must beat.
			TestWithParams(m_StartParams)
			' The start settings' precision is the best so far.
			BestPrecision = m_StartParams.m_Precision
			
			' Extreme starting values, so that the baseline point sets both the chart minimum and
			' the chart maximum.
			m_MaxVal = -100
			m_MinVal = 200
			DisplayPrecision(m_StartParams.m_Precision, "org.")
			lblStartPrecision.Text = (m_StartParams.m_Precision * 100).ToString("0.000") & " %"
			
			DisplayBestValues(m_StartParams)
			
			'Verifying if 100%
			If BestPrecision = 1 Then
				MessageBox.Show(m_oResMgr.GetString("OptReached100"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
				GoTo ExitButtonClick
			End If
			
			' The sweeps change TestedParams, which starts as m_StartParams.Clone and not as
			' m_StartParams itself.
			TestedParams = m_StartParams.Clone
			
			' Each block below sweeps one parameter while the others keep their current best
			' values, and then sets that parameter to its best value. That is the value that beat
			' BestPrecision, or the value it had before if nothing did. A later block therefore
			' starts from what the earlier ones found. A candidate only wins if its precision is
			' strictly greater, so a tie never starts another pass.
			Do 
				bParamsFound = False
				If m_AFParamRange.m_bTestMinClassEntropy = True And m_bStopPressed = False Then
					dMinClassEntropyStart = m_AFParamRange.m_MinClassEntropyStart
					dMinClassEntropyEnd = m_AFParamRange.m_MinClassEntropyEnd
					dMinClassEntropy = TestedParams.m_MinClassEntropy
					' After each test, TestedParams is replaced by a clone. The object just
					' measured is then left untouched, both the copy cached by TestWithParams and
					' the one held in m_BestParams. Only this first sweep labels its chart points
					' with the value tested.
					For dMinClassEntropyStep = dMinClassEntropyStart To dMinClassEntropyEnd Step m_AFParamRange.m_MinClassEntropyStep
						TestedParams.m_MinClassEntropy = dMinClassEntropyStep
						sMessage = String.Format(m_oResMgr.GetString("TestMinClassEntropy"), dMinClassEntropyStep.ToString("0.00"))
						StatusBar1.Panels(1).Text = sMessage
						TestWithParams(TestedParams)
						' A stopped test leaves its precision unset, so the loop exits before
						' drawing or comparing it and goes to the exit label after End Try.
						If m_bStopPressed = True Then Exit Do
						DisplayPrecision(TestedParams.m_Precision, dMinClassEntropyStep.ToString("0.0"))
						If TestedParams.m_Precision > BestPrecision Then
							BestPrecision = TestedParams.m_Precision
							dMinClassEntropy = dMinClassEntropyStep
							bParamsFound = True
							m_BestParams = TestedParams
							DisplayBestValues(m_BestParams)
							'Verifying if 100%
							If BestPrecision = 1 Then
								MessageBox.Show(m_oResMgr.GetString("OptReached100"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
								GoTo ExitButtonClick
							End If
						End If
						TestedParams = TestedParams.Clone
					Next 
					' Puts back the winning entropy, or the one from before the sweep, before the
					' next parameter is swept.
					TestedParams.m_MinClassEntropy = dMinClassEntropy
				End If
				If m_AFParamRange.m_bTestMaxFeatures = True And m_bStopPressed = False Then
					nMaxFeatureLenEnd = m_AFParamRange.m_MaxFeaturesEnd
					nMaxFeatureLenStart = m_AFParamRange.m_MaxFeaturesStart
					nBestValue = TestedParams.m_MaxFeatures
					' For example, a start of 100, an end of 500 and a step of 100 test 100, 200,
					' 300, 400 and 500. If 300 is the only value that beats BestPrecision, the
					' sweep ends with m_MaxFeatures set to 300.
					For nMaxFeaturesStep = m_AFParamRange.m_MaxFeaturesStart To m_AFParamRange.m_MaxFeaturesEnd Step m_AFParamRange.m_MaxFeaturesStep
						TestedParams.m_MaxFeatures = nMaxFeaturesStep
						sMessage = String.Format(m_oResMgr.GetString("TestMaxFeatures"), nMaxFeaturesStep.ToString)
						StatusBar1.Panels(1).Text = sMessage
						TestWithParams(TestedParams)
						If m_bStopPressed = True Then Exit Do
						DisplayPrecision(TestedParams.m_Precision)
						If TestedParams.m_Precision > BestPrecision Then
							BestPrecision = TestedParams.m_Precision
							nBestValue = nMaxFeaturesStep
							bParamsFound = True
							m_BestParams = TestedParams
							DisplayBestValues(m_BestParams)
							
							'Verifying if 100%
							If BestPrecision = 1 Then
								MessageBox.Show(m_oResMgr.GetString("OptReached100"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
								GoTo ExitButtonClick
							End If
							
						End If
						TestedParams = TestedParams.Clone
					Next 
					TestedParams.m_MaxFeatures = nBestValue
				End If
				If m_AFParamRange.m_bTestMinFeatureLen = True And m_bStopPressed = False Then
					nMaxFeatureLenEnd = m_AFParamRange.m_MinFeatureLenEnd
					nMaxFeatureLenStart = m_AFParamRange.m_MinFeatureLenStart
					' nBestValue here holds the best MinFeatureLen; it is reused the same way
					' for MaxFeatureLen and MinFeatureFreq.
					nBestValue = TestedParams.m_MinFeatureLen
					For nMinFeatureLenStep = m_AFParamRange.m_MinFeatureLenStart To m_AFParamRange.m_MinFeatureLenEnd Step m_AFParamRange.m_MinFeatureLenStep
						TestedParams.m_MinFeatureLen = nMinFeatureLenStep
						sMessage = String.Format(m_oResMgr.GetString("TestMinFeatureLen"), nMinFeatureLenStep.ToString)
						StatusBar1.Panels(1).Text = sMessage
						TestWithParams(TestedParams)
						If m_bStopPressed = True Then Exit Do
						DisplayPrecision(TestedParams.m_Precision)
						If TestedParams.m_Precision > BestPrecision Then
							BestPrecision = TestedParams.m_Precision
							nBestValue = nMinFeatureLenStep
							bParamsFound = True
							m_BestParams = TestedParams
							DisplayBestValues(m_BestParams)
							
							'Verifying if 100%
							If BestPrecision = 1 Then
								MessageBox.Show(m_oResMgr.GetString("OptReached100"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
								GoTo ExitButtonClick
							End If
						End If
						TestedParams = TestedParams.Clone
					Next 
					TestedParams.m_MinFeatureLen = nBestValue
				End If
				If m_AFParamRange.m_bTestMaxFeatureLen = True And m_bStopPressed = False Then
					nMaxFeatureLenEnd = m_AFParamRange.m_MaxFeatureLenEnd
					nMaxFeatureLenStart = m_AFParamRange.m_MaxFeatureLenStart
					nBestValue = TestedParams.m_MaxFeatureLen
					For nMaxFeatureLenStep = m_AFParamRange.m_MaxFeatureLenStart To m_AFParamRange.m_MaxFeatureLenEnd Step m_AFParamRange.m_MaxFeatureLenStep
						TestedParams.m_MaxFeatureLen = nMaxFeatureLenStep
						sMessage = String.Format(m_oResMgr.GetString("TestMaxFeatureLen"), nMaxFeatureLenStep.ToString)
						StatusBar1.Panels(1).Text = sMessage
						TestWithParams(TestedParams)
						If m_bStopPressed = True Then Exit Do
						DisplayPrecision(TestedParams.m_Precision)
						If TestedParams.m_Precision > BestPrecision Then
							BestPrecision = TestedParams.m_Precision
							nBestValue = nMaxFeatureLenStep
							bParamsFound = True
							m_BestParams = TestedParams
							DisplayBestValues(m_BestParams)
							
							'Verifying if 100%
							If BestPrecision = 1 Then
								MessageBox.Show(m_oResMgr.GetString("OptReached100"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
								GoTo ExitButtonClick
							End If
						End If
						TestedParams = TestedParams.Clone
					Next 
					TestedParams.m_MaxFeatureLen = nBestValue
				End If
				If m_AFParamRange.m_bTestMinFeatureFreq = True And m_bStopPressed = False Then
					nMinFeatureFreqEnd = m_AFParamRange.m_MinFeatureFreqEnd
					nMinFeatureFreqStart = m_AFParamRange.m_MinFeatureFreqStart
					nBestValue = TestedParams.m_MinFeatureFreq
					For nMinFeatureFreqStep = m_AFParamRange.m_MinFeatureFreqStart To m_AFParamRange.m_MinFeatureFreqEnd Step m_AFParamRange.m_MinFeatureFreqStep
						TestedParams.m_MinFeatureFreq = nMinFeatureFreqStep
						sMessage = String.Format(m_oResMgr.GetString("TestMinFrequency"), nMinFeatureFreqStep.ToString)
						StatusBar1.Panels(1).Text = sMessage
						TestWithParams(TestedParams)
						If m_bStopPressed = True Then Exit Do
						DisplayPrecision(TestedParams.m_Precision)
						If TestedParams.m_Precision > BestPrecision Then
							BestPrecision = TestedParams.m_Precision
							nBestValue = nMinFeatureFreqStep
							bParamsFound = True
							m_BestParams = TestedParams
							DisplayBestValues(m_BestParams)
							
							'Verifying if 100%
							If BestPrecision = 1 Then
								MessageBox.Show(m_oResMgr.GetString("OptReached100"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
								GoTo ExitButtonClick
							End If
						End If
						
						TestedParams = TestedParams.Clone
					Next 
					TestedParams.m_MinFeatureFreq = nBestValue
				End If
				' Boolean settings are tested as False and then True. bUseWordsStart starts as the
				' current value and ends as the winner, or stays unchanged if neither value beats
				' BestPrecision.
				If m_AFParamRange.m_bTestUseWords = True And m_bStopPressed = False Then
					bUseWordsStart = TestedParams.m_UseWords
					TestedParams.m_UseWords = False
					StatusBar1.Panels(1).Text = m_oResMgr.GetString("UseWordStartFALSE")
					TestWithParams(TestedParams)
					If m_bStopPressed = True Then Exit Do
					DisplayPrecision(TestedParams.m_Precision)
					If TestedParams.m_Precision > BestPrecision Then
						BestPrecision = TestedParams.m_Precision
						bUseWordsStart = False
						bParamsFound = True
						m_BestParams = TestedParams
						DisplayBestValues(m_BestParams)
						
						'Verifying if 100%
						If BestPrecision = 1 Then
							MessageBox.Show(m_oResMgr.GetString("OptReached100"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
							GoTo ExitButtonClick
						End If
					End If
					TestedParams = TestedParams.Clone
					
					TestedParams.m_UseWords = True
					StatusBar1.Panels(1).Text = m_oResMgr.GetString("UseWordStartTRUE")
					TestWithParams(TestedParams)
					If m_bStopPressed = True Then Exit Do
					DisplayPrecision(TestedParams.m_Precision)
					If TestedParams.m_Precision > BestPrecision Then
						BestPrecision = TestedParams.m_Precision
						bUseWordsStart = True
						bParamsFound = True
						m_BestParams = TestedParams
						DisplayBestValues(m_BestParams)
						
						'Verifying if 100%
						If BestPrecision = 1 Then
							MessageBox.Show(m_oResMgr.GetString("OptReached100"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
							GoTo ExitButtonClick
						End If
					End If
					TestedParams = TestedParams.Clone
					TestedParams.m_UseWords = bUseWordsStart
				End If
				' bUseWordsStart is reused here to hold the fuzzy-match setting, following the
				' same False-then-True pattern.
				If m_AFParamRange.m_bTestFuzzyStringMatch = True And m_bStopPressed = False Then
					bUseWordsStart = TestedParams.m_UseFuzzyStrMatch
					TestedParams.m_UseFuzzyStrMatch = False
					StatusBar1.Panels(1).Text = m_oResMgr.GetString("UseFuzzyMatchFALSE")
					TestWithParams(TestedParams)
					If m_bStopPressed = True Then Exit Do
					DisplayPrecision(TestedParams.m_Precision)
					If TestedParams.m_Precision > BestPrecision Then
						BestPrecision = TestedParams.m_Precision
						bUseWordsStart = False
						bParamsFound = True
						m_BestParams = TestedParams
						DisplayBestValues(m_BestParams)
						
						'Verifying if 100%
						If BestPrecision = 1 Then
							MessageBox.Show(m_oResMgr.GetString("OptReached100"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
							GoTo ExitButtonClick
						End If
					End If
					TestedParams = TestedParams.Clone
					TestedParams.m_UseFuzzyStrMatch = True
					StatusBar1.Panels(1).Text = m_oResMgr.GetString("UseFuzzyMatchTRUE")
					TestWithParams(TestedParams)
					If m_bStopPressed = True Then Exit Do
					DisplayPrecision(TestedParams.m_Precision)
					If TestedParams.m_Precision > BestPrecision Then
						BestPrecision = TestedParams.m_Precision
						bUseWordsStart = True
						bParamsFound = True
						m_BestParams = TestedParams
						DisplayBestValues(m_BestParams)
						
						'Verifying if 100%
						If BestPrecision = 1 Then
							MessageBox.Show(m_oResMgr.GetString("OptReached100"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
							GoTo ExitButtonClick
						End If
					End If
					TestedParams = TestedParams.Clone
					TestedParams.m_UseFuzzyStrMatch = bUseWordsStart
				End If
			Loop Until bParamsFound = False Or m_bStopPressed = True

		Catch eX As Exception
			' An error anywhere in the run resets the cursor, shows the error dialog and then
			' falls through to the exit label.
			Me.Cursor = Cursors.Default

			Galtarix.Shared.dlgErrorMessage.ShowErrorEx(eX, "", "", False)

		End Try

' Reached after a normal finish, Stop, a 100% result, a missing path or an error. The classifier
' still holds the settings of the last test. If nothing better was found, the start settings are
' applied again. If something was found, the classifier keeps the last-tested settings until the
' close question decides.
ExitButtonClick: 
		btnStart.Enabled = True
		btnStop.Enabled = False
		btnAdvanced.Enabled = True
		btnClose.Enabled = True
		
		StatusBar1.Panels(1).Text = ""
		StatusBar1.Panels(2).Text = ""
		
		If m_BestParams Is Nothing Then ApplyParamsToClassifier(m_StartParams)
		
		m_bRunning = False
	End Sub
	
	''' <summary>
	''' Linear search through the cache using IsEqual. On a match it returns True and passes back
	''' the stored precision through OrgPrecision.
	''' </summary>
	Private Function ParamsExists(ByRef TestParams As clsAFClsParams, ByRef OrgPrecision As Double) As Boolean
		Dim objParams As clsAFClsParams
		
		For	Each objParams In m_TestedParams
			If objParams.IsEqual(TestParams) = True Then
				ParamsExists = True
				OrgPrecision = objParams.m_Precision
				Exit Function
			End If
		Next 
		ParamsExists = False
	End Function
	
	''' <summary>
	''' Copies all seven settings onto the live classifier, the reverse of the copy made in
	''' DisplayDialog. Fuzzy matching maps to UseStrings and word use maps to WordsBegin.
	''' </summary>
	Private Sub ApplyParamsToClassifier(ByRef TestParams As clsAFClsParams)
		m_AFClassifier.MaxFeatures = TestParams.m_MaxFeatures
		m_AFClassifier.MaxFeatureLen = TestParams.m_MaxFeatureLen
		m_AFClassifier.MinFeatureLen = TestParams.m_MinFeatureLen
		m_AFClassifier.MinFreq = TestParams.m_MinFeatureFreq
		m_AFClassifier.MinClassEntropy = TestParams.m_MinClassEntropy
		m_AFClassifier.UseStrings = TestParams.m_UseFuzzyStrMatch
		m_AFClassifier.WordsBegin = TestParams.m_UseWords
	End Sub
	
	''' <summary>
	''' Fills in TestParams.m_Precision. A cache hit copies the stored value without training.
	''' Otherwise the parameters are applied, the model is trained and the test set classified, and
	''' the error matrix's BetaValue becomes the precision. A stop after training or after
	''' classifying returns early, leaving the precision unset and the object out of the cache. Only
	''' complete measurements are cached.
	''' </summary>
	Private Sub TestWithParams(ByRef TestParams As clsAFClsParams)
		Dim OrgPrecision As Double
		
		Try
			If ParamsExists(TestParams, OrgPrecision) = True Then
				TestParams.m_Precision = OrgPrecision
				Exit Sub
			End If
			
			ApplyParamsToClassifier(TestParams)
			
			' DoEvents before each long call lets pending clicks such as Stop, and repaints, be
			' handled.
			System.Windows.Forms.Application.DoEvents()
			m_Project.TrainDocSet(m_TrainSet, m_ViewOpt.ViewName)
			If m_bStopPressed = True Then
				Exit Sub
			End If
			
			System.Windows.Forms.Application.DoEvents()
			m_Project.ClassifyDocSet(m_TestSet)
			If m_bStopPressed = True Then
				Exit Sub
			End If
			
			System.Windows.Forms.Application.DoEvents()
			CscErrorMatrix1.Calculate(m_Project, m_TestSet.RootDoc)
			TestParams.m_Precision = CscErrorMatrix1.BetaValue
			
			StatusBar1.Panels(0).Text = String.Format(m_oResMgr.GetString("LastPrecision"), (TestParams.m_Precision * 100).ToString("0.000"))
			
			m_TestedParams.Add(TestParams)
		Catch eX As Exception
			' These two error numbers return without any message. Every other error resets the
			' cursor and shows the error dialog. In both cases the precision is left unset and
			' nothing is cached.
			If Err.Number = -2147479532 Or Err.Number = -2147479531 Then
				'Err.number should be catched in lower levels
				Exit Sub
			End If
			Me.Cursor = Cursors.Default
			Galtarix.Shared.dlgErrorMessage.ShowErrorEx(eX, "", "", False)
			
		End Try
	End Sub
	
	''' <summary>
	''' On Error Resume Next keeps a progress-display error from breaking classification. A MaxCount
	''' of 0 is shown as a range of 1, and Value is set to 0 first so it never exceeds the new
	''' Maximum. The panel shows a count such as "12/40". Setting bCancel passes a pressed Stop on
	''' to the project.
	''' </summary>
	Private Sub m_Project_ClassifyingDocument(ByVal DocCount As Integer, ByVal MaxCount As Integer, ByVal StateMsg As String, ByRef bCancel As Boolean) Handles m_Project.ClassifyingDocument
		On Error Resume Next
		
		If MaxCount = 0 Then
			MaxCount = 1
			ProgressBar1.Value = 0
		End If
		ProgressBar1.Maximum = MaxCount
		ProgressBar1.Value = DocCount
		
		StatusBar1.Panels(2).Text = DocCount & "/" & MaxCount
		
		If m_bStopPressed = True Then
			bCancel = True
		End If
		
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Clears the document count once classification has finished.
	''' </summary>
	Private Sub m_Project_ClassifyingDone() Handles m_Project.ClassifyingDone
		StatusBar1.Panels(2).Text = ""
	End Sub
	
	''' <summary>
	''' These start and done handlers only pump the message queue so the form repaints between
	''' phases.
	''' </summary>
	Private Sub m_Project_ClassifyingStarted() Handles m_Project.ClassifyingStarted
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Same progress and cancel logic as the classification handler, but for training documents and
	''' without On Error Resume Next.
	''' </summary>
	Private Sub m_Project_TrainingDocument(ByVal DocCount As Integer, ByVal MaxCount As Integer, ByVal StateMsg As String, ByRef bCancel As Boolean) Handles m_Project.TrainingDocument
		If MaxCount = 0 Then
			MaxCount = 1
			ProgressBar1.Value = 0
		End If
		ProgressBar1.Maximum = MaxCount
		ProgressBar1.Value = DocCount
		
		StatusBar1.Panels(2).Text = DocCount & "/" & MaxCount
		If m_bStopPressed = True Then
			bCancel = True
		End If
		
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub m_Project_TrainingDone() Handles m_Project.TrainingDone
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub m_Project_TrainingStarted() Handles m_Project.TrainingStarted
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Returns an empty string when the folder dialog is cancelled, which callers treat as no
	''' selection.
	''' </summary>
	Private Function BrowseForFolder(ByVal Title As String, ByVal StartPath As String) As String
		FolderBrowserDialog1.Description = Title
		FolderBrowserDialog1.SelectedPath = StartPath
		If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
			Return ""
		Else
			Return FolderBrowserDialog1.SelectedPath
		End If
	End Function
	
	''' <summary>
	''' The Help button and the F1 key both open help for this dialog's context ID.
	''' </summary>
	Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
		InternalShowHelp()
	End Sub
	
	Private Sub frmAutoOpt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		If e.KeyCode = Keys.F1 Then
			InternalShowHelp()
		End If
	End Sub
	
	Private Sub InternalShowHelp()
		Galtarix.Shared.modHelp.ShowHelp(0, nCONTEXTID, System.Reflection.Assembly.GetExecutingAssembly, m_IOEM.MsgBoxTitle, "")
	End Sub
End Class
