Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class dlgTableCreationWizard
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgTableCreationWizard))
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
		Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
		Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Me.grpNewClassName = New Infragistics.Win.Misc.UltraGroupBox()
		Me.txtNewClassName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
		Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
		Me.lblClassExists = New Infragistics.Win.Misc.UltraLabel()
		Me.grpParentClass = New Infragistics.Win.Misc.UltraGroupBox()
		Me.cmbClasses = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
		Me.grpLocators = New Infragistics.Win.Misc.UltraGroupBox()
		Me.lblLocatorExists = New Infragistics.Win.Misc.UltraLabel()
		Me.cmbLocators = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
		Me.optLoc = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
		Me.txtNewLocName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
		Me.grpTableModels = New Infragistics.Win.Misc.UltraGroupBox()
		Me.cmbTableModels = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
		Me.lblNoModel = New Infragistics.Win.Misc.UltraLabel()
		Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
		Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
		Me.btnOK = New Infragistics.Win.Misc.UltraButton()
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.AxMpsViewer1 = New Galtarix.Memphis.Viewer.AxMpsViewer()
		Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		CType(Me.grpNewClassName, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grpNewClassName.SuspendLayout()
		CType(Me.txtNewClassName, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grpParentClass, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grpParentClass.SuspendLayout()
		CType(Me.cmbClasses, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grpLocators, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grpLocators.SuspendLayout()
		CType(Me.cmbLocators, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.optLoc, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtNewLocName, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grpTableModels, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grpTableModels.SuspendLayout()
		CType(Me.cmbTableModels, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.AxMpsViewer1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.UltraGroupBox1.SuspendLayout()
		Me.SuspendLayout()
		'
		'grpNewClassName
		'
		Me.grpNewClassName.Controls.Add(Me.txtNewClassName)
		Me.grpNewClassName.Controls.Add(Me.UltraLabel1)
		Me.grpNewClassName.Controls.Add(Me.lblClassExists)
		resources.ApplyResources(Me.grpNewClassName, "grpNewClassName")
		Me.grpNewClassName.Name = "grpNewClassName"
		Me.grpNewClassName.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
		'
		'txtNewClassName
		'
		resources.ApplyResources(Me.txtNewClassName, "txtNewClassName")
		Me.txtNewClassName.Name = "txtNewClassName"
		'
		'UltraLabel1
		'
		resources.ApplyResources(Appearance1, "Appearance1")
		Me.UltraLabel1.Appearance = Appearance1
		Me.UltraLabel1.BackColorInternal = Color.Transparent
		resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
		Me.UltraLabel1.Name = "UltraLabel1"
		'
		'lblClassExists
		'
		resources.ApplyResources(Me.lblClassExists, "lblClassExists")
		Appearance4.ForeColor = Color.Red
		Me.lblClassExists.Appearance = Appearance4
		Me.lblClassExists.BackColorInternal = Color.Transparent
		Me.lblClassExists.Name = "lblClassExists"
		'
		'grpParentClass
		'
		Me.grpParentClass.Controls.Add(Me.cmbClasses)
		resources.ApplyResources(Me.grpParentClass, "grpParentClass")
		Me.grpParentClass.Name = "grpParentClass"
		Me.grpParentClass.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
		'
		'cmbClasses
		'
		resources.ApplyResources(Me.cmbClasses, "cmbClasses")
		Me.cmbClasses.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
		Me.cmbClasses.Name = "cmbClasses"
		'
		'grpLocators
		'
		Me.grpLocators.Controls.Add(Me.lblLocatorExists)
		Me.grpLocators.Controls.Add(Me.cmbLocators)
		Me.grpLocators.Controls.Add(Me.optLoc)
		Me.grpLocators.Controls.Add(Me.txtNewLocName)
		resources.ApplyResources(Me.grpLocators, "grpLocators")
		Me.grpLocators.Name = "grpLocators"
		Me.grpLocators.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
		'
		'lblLocatorExists
		'
		resources.ApplyResources(Me.lblLocatorExists, "lblLocatorExists")
		Appearance3.ForeColor = Color.Red
		Me.lblLocatorExists.Appearance = Appearance3
		Me.lblLocatorExists.BackColorInternal = Color.Transparent
		Me.lblLocatorExists.Name = "lblLocatorExists"
		'
		'cmbLocators
		'
		resources.ApplyResources(Me.cmbLocators, "cmbLocators")
		Me.cmbLocators.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
		Me.cmbLocators.Name = "cmbLocators"
		'
		'optLoc
		'
		Me.optLoc.BackColor = System.Drawing.Color.Transparent
		Me.optLoc.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
		Me.optLoc.CheckedIndex = 0
		Me.optLoc.ItemOrigin = New System.Drawing.Point(4, 4)
		ValueListItem1.DataValue = "INHERIT"
		resources.ApplyResources(ValueListItem1, "ValueListItem1")
		ValueListItem2.DataValue = "NEW"
		resources.ApplyResources(ValueListItem2, "ValueListItem2")
		Me.optLoc.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
		Me.optLoc.ItemSpacingVertical = 18
		resources.ApplyResources(Me.optLoc, "optLoc")
		Me.optLoc.Name = "optLoc"
		'
		'txtNewLocName
		'
		resources.ApplyResources(Me.txtNewLocName, "txtNewLocName")
		Me.txtNewLocName.Name = "txtNewLocName"
		'
		'grpTableModels
		'
		resources.ApplyResources(Me.grpTableModels, "grpTableModels")
		Me.grpTableModels.Controls.Add(Me.cmbTableModels)
		Me.grpTableModels.Controls.Add(Me.lblNoModel)
		Me.grpTableModels.Name = "grpTableModels"
		Me.grpTableModels.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
		'
		'cmbTableModels
		'
		resources.ApplyResources(Me.cmbTableModels, "cmbTableModels")
		Me.cmbTableModels.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
		Me.cmbTableModels.Name = "cmbTableModels"
		'
		'lblNoModel
		'
		resources.ApplyResources(Me.lblNoModel, "lblNoModel")
		Appearance2.ForeColor = Color.Red
		Me.lblNoModel.Appearance = Appearance2
		Me.lblNoModel.BackColorInternal = Color.Transparent
		Me.lblNoModel.Name = "lblNoModel"
		'
		'btnHelp
		'
		resources.ApplyResources(Me.btnHelp, "btnHelp")
		Appearance5.Image = resources.GetObject("Appearance5.Image")
		Me.btnHelp.Appearance = Appearance5
		Me.btnHelp.BackColorInternal = System.Drawing.SystemColors.Control
		Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnHelp.Name = "btnHelp"
		'
		'btnCancel
		'
		resources.ApplyResources(Me.btnCancel, "btnCancel")
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Name = "btnCancel"
		'
		'btnOK
		'
		resources.ApplyResources(Me.btnOK, "btnOK")
		Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnOK.Name = "btnOK"
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
		Me.ImageList1.Images.SetKeyName(0, "")
		Me.ImageList1.Images.SetKeyName(1, "")
		'
		'AxMpsViewer1
		'
		resources.ApplyResources(Me.AxMpsViewer1, "AxMpsViewer1")
		Me.AxMpsViewer1.Name = "AxMpsViewer1"
		Me.AxMpsViewer1.OcxState = CType(resources.GetObject("AxMpsViewer1.OcxState"), System.Windows.Forms.AxHost.State)
		'
		'UltraGroupBox1
		'
		resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
		Me.UltraGroupBox1.Controls.Add(Me.AxMpsViewer1)
		Me.UltraGroupBox1.Name = "UltraGroupBox1"
		Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
		'
		'Timer1
		'
		Me.Timer1.Interval = 1000
		'
		'dlgTableCreationWizard
		'
		Me.AcceptButton = Me.btnOK
		resources.ApplyResources(Me, "$this")
		Me.CancelButton = Me.btnCancel
		Me.Controls.Add(Me.UltraGroupBox1)
		Me.Controls.Add(Me.btnHelp)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.grpTableModels)
		Me.Controls.Add(Me.grpNewClassName)
		Me.Controls.Add(Me.grpParentClass)
		Me.Controls.Add(Me.grpLocators)
		Me.KeyPreview = True
		Me.Name = "dlgTableCreationWizard"
		CType(Me.grpNewClassName, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpNewClassName.ResumeLayout(False)
		Me.grpNewClassName.PerformLayout()
		CType(Me.txtNewClassName, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grpParentClass, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpParentClass.ResumeLayout(False)
		Me.grpParentClass.PerformLayout()
		CType(Me.cmbClasses, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grpLocators, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpLocators.ResumeLayout(False)
		Me.grpLocators.PerformLayout()
		CType(Me.cmbLocators, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.optLoc, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtNewLocName, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grpTableModels, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpTableModels.ResumeLayout(False)
		Me.grpTableModels.PerformLayout()
		CType(Me.cmbTableModels, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.AxMpsViewer1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.UltraGroupBox1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpNewClassName As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtNewClassName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpParentClass As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmbClasses As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents grpLocators As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmbLocators As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtNewLocName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblLocatorExists As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbTableModels As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents grpTableModels As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents optLoc As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblNoModel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents AxMpsViewer1 As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents lblClassExists As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
#End Region
End Class
