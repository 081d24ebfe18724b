<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSaveBenchmark
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtBenchName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkIsMaster As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgSaveBenchmark))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton
        Me.btnOK = New Infragistics.Win.Misc.UltraButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtBenchName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.chkIsMaster = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.Frame1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDate = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtComment = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        CType(Me.txtBenchName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnHelp
        '
        Me.btnHelp.AccessibleDescription = Nothing
        Me.btnHelp.AccessibleName = Nothing
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.btnHelp.Appearance = Appearance1
        Me.btnHelp.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnHelp.BackgroundImage = Nothing
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Name = "btnHelp"
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleDescription = Nothing
        Me.btnCancel.AccessibleName = Nothing
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackgroundImage = Nothing
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = Nothing
        Me.btnCancel.Name = "btnCancel"
        '
        'btnOK
        '
        Me.btnOK.AccessibleDescription = Nothing
        Me.btnOK.AccessibleName = Nothing
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.BackgroundImage = Nothing
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Font = Nothing
        Me.btnOK.Name = "btnOK"
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = Nothing
        Me.Label2.AccessibleName = Nothing
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
        '
        'txtBenchName
        '
        Me.txtBenchName.AcceptsReturn = True
        Me.txtBenchName.AccessibleDescription = Nothing
        Me.txtBenchName.AccessibleName = Nothing
        resources.ApplyResources(Me.txtBenchName, "txtBenchName")
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Appearance2, "Appearance2")
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        Appearance2.ForceApplyResources = "FontData|"
        Me.txtBenchName.Appearance = Appearance2
        Me.txtBenchName.BackColor = System.Drawing.SystemColors.Window
        Me.txtBenchName.BackgroundImage = Nothing
        Me.txtBenchName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBenchName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBenchName.MaxLength = 0
        Me.txtBenchName.Name = "txtBenchName"
        '
        'FolderBrowserDialog1
        '
        resources.ApplyResources(Me.FolderBrowserDialog1, "FolderBrowserDialog1")
        '
        'chkIsMaster
        '
        Me.chkIsMaster.AccessibleDescription = Nothing
        Me.chkIsMaster.AccessibleName = Nothing
        resources.ApplyResources(Me.chkIsMaster, "chkIsMaster")
        Me.chkIsMaster.BackColor = System.Drawing.Color.White
        Me.chkIsMaster.BackColorInternal = System.Drawing.Color.White
        Me.chkIsMaster.BackgroundImage = Nothing
        Me.chkIsMaster.Font = Nothing
        Me.chkIsMaster.Name = "chkIsMaster"
        '
        'Frame1
        '
        Me.Frame1.AccessibleDescription = Nothing
        Me.Frame1.AccessibleName = Nothing
        resources.ApplyResources(Me.Frame1, "Frame1")
        Me.Frame1.BackColorInternal = System.Drawing.SystemColors.Control
        Me.Frame1.BackgroundImage = Nothing
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.txtDate)
        Me.Frame1.Controls.Add(Me.txtComment)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.txtBenchName)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Name = "Frame1"
        Me.Frame1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'txtDate
        '
        Me.txtDate.AcceptsReturn = True
        Me.txtDate.AccessibleDescription = Nothing
        Me.txtDate.AccessibleName = Nothing
        resources.ApplyResources(Me.txtDate, "txtDate")
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Appearance8, "Appearance8")
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        Appearance8.ForceApplyResources = "FontData|"
        Me.txtDate.Appearance = Appearance8
        Me.txtDate.BackColor = System.Drawing.SystemColors.Window
        Me.txtDate.BackgroundImage = Nothing
        Me.txtDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDate.MaxLength = 0
        Me.txtDate.Name = "txtDate"
        Me.txtDate.ReadOnly = True
        '
        'txtComment
        '
        Me.txtComment.AcceptsReturn = True
        Me.txtComment.AccessibleDescription = Nothing
        Me.txtComment.AccessibleName = Nothing
        resources.ApplyResources(Me.txtComment, "txtComment")
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Appearance6, "Appearance6")
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        Appearance6.ForceApplyResources = "|FontData"
        Me.txtComment.Appearance = Appearance6
        Me.txtComment.BackColor = System.Drawing.SystemColors.Window
        Me.txtComment.BackgroundImage = Nothing
        Me.txtComment.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtComment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtComment.MaxLength = 0
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.AccessibleDescription = Nothing
        Me.UltraGroupBox1.AccessibleName = Nothing
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.SystemColors.Control
        Me.UltraGroupBox1.BackgroundImage = Nothing
        Me.UltraGroupBox1.Controls.Add(Me.chkIsMaster)
        Me.UltraGroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'dlgSaveBenchmark
        '
        Me.AcceptButton = Me.btnOK
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Font = Nothing
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSaveBenchmark"
        Me.ShowInTaskbar = False
        CType(Me.txtBenchName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame1 As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents txtComment As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtDate As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
