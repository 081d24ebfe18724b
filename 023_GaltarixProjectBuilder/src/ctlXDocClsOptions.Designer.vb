<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlXDocClsOptions
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtLayoutMinDist As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLayoutMinConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents tbLayoutMinDist As Galtarix.Shared.TrackBar
    Friend WithEvents tbLayoutMinConf As Galtarix.Shared.TrackBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtContentMinDist As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtContentMinConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents tbContentMinDist As Galtarix.Shared.TrackBar
    Friend WithEvents tbContentMinConf As Galtarix.Shared.TrackBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbDefClass As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents optEvaluation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optContent As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optLayout As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents grpSettings As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpLayout As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpContent As Infragistics.Win.Misc.UltraGroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlXDocClsOptions))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtLayoutMinDist = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtLayoutMinConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.tbLayoutMinDist = New Galtarix.Shared.TrackBar
        Me.tbLayoutMinConf = New Galtarix.Shared.TrackBar
        Me.txtContentMinDist = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtContentMinConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.tbContentMinDist = New Galtarix.Shared.TrackBar
        Me.tbContentMinConf = New Galtarix.Shared.TrackBar
        Me.optEvaluation = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.cmbDefClass = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.optContent = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.optLayout = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.grpSettings = New Infragistics.Win.Misc.UltraGroupBox
        Me.grpLayout = New Infragistics.Win.Misc.UltraGroupBox
        Me.grpContent = New Infragistics.Win.Misc.UltraGroupBox
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.txtLayoutMinDist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLayoutMinConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContentMinDist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContentMinConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEvaluation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDefClass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optContent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSettings.SuspendLayout()
        CType(Me.grpLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLayout.SuspendLayout()
        CType(Me.grpContent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpContent.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtLayoutMinDist
        '
        resources.ApplyResources(Me.txtLayoutMinDist, "txtLayoutMinDist")
        Me.txtLayoutMinDist.MaxLength = 8
        Me.txtLayoutMinDist.Name = "txtLayoutMinDist"
        Me.ToolTip1.SetToolTip(Me.txtLayoutMinDist, resources.GetString("txtLayoutMinDist.ToolTip"))
        '
        'txtLayoutMinConf
        '
        resources.ApplyResources(Me.txtLayoutMinConf, "txtLayoutMinConf")
        Me.txtLayoutMinConf.MaxLength = 8
        Me.txtLayoutMinConf.Name = "txtLayoutMinConf"
        Me.ToolTip1.SetToolTip(Me.txtLayoutMinConf, resources.GetString("txtLayoutMinConf.ToolTip"))
        '
        'tbLayoutMinDist
        '
        resources.ApplyResources(Me.tbLayoutMinDist, "tbLayoutMinDist")
        Me.tbLayoutMinDist.BackColor = System.Drawing.Color.Transparent
        Me.tbLayoutMinDist.LargeChange = 10
        Me.tbLayoutMinDist.Maximum = 100
        Me.tbLayoutMinDist.Name = "tbLayoutMinDist"
        Me.tbLayoutMinDist.TickFrequency = 10
        Me.ToolTip1.SetToolTip(Me.tbLayoutMinDist, resources.GetString("tbLayoutMinDist.ToolTip"))
        '
        'tbLayoutMinConf
        '
        resources.ApplyResources(Me.tbLayoutMinConf, "tbLayoutMinConf")
        Me.tbLayoutMinConf.BackColor = System.Drawing.Color.Transparent
        Me.tbLayoutMinConf.LargeChange = 10
        Me.tbLayoutMinConf.Maximum = 100
        Me.tbLayoutMinConf.Name = "tbLayoutMinConf"
        Me.tbLayoutMinConf.TickFrequency = 10
        Me.ToolTip1.SetToolTip(Me.tbLayoutMinConf, resources.GetString("tbLayoutMinConf.ToolTip"))
        '
        'txtContentMinDist
        '
        resources.ApplyResources(Me.txtContentMinDist, "txtContentMinDist")
        Me.txtContentMinDist.MaxLength = 8
        Me.txtContentMinDist.Name = "txtContentMinDist"
        Me.ToolTip1.SetToolTip(Me.txtContentMinDist, resources.GetString("txtContentMinDist.ToolTip"))
        '
        'txtContentMinConf
        '
        resources.ApplyResources(Me.txtContentMinConf, "txtContentMinConf")
        Me.txtContentMinConf.MaxLength = 8
        Me.txtContentMinConf.Name = "txtContentMinConf"
        Me.ToolTip1.SetToolTip(Me.txtContentMinConf, resources.GetString("txtContentMinConf.ToolTip"))
        '
        'tbContentMinDist
        '
        resources.ApplyResources(Me.tbContentMinDist, "tbContentMinDist")
        Me.tbContentMinDist.BackColor = System.Drawing.Color.Transparent
        Me.tbContentMinDist.LargeChange = 10
        Me.tbContentMinDist.Maximum = 100
        Me.tbContentMinDist.Name = "tbContentMinDist"
        Me.tbContentMinDist.TickFrequency = 10
        Me.ToolTip1.SetToolTip(Me.tbContentMinDist, resources.GetString("tbContentMinDist.ToolTip"))
        '
        'tbContentMinConf
        '
        resources.ApplyResources(Me.tbContentMinConf, "tbContentMinConf")
        Me.tbContentMinConf.BackColor = System.Drawing.Color.Transparent
        Me.tbContentMinConf.LargeChange = 10
        Me.tbContentMinConf.Maximum = 100
        Me.tbContentMinConf.Name = "tbContentMinConf"
        Me.tbContentMinConf.TickFrequency = 10
        Me.ToolTip1.SetToolTip(Me.tbContentMinConf, resources.GetString("tbContentMinConf.ToolTip"))
        '
        'optEvaluation
        '
        resources.ApplyResources(Me.optEvaluation, "optEvaluation")
        Me.optEvaluation.BackColor = System.Drawing.Color.Transparent
        Me.optEvaluation.BackColorInternal = System.Drawing.Color.Transparent
        Me.optEvaluation.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "automatic"
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = "Script"
        resources.ApplyResources(ValueListItem2, "ValueListItem2")
        ValueListItem2.ForceApplyResources = ""
        Me.optEvaluation.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optEvaluation.ItemSpacingVertical = 8
        Me.optEvaluation.Name = "optEvaluation"
        Me.optEvaluation.TextIndentation = 5
        Me.ToolTip1.SetToolTip(Me.optEvaluation, resources.GetString("optEvaluation.ToolTip"))
        Me.optEvaluation.UseFlatMode = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmbDefClass
        '
        resources.ApplyResources(Me.cmbDefClass, "cmbDefClass")
        Me.cmbDefClass.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.ErrorProvider1.SetIconAlignment(Me.cmbDefClass, CType(resources.GetObject("cmbDefClass.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.cmbDefClass.Name = "cmbDefClass"
        Me.cmbDefClass.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.ToolTip1.SetToolTip(Me.cmbDefClass, resources.GetString("cmbDefClass.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Name = "Label5"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Name = "Label4"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Name = "Label6"
        '
        'optContent
        '
        Me.optContent.BackColor = System.Drawing.Color.Transparent
        Me.optContent.BackColorInternal = System.Drawing.Color.Transparent
        Me.optContent.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem3.DataValue = "First"
        resources.ApplyResources(ValueListItem3, "ValueListItem3")
        ValueListItem3.ForceApplyResources = ""
        ValueListItem4.DataValue = "Each"
        resources.ApplyResources(ValueListItem4, "ValueListItem4")
        ValueListItem4.ForceApplyResources = ""
        ValueListItem5.DataValue = "All"
        resources.ApplyResources(ValueListItem5, "ValueListItem5")
        ValueListItem5.ForceApplyResources = ""
        ValueListItem6.DataValue = "No"
        resources.ApplyResources(ValueListItem6, "ValueListItem6")
        ValueListItem6.ForceApplyResources = ""
        Me.optContent.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6})
        Me.optContent.ItemSpacingVertical = 10
        resources.ApplyResources(Me.optContent, "optContent")
        Me.optContent.Name = "optContent"
        Me.optContent.TextIndentation = 4
        Me.optContent.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optLayout
        '
        Me.optLayout.BackColor = System.Drawing.Color.Transparent
        Me.optLayout.BackColorInternal = System.Drawing.Color.Transparent
        Me.optLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem7.DataValue = "First"
        resources.ApplyResources(ValueListItem7, "ValueListItem7")
        ValueListItem7.ForceApplyResources = ""
        ValueListItem8.DataValue = "Each"
        resources.ApplyResources(ValueListItem8, "ValueListItem8")
        ValueListItem8.ForceApplyResources = ""
        ValueListItem9.DataValue = "No"
        resources.ApplyResources(ValueListItem9, "ValueListItem9")
        ValueListItem9.ForceApplyResources = ""
        Me.optLayout.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem7, ValueListItem8, ValueListItem9})
        Me.optLayout.ItemSpacingVertical = 10
        resources.ApplyResources(Me.optLayout, "optLayout")
        Me.optLayout.Name = "optLayout"
        Me.optLayout.TextIndentation = 4
        Me.optLayout.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'grpSettings
        '
        resources.ApplyResources(Me.grpSettings, "grpSettings")
        Me.grpSettings.Controls.Add(Me.optEvaluation)
        Me.grpSettings.Controls.Add(Me.cmbDefClass)
        Me.grpSettings.Controls.Add(Me.Label6)
        Me.grpSettings.Controls.Add(Me.Label5)
        Me.grpSettings.Name = "grpSettings"
        Me.grpSettings.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.XP
        '
        'grpLayout
        '
        resources.ApplyResources(Me.grpLayout, "grpLayout")
        Me.grpLayout.Controls.Add(Me.optLayout)
        Me.grpLayout.Controls.Add(Me.txtLayoutMinConf)
        Me.grpLayout.Controls.Add(Me.txtLayoutMinDist)
        Me.grpLayout.Controls.Add(Me.Label1)
        Me.grpLayout.Controls.Add(Me.Label2)
        Me.grpLayout.Controls.Add(Me.tbLayoutMinConf)
        Me.grpLayout.Controls.Add(Me.tbLayoutMinDist)
        Me.grpLayout.MinimumSize = New System.Drawing.Size(488, 132)
        Me.grpLayout.Name = "grpLayout"
        Me.grpLayout.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.XP
        '
        'grpContent
        '
        resources.ApplyResources(Me.grpContent, "grpContent")
        Me.grpContent.Controls.Add(Me.optContent)
        Me.grpContent.Controls.Add(Me.Label4)
        Me.grpContent.Controls.Add(Me.Label3)
        Me.grpContent.Controls.Add(Me.tbContentMinConf)
        Me.grpContent.Controls.Add(Me.tbContentMinDist)
        Me.grpContent.Controls.Add(Me.txtContentMinConf)
        Me.grpContent.Controls.Add(Me.txtContentMinDist)
        Me.grpContent.Name = "grpContent"
        Me.grpContent.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.XP
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'ctlXDocClsOptions
        '
        Me.Controls.Add(Me.grpSettings)
        Me.Controls.Add(Me.grpLayout)
        Me.Controls.Add(Me.grpContent)
        Me.Name = "ctlXDocClsOptions"
        resources.ApplyResources(Me, "$this")
        CType(Me.txtLayoutMinDist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLayoutMinConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContentMinDist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContentMinConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEvaluation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDefClass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optContent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSettings.ResumeLayout(False)
        Me.grpSettings.PerformLayout()
        CType(Me.grpLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLayout.ResumeLayout(False)
        Me.grpLayout.PerformLayout()
        CType(Me.grpContent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpContent.ResumeLayout(False)
        Me.grpContent.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
