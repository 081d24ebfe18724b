' Shows a modal dialog for choosing which OCR parameters an automatic optimization run should
' test, and the start, end and step of each tested range. DisplaySettings keeps the passed range
' object, copies its seven test flags into check boxes and its fifteen range values into text
' boxes, then blocks in ShowDialog. OK validates all fifteen boxes, writes the flags and values
' back into that same object and closes, while Cancel closes without writing anything. Help opens
' from either the Help button or F1, both using one fixed help context.
Option Strict Off
Option Explicit On

Imports Galtarix.Cascade.Project2
Friend Class frmAutoOptSettings
	Inherits System.Windows.Forms.Form
		
	'//m_AFClsParamRange holds the OCR parameters to be optimized and the specified
	'// range to test with AFC.
    Private m_AFClsParamRange As clsAFCParamRange
    ''' <summary>
    ''' Help context passed to ShowHelp by both the Help button and the F1 key.
    ''' </summary>
    Private Const nCONTEXTID As Integer = 3

    ''' <summary>
    ''' Must run before OK can be pressed, because btnOk_Click writes into m_AFClsParamRange, which
    ''' is only assigned here.
    ''' </summary>
    Public Sub DisplaySettings(ByRef ParamRange As clsAFCParamRange)
        'Set the m_AFClsParamRange to ParamRange, so we can update
        'the OCR parameters on the fly.
        m_AFClsParamRange = ParamRange
		
		' Each flag maps to one check box: True gives Checked and False gives Unchecked, so no box
		' starts Indeterminate.
		If ParamRange.m_bTestMaxFeatures = True Then
			chkMaxFeatures.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			chkMaxFeatures.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		
		If ParamRange.m_bTestMaxFeatureLen = True Then
			chkMaxFeatureLen.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			chkMaxFeatureLen.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		
		If ParamRange.m_bTestMinFeatureLen = True Then
			chkMinFeatureLen.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			chkMinFeatureLen.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		
		If ParamRange.m_bTestMinFeatureFreq = True Then
			chkMinFeatureFreq.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			chkMinFeatureFreq.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		
		If ParamRange.m_bTestMinClassEntropy = True Then
			chkMinClassEntropy.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			chkMinClassEntropy.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		
		' Word use and fuzzy matching have flags only; no range boxes are shown or saved for them.
		If ParamRange.m_bTestUseWords = True Then
			chkUseWords.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			chkUseWords.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		
		If ParamRange.m_bTestFuzzyStringMatch = True Then
			chkUseFuzzyMatch.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			chkUseFuzzyMatch.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		
		'Maximum Number of Features
        txtMaxFeaturesStart.Text = ParamRange.m_MaxFeaturesStart
        ' Numeric fields go straight into Text; Option Strict Off lets VB convert them to strings
        ' implicitly, in the current culture's number format.
        txtMaxFeaturesEnd.Text = ParamRange.m_MaxFeaturesEnd
        txtMaxFeaturesStep.Text = ParamRange.m_MaxFeaturesStep
		
		'Minimum Feature Length
        txtMinFeatureLenStart.Text = ParamRange.m_MinFeatureLenStart
        txtMinFeatureLenEnd.Text = ParamRange.m_MinFeatureLenEnd
        txtMinFeatureLenStep.Text = ParamRange.m_MinFeatureLenStep
		
		'Max feature Length
        txtMaxFeatureLenStart.Text = ParamRange.m_MaxFeatureLenStart
        txtMaxFeatureLenEnd.Text = ParamRange.m_MaxFeatureLenEnd
        txtMaxFeatureLenStep.Text = ParamRange.m_MaxFeatureLenStep
		
		'Min feature Freqency
        txtMinFeatureFreqStart.Text = ParamRange.m_MinFeatureFreqStart
        txtMinFeatureFreqEnd.Text = ParamRange.m_MinFeatureFreqEnd
        txtMinFeatureFreqStep.Text = ParamRange.m_MinFeatureFreqStep
		
		'Min class entropy
        txtMinClassEntrStart.Text = ParamRange.m_MinClassEntropyStart
        txtMinClassEntrEnd.Text = ParamRange.m_MinClassEntropyEnd
        txtMinClassEntrStep.Text = ParamRange.m_MinClassEntropyStep
		
        ' ShowDialog is modal, so this call returns only after OK or Cancel closes the form; by
        ' then any accepted edits are already in m_AFClsParamRange.
        Me.ShowDialog()
    End Sub
	
    Private Sub btnOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOk.Click
        'Convert every range box first, so bad text throws before anything is written back.
        Dim nCheck As Integer
        Dim dCheck As Double
        ' The results are discarded. CInt accepts fractional text and rounds it, so "3.7" passes
        ' here as 4; only text that cannot convert at all stops the save.
        nCheck = CInt(Me.txtMaxFeaturesStart.Text)
        nCheck = CInt(Me.txtMaxFeaturesEnd.Text)
        nCheck = CInt(Me.txtMaxFeaturesStep.Text)
        nCheck = CInt(Me.txtMinFeatureLenStart.Text)
        nCheck = CInt(Me.txtMinFeatureLenEnd.Text)
        nCheck = CInt(Me.txtMinFeatureLenStep.Text)
        nCheck = CInt(Me.txtMaxFeatureLenStart.Text)
        nCheck = CInt(Me.txtMaxFeatureLenEnd.Text)
        nCheck = CInt(Me.txtMaxFeatureLenStep.Text)
        nCheck = CInt(Me.txtMinFeatureFreqStart.Text)
        nCheck = CInt(Me.txtMinFeatureFreqEnd.Text)
        nCheck = CInt(Me.txtMinFeatureFreqStep.Text)
        ' The entropy boxes use CDbl, so fractional values such as 0.25 are kept as typed; like
        ' CInt, it reads the text in the current culture's number format.
        dCheck = CDbl(Me.txtMinClassEntrStart.Text)
        dCheck = CDbl(Me.txtMinClassEntrEnd.Text)
        dCheck = CDbl(Me.txtMinClassEntrStep.Text)
		
		'Save parameters if required
		'=================================
		If chkMaxFeatures.CheckState = System.Windows.Forms.CheckState.Checked Then
			' Only Checked counts as True; a box left Indeterminate is saved as False.
			m_AFClsParamRange.m_bTestMaxFeatures = True
		Else
			m_AFClsParamRange.m_bTestMaxFeatures = False
		End If
		
		If chkMaxFeatureLen.CheckState = System.Windows.Forms.CheckState.Checked Then
			m_AFClsParamRange.m_bTestMaxFeatureLen = True
		Else
			m_AFClsParamRange.m_bTestMaxFeatureLen = False
		End If
		
		If chkMinFeatureLen.CheckState = System.Windows.Forms.CheckState.Checked Then
			m_AFClsParamRange.m_bTestMinFeatureLen = True
		Else
			m_AFClsParamRange.m_bTestMinFeatureLen = False
		End If
		
		If chkMinFeatureFreq.CheckState = System.Windows.Forms.CheckState.Checked Then
			m_AFClsParamRange.m_bTestMinFeatureFreq = True
		Else
			m_AFClsParamRange.m_bTestMinFeatureFreq = False
		End If
		
		If chkMinClassEntropy.CheckState = System.Windows.Forms.CheckState.Checked Then
			m_AFClsParamRange.m_bTestMinClassEntropy = True
		Else
			m_AFClsParamRange.m_bTestMinClassEntropy = False
		End If
		
		If chkUseWords.CheckState = System.Windows.Forms.CheckState.Checked Then
			m_AFClsParamRange.m_bTestUseWords = True
		Else
			m_AFClsParamRange.m_bTestUseWords = False
		End If
		
		If chkUseFuzzyMatch.CheckState = System.Windows.Forms.CheckState.Checked Then
			m_AFClsParamRange.m_bTestFuzzyStringMatch = True
		Else
			m_AFClsParamRange.m_bTestFuzzyStringMatch = False
		End If
		
		'Maximum Number of Features
        m_AFClsParamRange.m_MaxFeaturesStart = CInt(Me.txtMaxFeaturesStart.Text)
        ' CInt rounds halves to even, so "2.5" is saved as 2. Empty or non-numeric text throws,
        ' which leaves the dialog open; every box is converted at the top, so nothing is written then.
        m_AFClsParamRange.m_MaxFeaturesEnd = CInt(Me.txtMaxFeaturesEnd.Text)
        m_AFClsParamRange.m_MaxFeaturesStep = CInt(Me.txtMaxFeaturesStep.Text)
		
		'Minimum Feature Length
        m_AFClsParamRange.m_MinFeatureLenStart = CInt(Me.txtMinFeatureLenStart.Text)
        m_AFClsParamRange.m_MinFeatureLenEnd = CInt(Me.txtMinFeatureLenEnd.Text)
        m_AFClsParamRange.m_MinFeatureLenStep = CInt(Me.txtMinFeatureLenStep.Text)
		
		'Max feature Length
        m_AFClsParamRange.m_MaxFeatureLenStart = CInt(Me.txtMaxFeatureLenStart.Text)
        m_AFClsParamRange.m_MaxFeatureLenEnd = CInt(Me.txtMaxFeatureLenEnd.Text)
        m_AFClsParamRange.m_MaxFeatureLenStep = CInt(Me.txtMaxFeatureLenStep.Text)
		
		'Min feature Freqency
        m_AFClsParamRange.m_MinFeatureFreqStart = CInt(Me.txtMinFeatureFreqStart.Text)
        m_AFClsParamRange.m_MinFeatureFreqEnd = CInt(Me.txtMinFeatureFreqEnd.Text)
        m_AFClsParamRange.m_MinFeatureFreqStep = CInt(Me.txtMinFeatureFreqStep.Text)
		
		'Min class entropy
        m_AFClsParamRange.m_MinClassEntropyStart = CDbl(Me.txtMinClassEntrStart.Text)
        m_AFClsParamRange.m_MinClassEntropyEnd = CDbl(Me.txtMinClassEntrEnd.Text)
        m_AFClsParamRange.m_MinClassEntropyStep = CDbl(Me.txtMinClassEntrStep.Text)

        ' Close comes after every write, so the ShowDialog call in DisplaySettings returns with
        ' the object fully updated.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing without writing leaves every flag and range in m_AFClsParamRange as DisplaySettings
    ''' found it; edits typed into the boxes are dropped.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Me.Close()

    End Sub

    Private Sub InternalShowHelp()
        ' Passes the executing assembly and m_IOEM's message box title along with nCONTEXTID, so
        ' help for this dialog opens under that context id.
        Galtarix.Shared.modHelp.ShowHelp(0, nCONTEXTID, System.Reflection.Assembly.GetExecutingAssembly(), m_IOEM.MsgBoxTitle, "")
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub frmAutoOptSettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 reaches this handler when the form itself receives the key, or from focused child
        ' controls when KeyPreview is enabled; it opens the same help as btnHelp.
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub
End Class
