Imports Infragistics.Win
Imports Infragistics.Win.Misc

Partial Class frmLocAlternatives
	Inherits System.Windows.Forms.Form

	'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button

	'Wird vom Windows Form-Designer benötigt.
	Private components As System.ComponentModel.IContainer

	'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
	'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
	'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
	<System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLocAlternatives))
		Me.btnOK = New System.Windows.Forms.Button()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.GroupBox = New Infragistics.Win.Misc.UltraGroupBox()
		Me.Tree_Alternatives = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
		Me.btnHelp = New System.Windows.Forms.Button()
		CType(Me.GroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox.SuspendLayout()
		CType(Me.Tree_Alternatives, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'btnOK
		'
		resources.ApplyResources(Me.btnOK, "btnOK")
		Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnOK.Name = "btnOK"
		'
		'btnCancel
		'
		resources.ApplyResources(Me.btnCancel, "btnCancel")
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Name = "btnCancel"
		'
		'GroupBox
		'
		resources.ApplyResources(Me.GroupBox, "GroupBox")
		Me.GroupBox.Controls.Add(Me.Tree_Alternatives)
		Me.GroupBox.Name = "GroupBox"
		Me.GroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
		'
		'Tree_Alternatives
		'
		resources.ApplyResources(Me.Tree_Alternatives, "Tree_Alternatives")
		Me.Tree_Alternatives.Name = "Tree_Alternatives"
		Me.Tree_Alternatives.OcxState = CType(resources.GetObject("Tree_Alternatives.OcxState"), System.Windows.Forms.AxHost.State)
		'
		'btnHelp
		'
		resources.ApplyResources(Me.btnHelp, "btnHelp")
		Me.btnHelp.Name = "btnHelp"
		'
		'frmLocAlternatives
		'
		resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.GroupBox)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.MinimizeBox = False
		Me.Name = "frmLocAlternatives"
		CType(Me.GroupBox, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox.ResumeLayout(False)
		CType(Me.Tree_Alternatives, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
    Private WithEvents GroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents Tree_Alternatives As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid

End Class
