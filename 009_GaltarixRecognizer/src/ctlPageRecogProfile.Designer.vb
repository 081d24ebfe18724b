Partial Class ctlPageRecogProfile
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlPageRecogProfile))
        Me.PanelProfile = New System.Windows.Forms.Panel
        Me.lblLoading = New System.Windows.Forms.Label
        Me.cmbProfileClasses = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.Label1 = New System.Windows.Forms.Label
        Me.PanelProfile.SuspendLayout()
        CType(Me.cmbProfileClasses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelProfile
        '
        Me.PanelProfile.Controls.Add(Me.lblLoading)
        resources.ApplyResources(Me.PanelProfile, "PanelProfile")
        Me.PanelProfile.Name = "PanelProfile"
        '
        'lblLoading
        '
        resources.ApplyResources(Me.lblLoading, "lblLoading")
        Me.lblLoading.Name = "lblLoading"
        '
        'cmbProfileClasses
        '
        resources.ApplyResources(Me.cmbProfileClasses, "cmbProfileClasses")
        Me.cmbProfileClasses.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cmbProfileClasses.Name = "cmbProfileClasses"
        Me.cmbProfileClasses.ShowOverflowIndicator = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'ctlPageRecogProfile
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.cmbProfileClasses)
        Me.Controls.Add(Me.PanelProfile)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ctlPageRecogProfile"
        resources.ApplyResources(Me, "$this")
        Me.PanelProfile.ResumeLayout(False)
        CType(Me.cmbProfileClasses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbProfileClasses As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents PanelProfile As System.Windows.Forms.Panel
    Friend WithEvents lblLoading As System.Windows.Forms.Label

End Class
