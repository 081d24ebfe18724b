<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FieldChooserDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FieldChooserDialog))
		Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Me.InfoLabel = New System.Windows.Forms.Label
		Me.FieldsList = New System.Windows.Forms.CheckedListBox
		Me.FieldsLabel = New System.Windows.Forms.Label
		Me.WidthLabel = New System.Windows.Forms.Label
		Me.CancelButon = New Infragistics.Win.Misc.UltraButton
		Me.OkButton = New Infragistics.Win.Misc.UltraButton
		Me.MoveUpButton = New Infragistics.Win.Misc.UltraButton
		Me.MoveDownButton = New Infragistics.Win.Misc.UltraButton
		Me.WidthEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
		Me.SeparatorLabel = New System.Windows.Forms.Label
		Me.btnHelp = New Infragistics.Win.Misc.UltraButton
		Me.SortTypeLabel = New System.Windows.Forms.Label
		Me.SortTypeCombo = New Infragistics.Win.UltraWinEditors.UltraComboEditor
		CType(Me.WidthEditor, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SortTypeCombo, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'InfoLabel
		'
		Me.InfoLabel.AccessibleDescription = Nothing
		Me.InfoLabel.AccessibleName = Nothing
		resources.ApplyResources(Me.InfoLabel, "InfoLabel")
		Me.InfoLabel.BackColor = System.Drawing.Color.Transparent
		Me.InfoLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.InfoLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.InfoLabel.Name = "InfoLabel"
		'
		'FieldsList
		'
		Me.FieldsList.AccessibleDescription = Nothing
		Me.FieldsList.AccessibleName = Nothing
		resources.ApplyResources(Me.FieldsList, "FieldsList")
		Me.FieldsList.BackgroundImage = Nothing
		Me.FieldsList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.FieldsList.Font = Nothing
		Me.FieldsList.Name = "FieldsList"
		'
		'FieldsLabel
		'
		Me.FieldsLabel.AccessibleDescription = Nothing
		Me.FieldsLabel.AccessibleName = Nothing
		resources.ApplyResources(Me.FieldsLabel, "FieldsLabel")
		Me.FieldsLabel.BackColor = System.Drawing.Color.Transparent
		Me.FieldsLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.FieldsLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FieldsLabel.Name = "FieldsLabel"
		'
		'WidthLabel
		'
		Me.WidthLabel.AccessibleDescription = Nothing
		Me.WidthLabel.AccessibleName = Nothing
		resources.ApplyResources(Me.WidthLabel, "WidthLabel")
		Me.WidthLabel.BackColor = System.Drawing.Color.Transparent
		Me.WidthLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.WidthLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.WidthLabel.Name = "WidthLabel"
		'
		'CancelButon
		'
		Me.CancelButon.AccessibleDescription = Nothing
		Me.CancelButon.AccessibleName = Nothing
		resources.ApplyResources(Me.CancelButon, "CancelButon")
		Me.CancelButon.BackgroundImage = Nothing
		Me.CancelButon.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.CancelButon.Font = Nothing
		Me.CancelButon.Name = "CancelButon"
		'
		'OkButton
		'
		Me.OkButton.AccessibleDescription = Nothing
		Me.OkButton.AccessibleName = Nothing
		resources.ApplyResources(Me.OkButton, "OkButton")
		Me.OkButton.BackgroundImage = Nothing
		Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.OkButton.Font = Nothing
		Me.OkButton.Name = "OkButton"
		'
		'MoveUpButton
		'
		Me.MoveUpButton.AccessibleDescription = Nothing
		Me.MoveUpButton.AccessibleName = Nothing
		resources.ApplyResources(Me.MoveUpButton, "MoveUpButton")
		Me.MoveUpButton.BackgroundImage = Nothing
		Me.MoveUpButton.Font = Nothing
		Me.MoveUpButton.Name = "MoveUpButton"
		'
		'MoveDownButton
		'
		Me.MoveDownButton.AccessibleDescription = Nothing
		Me.MoveDownButton.AccessibleName = Nothing
		resources.ApplyResources(Me.MoveDownButton, "MoveDownButton")
		Me.MoveDownButton.BackgroundImage = Nothing
		Me.MoveDownButton.Font = Nothing
		Me.MoveDownButton.Name = "MoveDownButton"
		'
		'WidthEditor
		'
		Me.WidthEditor.AccessibleDescription = Nothing
		Me.WidthEditor.AccessibleName = Nothing
		resources.ApplyResources(Me.WidthEditor, "WidthEditor")
		Me.WidthEditor.BackgroundImage = Nothing
		Me.WidthEditor.Font = Nothing
		Me.WidthEditor.MaskInput = "nnn"
		Me.WidthEditor.MaxValue = 999
		Me.WidthEditor.MinValue = 0
		Me.WidthEditor.Name = "WidthEditor"
		Me.WidthEditor.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
		Me.WidthEditor.SpinButtonDisplayStyle = CType(1, Infragistics.Win.ButtonDisplayStyle)
		'
		'SeparatorLabel
		'
		Me.SeparatorLabel.AccessibleDescription = Nothing
		Me.SeparatorLabel.AccessibleName = Nothing
		resources.ApplyResources(Me.SeparatorLabel, "SeparatorLabel")
		Me.SeparatorLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.SeparatorLabel.Font = Nothing
		Me.SeparatorLabel.Name = "SeparatorLabel"
		'
		'btnHelp
		'
		Me.btnHelp.AccessibleDescription = Nothing
		Me.btnHelp.AccessibleName = Nothing
		resources.ApplyResources(Me.btnHelp, "btnHelp")
		Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
		resources.ApplyResources(Appearance2, "Appearance2")
		resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
		Appearance2.ForceApplyResources = "FontData|"
		Me.btnHelp.Appearance = Appearance2
		Me.btnHelp.BackgroundImage = Nothing
		Me.btnHelp.Font = Nothing
		Me.btnHelp.Name = "btnHelp"
		'
		'SortTypeLabel
		'
		Me.SortTypeLabel.AccessibleDescription = Nothing
		Me.SortTypeLabel.AccessibleName = Nothing
		resources.ApplyResources(Me.SortTypeLabel, "SortTypeLabel")
		Me.SortTypeLabel.BackColor = System.Drawing.Color.Transparent
		Me.SortTypeLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.SortTypeLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SortTypeLabel.Name = "SortTypeLabel"
		'
		'SortTypeCombo
		'
		Me.SortTypeCombo.AccessibleDescription = Nothing
		Me.SortTypeCombo.AccessibleName = Nothing
		resources.ApplyResources(Me.SortTypeCombo, "SortTypeCombo")
		Me.SortTypeCombo.BackgroundImage = Nothing
		Me.SortTypeCombo.DropDownStyle = CType(1, Infragistics.Win.DropDownStyle)
		Me.SortTypeCombo.Font = Nothing
		Me.SortTypeCombo.Name = "SortTypeCombo"
		'
		'FieldChooserDialog
		'
		Me.AcceptButton = Me.OkButton
		Me.AccessibleDescription = Nothing
		Me.AccessibleName = Nothing
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackgroundImage = Nothing
		Me.CancelButton = Me.CancelButon
		Me.Controls.Add(Me.SortTypeCombo)
		Me.Controls.Add(Me.SortTypeLabel)
		Me.Controls.Add(Me.btnHelp)
		Me.Controls.Add(Me.SeparatorLabel)
		Me.Controls.Add(Me.WidthEditor)
		Me.Controls.Add(Me.MoveDownButton)
		Me.Controls.Add(Me.MoveUpButton)
		Me.Controls.Add(Me.CancelButon)
		Me.Controls.Add(Me.OkButton)
		Me.Controls.Add(Me.WidthLabel)
		Me.Controls.Add(Me.FieldsLabel)
		Me.Controls.Add(Me.FieldsList)
		Me.Controls.Add(Me.InfoLabel)
		Me.Font = Nothing
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FieldChooserDialog"
		Me.ShowInTaskbar = False
		CType(Me.WidthEditor, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SortTypeCombo, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents InfoLabel As System.Windows.Forms.Label
	Friend WithEvents FieldsList As System.Windows.Forms.CheckedListBox
	Public WithEvents FieldsLabel As System.Windows.Forms.Label
	Public WithEvents WidthLabel As System.Windows.Forms.Label
	Friend WithEvents CancelButon As Infragistics.Win.Misc.UltraButton
	Friend WithEvents OkButton As Infragistics.Win.Misc.UltraButton
	Friend WithEvents MoveUpButton As Infragistics.Win.Misc.UltraButton
	Friend WithEvents MoveDownButton As Infragistics.Win.Misc.UltraButton
	Friend WithEvents WidthEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
	Friend WithEvents SeparatorLabel As System.Windows.Forms.Label
	Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
	Public WithEvents SortTypeLabel As System.Windows.Forms.Label
	Friend WithEvents SortTypeCombo As Infragistics.Win.UltraWinEditors.UltraComboEditor

End Class
