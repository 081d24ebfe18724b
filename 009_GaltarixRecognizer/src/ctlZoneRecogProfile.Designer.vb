Partial Class ctlZoneRecogProfile
    Inherits System.Windows.Forms.UserControl

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlZoneRecogProfile))
        Me.lblSubtype = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbProfileClasses = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.PanelProfile = New System.Windows.Forms.Panel
        Me.lblLoading = New System.Windows.Forms.Label
        Me.PanelProfile.SuspendLayout()
        CType(Me.cmbProfileClasses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        resources.ApplyResources(Me.lblSubtype, "lblSubtype")
        Me.lblSubtype.Name = "lblSubtype"
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        resources.ApplyResources(Me.cmbProfileClasses, "cmbProfileClasses")
        Me.cmbProfileClasses.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbProfileClasses.Name = "cmbProfileClasses"
        Me.PanelProfile.Controls.Add(Me.lblLoading)
        resources.ApplyResources(Me.PanelProfile, "PanelProfile")
        Me.PanelProfile.Name = "PanelProfile"
        resources.ApplyResources(Me.lblLoading, "lblLoading")
        Me.lblLoading.Name = "lblLoading"
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.lblSubtype)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbProfileClasses)
        Me.Controls.Add(Me.PanelProfile)
        Me.Name = "ctlZoneRecogProfile"
        resources.ApplyResources(Me, "$this")
        Me.PanelProfile.ResumeLayout(False)
        CType(Me.cmbProfileClasses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblSubtype As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbProfileClasses As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents PanelProfile As System.Windows.Forms.Panel
    Friend WithEvents lblLoading As System.Windows.Forms.Label
End Class
