Option Strict Off
Option Explicit On

Partial Class frmAutoOptSettings
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutoOptSettings))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton
        Me.btnOk = New Infragistics.Win.Misc.UltraButton
        Me.Frame2 = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtMaxFeaturesStep = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMinFeatureLenStep = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMaxFeatureLenStep = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMinClassEntrStep = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMinFeatureFreqStep = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.chkMaxFeatures = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkMinFeatureLen = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkMaxFeatureLen = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseWords = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseFuzzyMatch = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkMinClassEntropy = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.txtMaxFeaturesStart = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMinFeatureLenStart = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMaxFeatureLenStart = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMinClassEntrStart = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMaxFeaturesEnd = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMinFeatureLenEnd = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMaxFeatureLenEnd = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMinClassEntrEnd = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMinFeatureFreqEnd = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMinFeatureFreqStart = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.chkMinFeatureFreq = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        CType(Me.Frame2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        CType(Me.txtMaxFeaturesStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinFeatureLenStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaxFeatureLenStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinClassEntrStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinFeatureFreqStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaxFeaturesStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinFeatureLenStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaxFeatureLenStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinClassEntrStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaxFeaturesEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinFeatureLenEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaxFeatureLenEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinClassEntrEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinFeatureFreqEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinFeatureFreqStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Name = "btnCancel"
        '
        'btnOk
        '
        Me.btnOk.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnOk.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOk.Name = "btnOk"
        '
        'Frame2
        '
        Me.Frame2.BackColorInternal = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.txtMaxFeaturesStep)
        Me.Frame2.Controls.Add(Me.txtMinFeatureLenStep)
        Me.Frame2.Controls.Add(Me.txtMaxFeatureLenStep)
        Me.Frame2.Controls.Add(Me.txtMinClassEntrStep)
        Me.Frame2.Controls.Add(Me.txtMinFeatureFreqStep)
        Me.Frame2.Controls.Add(Me.chkMaxFeatures)
        Me.Frame2.Controls.Add(Me.chkMinFeatureLen)
        Me.Frame2.Controls.Add(Me.chkMaxFeatureLen)
        Me.Frame2.Controls.Add(Me.chkUseWords)
        Me.Frame2.Controls.Add(Me.chkUseFuzzyMatch)
        Me.Frame2.Controls.Add(Me.chkMinClassEntropy)
        Me.Frame2.Controls.Add(Me.txtMaxFeaturesStart)
        Me.Frame2.Controls.Add(Me.txtMinFeatureLenStart)
        Me.Frame2.Controls.Add(Me.txtMaxFeatureLenStart)
        Me.Frame2.Controls.Add(Me.txtMinClassEntrStart)
        Me.Frame2.Controls.Add(Me.txtMaxFeaturesEnd)
        Me.Frame2.Controls.Add(Me.txtMinFeatureLenEnd)
        Me.Frame2.Controls.Add(Me.txtMaxFeatureLenEnd)
        Me.Frame2.Controls.Add(Me.txtMinClassEntrEnd)
        Me.Frame2.Controls.Add(Me.txtMinFeatureFreqEnd)
        Me.Frame2.Controls.Add(Me.txtMinFeatureFreqStart)
        Me.Frame2.Controls.Add(Me.chkMinFeatureFreq)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.Frame2, "Frame2")
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Name = "Frame2"
        Me.Frame2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'txtMaxFeaturesStep
        '
        Me.txtMaxFeaturesStep.AcceptsReturn = True
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxFeaturesStep.Appearance = Appearance1
        resources.ApplyResources(Me.txtMaxFeaturesStep, "txtMaxFeaturesStep")
        Me.txtMaxFeaturesStep.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxFeaturesStep.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxFeaturesStep.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxFeaturesStep.MaxLength = 0
        Me.txtMaxFeaturesStep.Name = "txtMaxFeaturesStep"
        '
        'txtMinFeatureLenStep
        '
        Me.txtMinFeatureLenStep.AcceptsReturn = True
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinFeatureLenStep.Appearance = Appearance2
        resources.ApplyResources(Me.txtMinFeatureLenStep, "txtMinFeatureLenStep")
        Me.txtMinFeatureLenStep.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinFeatureLenStep.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinFeatureLenStep.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinFeatureLenStep.MaxLength = 0
        Me.txtMinFeatureLenStep.Name = "txtMinFeatureLenStep"
        '
        'txtMaxFeatureLenStep
        '
        Me.txtMaxFeatureLenStep.AcceptsReturn = True
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxFeatureLenStep.Appearance = Appearance3
        resources.ApplyResources(Me.txtMaxFeatureLenStep, "txtMaxFeatureLenStep")
        Me.txtMaxFeatureLenStep.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxFeatureLenStep.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxFeatureLenStep.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxFeatureLenStep.MaxLength = 0
        Me.txtMaxFeatureLenStep.Name = "txtMaxFeatureLenStep"
        '
        'txtMinClassEntrStep
        '
        Me.txtMinClassEntrStep.AcceptsReturn = True
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinClassEntrStep.Appearance = Appearance4
        resources.ApplyResources(Me.txtMinClassEntrStep, "txtMinClassEntrStep")
        Me.txtMinClassEntrStep.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinClassEntrStep.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinClassEntrStep.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinClassEntrStep.MaxLength = 0
        Me.txtMinClassEntrStep.Name = "txtMinClassEntrStep"
        '
        'txtMinFeatureFreqStep
        '
        Me.txtMinFeatureFreqStep.AcceptsReturn = True
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinFeatureFreqStep.Appearance = Appearance5
        resources.ApplyResources(Me.txtMinFeatureFreqStep, "txtMinFeatureFreqStep")
        Me.txtMinFeatureFreqStep.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinFeatureFreqStep.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinFeatureFreqStep.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinFeatureFreqStep.MaxLength = 0
        Me.txtMinFeatureFreqStep.Name = "txtMinFeatureFreqStep"
        '
        'chkMaxFeatures
        '
        Me.chkMaxFeatures.BackColor = System.Drawing.Color.Transparent
        Me.chkMaxFeatures.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkMaxFeatures.Checked = True
        Me.chkMaxFeatures.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMaxFeatures.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkMaxFeatures, "chkMaxFeatures")
        Me.chkMaxFeatures.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMaxFeatures.Name = "chkMaxFeatures"
        '
        'chkMinFeatureLen
        '
        Me.chkMinFeatureLen.BackColor = System.Drawing.Color.Transparent
        Me.chkMinFeatureLen.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkMinFeatureLen.Checked = True
        Me.chkMinFeatureLen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMinFeatureLen.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkMinFeatureLen, "chkMinFeatureLen")
        Me.chkMinFeatureLen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMinFeatureLen.Name = "chkMinFeatureLen"
        '
        'chkMaxFeatureLen
        '
        Me.chkMaxFeatureLen.BackColor = System.Drawing.Color.Transparent
        Me.chkMaxFeatureLen.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkMaxFeatureLen.Checked = True
        Me.chkMaxFeatureLen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMaxFeatureLen.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkMaxFeatureLen, "chkMaxFeatureLen")
        Me.chkMaxFeatureLen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMaxFeatureLen.Name = "chkMaxFeatureLen"
        '
        'chkUseWords
        '
        Me.chkUseWords.BackColor = System.Drawing.Color.Transparent
        Me.chkUseWords.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseWords.Checked = True
        Me.chkUseWords.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseWords.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkUseWords, "chkUseWords")
        Me.chkUseWords.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseWords.Name = "chkUseWords"
        '
        'chkUseFuzzyMatch
        '
        Me.chkUseFuzzyMatch.BackColor = System.Drawing.Color.Transparent
        Me.chkUseFuzzyMatch.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseFuzzyMatch.Checked = True
        Me.chkUseFuzzyMatch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseFuzzyMatch.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkUseFuzzyMatch, "chkUseFuzzyMatch")
        Me.chkUseFuzzyMatch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseFuzzyMatch.Name = "chkUseFuzzyMatch"
        '
        'chkMinClassEntropy
        '
        Me.chkMinClassEntropy.BackColor = System.Drawing.Color.Transparent
        Me.chkMinClassEntropy.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkMinClassEntropy.Checked = True
        Me.chkMinClassEntropy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMinClassEntropy.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkMinClassEntropy, "chkMinClassEntropy")
        Me.chkMinClassEntropy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMinClassEntropy.Name = "chkMinClassEntropy"
        '
        'txtMaxFeaturesStart
        '
        Me.txtMaxFeaturesStart.AcceptsReturn = True
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxFeaturesStart.Appearance = Appearance6
        resources.ApplyResources(Me.txtMaxFeaturesStart, "txtMaxFeaturesStart")
        Me.txtMaxFeaturesStart.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxFeaturesStart.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxFeaturesStart.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxFeaturesStart.MaxLength = 0
        Me.txtMaxFeaturesStart.Name = "txtMaxFeaturesStart"
        '
        'txtMinFeatureLenStart
        '
        Me.txtMinFeatureLenStart.AcceptsReturn = True
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinFeatureLenStart.Appearance = Appearance7
        resources.ApplyResources(Me.txtMinFeatureLenStart, "txtMinFeatureLenStart")
        Me.txtMinFeatureLenStart.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinFeatureLenStart.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinFeatureLenStart.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinFeatureLenStart.MaxLength = 0
        Me.txtMinFeatureLenStart.Name = "txtMinFeatureLenStart"
        '
        'txtMaxFeatureLenStart
        '
        Me.txtMaxFeatureLenStart.AcceptsReturn = True
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxFeatureLenStart.Appearance = Appearance8
        resources.ApplyResources(Me.txtMaxFeatureLenStart, "txtMaxFeatureLenStart")
        Me.txtMaxFeatureLenStart.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxFeatureLenStart.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxFeatureLenStart.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxFeatureLenStart.MaxLength = 0
        Me.txtMaxFeatureLenStart.Name = "txtMaxFeatureLenStart"
        '
        'txtMinClassEntrStart
        '
        Me.txtMinClassEntrStart.AcceptsReturn = True
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinClassEntrStart.Appearance = Appearance9
        resources.ApplyResources(Me.txtMinClassEntrStart, "txtMinClassEntrStart")
        Me.txtMinClassEntrStart.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinClassEntrStart.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinClassEntrStart.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinClassEntrStart.MaxLength = 0
        Me.txtMinClassEntrStart.Name = "txtMinClassEntrStart"
        '
        'txtMaxFeaturesEnd
        '
        Me.txtMaxFeaturesEnd.AcceptsReturn = True
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxFeaturesEnd.Appearance = Appearance10
        resources.ApplyResources(Me.txtMaxFeaturesEnd, "txtMaxFeaturesEnd")
        Me.txtMaxFeaturesEnd.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxFeaturesEnd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxFeaturesEnd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxFeaturesEnd.MaxLength = 0
        Me.txtMaxFeaturesEnd.Name = "txtMaxFeaturesEnd"
        '
        'txtMinFeatureLenEnd
        '
        Me.txtMinFeatureLenEnd.AcceptsReturn = True
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinFeatureLenEnd.Appearance = Appearance11
        resources.ApplyResources(Me.txtMinFeatureLenEnd, "txtMinFeatureLenEnd")
        Me.txtMinFeatureLenEnd.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinFeatureLenEnd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinFeatureLenEnd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinFeatureLenEnd.MaxLength = 0
        Me.txtMinFeatureLenEnd.Name = "txtMinFeatureLenEnd"
        '
        'txtMaxFeatureLenEnd
        '
        Me.txtMaxFeatureLenEnd.AcceptsReturn = True
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxFeatureLenEnd.Appearance = Appearance12
        resources.ApplyResources(Me.txtMaxFeatureLenEnd, "txtMaxFeatureLenEnd")
        Me.txtMaxFeatureLenEnd.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxFeatureLenEnd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxFeatureLenEnd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxFeatureLenEnd.MaxLength = 0
        Me.txtMaxFeatureLenEnd.Name = "txtMaxFeatureLenEnd"
        '
        'txtMinClassEntrEnd
        '
        Me.txtMinClassEntrEnd.AcceptsReturn = True
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinClassEntrEnd.Appearance = Appearance13
        resources.ApplyResources(Me.txtMinClassEntrEnd, "txtMinClassEntrEnd")
        Me.txtMinClassEntrEnd.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinClassEntrEnd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinClassEntrEnd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinClassEntrEnd.MaxLength = 0
        Me.txtMinClassEntrEnd.Name = "txtMinClassEntrEnd"
        '
        'txtMinFeatureFreqEnd
        '
        Me.txtMinFeatureFreqEnd.AcceptsReturn = True
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinFeatureFreqEnd.Appearance = Appearance14
        resources.ApplyResources(Me.txtMinFeatureFreqEnd, "txtMinFeatureFreqEnd")
        Me.txtMinFeatureFreqEnd.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinFeatureFreqEnd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinFeatureFreqEnd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinFeatureFreqEnd.MaxLength = 0
        Me.txtMinFeatureFreqEnd.Name = "txtMinFeatureFreqEnd"
        '
        'txtMinFeatureFreqStart
        '
        Me.txtMinFeatureFreqStart.AcceptsReturn = True
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinFeatureFreqStart.Appearance = Appearance15
        resources.ApplyResources(Me.txtMinFeatureFreqStart, "txtMinFeatureFreqStart")
        Me.txtMinFeatureFreqStart.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinFeatureFreqStart.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinFeatureFreqStart.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinFeatureFreqStart.MaxLength = 0
        Me.txtMinFeatureFreqStart.Name = "txtMinFeatureFreqStart"
        '
        'chkMinFeatureFreq
        '
        Me.chkMinFeatureFreq.BackColor = System.Drawing.Color.Transparent
        Me.chkMinFeatureFreq.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkMinFeatureFreq.Checked = True
        Me.chkMinFeatureFreq.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMinFeatureFreq.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkMinFeatureFreq, "chkMinFeatureFreq")
        Me.chkMinFeatureFreq.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMinFeatureFreq.Name = "chkMinFeatureFreq"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
        '
        'btnHelp
        '
        Appearance16.Image = resources.GetObject("Appearance16.Image")
        Me.btnHelp.Appearance = Appearance16
        Me.btnHelp.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Name = "btnHelp"
        '
        'frmAutoOptSettings
        '
        Me.AcceptButton = Me.btnOk
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.Frame2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAutoOptSettings"
        Me.ShowInTaskbar = False
        CType(Me.Frame2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        CType(Me.txtMaxFeaturesStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinFeatureLenStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaxFeatureLenStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinClassEntrStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinFeatureFreqStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaxFeaturesStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinFeatureLenStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaxFeatureLenStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinClassEntrStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaxFeaturesEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinFeatureLenEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaxFeatureLenEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinClassEntrEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinFeatureFreqEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinFeatureFreqStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

	End Sub
	Public WithEvents btnOk As Infragistics.Win.Misc.UltraButton
	Public WithEvents txtMaxFeaturesStep As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents txtMinFeatureLenStep As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents txtMaxFeatureLenStep As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents txtMinClassEntrStep As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents txtMinFeatureFreqStep As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents chkMaxFeatures As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Public WithEvents chkMinFeatureLen As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Public WithEvents chkMaxFeatureLen As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Public WithEvents chkUseWords As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Public WithEvents chkUseFuzzyMatch As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Public WithEvents chkMinClassEntropy As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Public WithEvents txtMaxFeaturesStart As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents txtMinFeatureLenStart As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents txtMaxFeatureLenStart As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents txtMinClassEntrStart As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents txtMaxFeaturesEnd As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents txtMinFeatureLenEnd As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents txtMaxFeatureLenEnd As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents txtMinClassEntrEnd As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents txtMinFeatureFreqEnd As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents txtMinFeatureFreqStart As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents chkMinFeatureFreq As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Frame2 As Infragistics.Win.Misc.UltraGroupBox
	Public WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
	Public WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
#End Region 
End Class
