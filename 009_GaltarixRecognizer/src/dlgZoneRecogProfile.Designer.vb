<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgZoneRecogProfile
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgZoneRecogProfile))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.chkOverride = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.grpOverrides = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtResultUnsure = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblUnsure = New System.Windows.Forms.Label
        Me.txtResultChecked = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtResultUnchecked = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblChecked = New System.Windows.Forms.Label
        Me.lblUnchecked = New System.Windows.Forms.Label
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.btnOk = New Infragistics.Win.Misc.UltraButton
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton
        Me.CtlZoneRecogProfile = New Galtarix.Recognizer.ctlZoneRecogProfile
        CType(Me.grpOverrides, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOverrides.SuspendLayout()
        CType(Me.txtResultUnsure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtResultChecked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtResultUnchecked, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkOverride
        '
        Me.chkOverride.BackColor = System.Drawing.Color.Transparent
        Me.chkOverride.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkOverride, "chkOverride")
        Me.chkOverride.Name = "chkOverride"
        '
        'grpOverrides
        '
        resources.ApplyResources(Me.grpOverrides, "grpOverrides")
        Me.grpOverrides.Controls.Add(Me.txtResultUnsure)
        Me.grpOverrides.Controls.Add(Me.lblUnsure)
        Me.grpOverrides.Controls.Add(Me.txtResultChecked)
        Me.grpOverrides.Controls.Add(Me.txtResultUnchecked)
        Me.grpOverrides.Controls.Add(Me.lblChecked)
        Me.grpOverrides.Controls.Add(Me.lblUnchecked)
        Me.grpOverrides.Controls.Add(Me.chkOverride)
        Me.grpOverrides.Name = "grpOverrides"
        Me.grpOverrides.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.XP
        '
        'txtResultUnsure
        '
        resources.ApplyResources(Me.txtResultUnsure, "txtResultUnsure")
        Me.txtResultUnsure.Name = "txtResultUnsure"
        '
        'lblUnsure
        '
        Me.lblUnsure.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUnsure, "lblUnsure")
        Me.lblUnsure.Name = "lblUnsure"
        '
        'txtResultChecked
        '
        resources.ApplyResources(Me.txtResultChecked, "txtResultChecked")
        Me.txtResultChecked.Name = "txtResultChecked"
        '
        'txtResultUnchecked
        '
        resources.ApplyResources(Me.txtResultUnchecked, "txtResultUnchecked")
        Me.txtResultUnchecked.Name = "txtResultUnchecked"
        '
        'lblChecked
        '
        Me.lblChecked.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblChecked, "lblChecked")
        Me.lblChecked.Name = "lblChecked"
        '
        'lblUnchecked
        '
        Me.lblUnchecked.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUnchecked, "lblUnchecked")
        Me.lblUnchecked.Name = "lblUnchecked"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.btnHelp.Appearance = Appearance1
        Me.btnHelp.Name = "btnHelp"
        '
        'btnOk
        '
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.Name = "btnOk"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'CtlZoneRecogProfile
        '
        Me.CtlZoneRecogProfile.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlZoneRecogProfile, "CtlZoneRecogProfile")
        Me.CtlZoneRecogProfile.Name = "CtlZoneRecogProfile"
        '
        'dlgZoneRecogProfile
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpOverrides)
        Me.Controls.Add(Me.CtlZoneRecogProfile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgZoneRecogProfile"
        Me.ShowInTaskbar = False
        CType(Me.grpOverrides, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOverrides.ResumeLayout(False)
        Me.grpOverrides.PerformLayout()
        CType(Me.txtResultUnsure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtResultChecked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtResultUnchecked, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CtlZoneRecogProfile As Galtarix.Recognizer.ctlZoneRecogProfile
    Friend WithEvents chkOverride As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblUnchecked As System.Windows.Forms.Label
    Friend WithEvents lblChecked As System.Windows.Forms.Label
    Friend WithEvents txtResultUnchecked As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtResultChecked As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtResultUnsure As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblUnsure As System.Windows.Forms.Label
    Friend WithEvents grpOverrides As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
End Class
