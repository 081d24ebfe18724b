Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class dlgScriptEvents
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing AndAlso Not components Is Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgScriptEvents))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.lstModule = New System.Windows.Forms.ListBox
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.picRestructuring = New System.Windows.Forms.PictureBox
        Me.lstCloseMode = New System.Windows.Forms.ListBox
        Me.lstEvent = New System.Windows.Forms.ListBox
        Me.lblCloseMode = New System.Windows.Forms.Label
        Me.lblEvent = New System.Windows.Forms.Label
        Me.lblRuntimeModule = New System.Windows.Forms.Label
        Me.lblRestructuring = New System.Windows.Forms.Label
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton
        Me.btnOK = New Infragistics.Win.Misc.UltraButton
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.picRestructuring, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        Me.btnHelp.Appearance = Appearance2
        Me.btnHelp.Name = "btnHelp"
        '
        'lstModule
        '
        resources.ApplyResources(Me.lstModule, "lstModule")
        Me.lstModule.FormattingEnabled = True
        Me.lstModule.Items.AddRange(New Object() {resources.GetString("lstModule.Items"), resources.GetString("lstModule.Items1"), resources.GetString("lstModule.Items2"), resources.GetString("lstModule.Items3"), resources.GetString("lstModule.Items4")})
        Me.lstModule.Name = "lstModule"
        '
        'UltraGroupBox1
        '
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Controls.Add(Me.picRestructuring)
        Me.UltraGroupBox1.Controls.Add(Me.lstCloseMode)
        Me.UltraGroupBox1.Controls.Add(Me.lstEvent)
        Me.UltraGroupBox1.Controls.Add(Me.lstModule)
        Me.UltraGroupBox1.Controls.Add(Me.lblCloseMode)
        Me.UltraGroupBox1.Controls.Add(Me.lblEvent)
        Me.UltraGroupBox1.Controls.Add(Me.lblRuntimeModule)
        Me.UltraGroupBox1.Controls.Add(Me.lblRestructuring)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'picRestructuring
        '
        resources.ApplyResources(Me.picRestructuring, "picRestructuring")
        Me.picRestructuring.BackColor = System.Drawing.Color.Transparent
        Me.picRestructuring.Image = Global.Galtarix.ProjectBuilder.My.Resources.Resources.LightBulb_16_256
        Me.picRestructuring.Name = "picRestructuring"
        Me.picRestructuring.TabStop = False
        '
        'lstCloseMode
        '
        resources.ApplyResources(Me.lstCloseMode, "lstCloseMode")
        Me.lstCloseMode.FormattingEnabled = True
        Me.lstCloseMode.Items.AddRange(New Object() {resources.GetString("lstCloseMode.Items"), resources.GetString("lstCloseMode.Items1"), resources.GetString("lstCloseMode.Items2"), resources.GetString("lstCloseMode.Items3"), resources.GetString("lstCloseMode.Items4")})
        Me.lstCloseMode.Name = "lstCloseMode"
        '
        'lstEvent
        '
        resources.ApplyResources(Me.lstEvent, "lstEvent")
        Me.lstEvent.FormattingEnabled = True
        Me.lstEvent.Items.AddRange(New Object() {resources.GetString("lstEvent.Items"), resources.GetString("lstEvent.Items1"), resources.GetString("lstEvent.Items2"), resources.GetString("lstEvent.Items3"), resources.GetString("lstEvent.Items4")})
        Me.lstEvent.Name = "lstEvent"
        '
        'lblCloseMode
        '
        resources.ApplyResources(Me.lblCloseMode, "lblCloseMode")
        Me.lblCloseMode.BackColor = System.Drawing.Color.Transparent
        Me.lblCloseMode.Name = "lblCloseMode"
        '
        'lblEvent
        '
        resources.ApplyResources(Me.lblEvent, "lblEvent")
        Me.lblEvent.BackColor = System.Drawing.Color.Transparent
        Me.lblEvent.Name = "lblEvent"
        '
        'lblRuntimeModule
        '
        resources.ApplyResources(Me.lblRuntimeModule, "lblRuntimeModule")
        Me.lblRuntimeModule.BackColor = System.Drawing.Color.Transparent
        Me.lblRuntimeModule.Name = "lblRuntimeModule"
        '
        'lblRestructuring
        '
        Me.lblRestructuring.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblRestructuring, "lblRestructuring")
        Me.lblRestructuring.Name = "lblRestructuring"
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
        'dlgScriptEvents
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgScriptEvents"
        Me.ShowInTaskbar = False
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.picRestructuring, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lstModule As System.Windows.Forms.ListBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lstEvent As System.Windows.Forms.ListBox
    Friend WithEvents lblEvent As System.Windows.Forms.Label
    Friend WithEvents lblRuntimeModule As System.Windows.Forms.Label
    Friend WithEvents lblCloseMode As System.Windows.Forms.Label
    Friend WithEvents lstCloseMode As System.Windows.Forms.ListBox
    Friend WithEvents lblRestructuring As System.Windows.Forms.Label
    Friend WithEvents picRestructuring As System.Windows.Forms.PictureBox
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
#End Region 
End Class
