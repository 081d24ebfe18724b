<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgInstruction
#Region "Windows Form Designer generated code "
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgInstruction))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbPhraseLocation = New System.Windows.Forms.ComboBox()
        Me.btnSetNotFlag = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddPhrase = New Infragistics.Win.Misc.UltraButton()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnNew = New Infragistics.Win.Misc.UltraButton()
        Me.btnApply = New Infragistics.Win.Misc.UltraButton()
        Me.btnDeletePhrase = New Infragistics.Win.Misc.UltraButton()
        Me.txtPhraseLocAttrib = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cmbPhraseDistance = New System.Windows.Forms.ComboBox()
        Me.Frame1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.MpsPhrases_Panel = New System.Windows.Forms.Panel()
        Me.MpsPhrases = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.picNotFlag = New System.Windows.Forms.PictureBox()
        Me.txtRelevance = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtClassName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.sldRelevance = New Galtarix.Shared.TrackBar()
        Me.GroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkSearchExact = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        CType(Me.txtPhraseLocAttrib, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.MpsPhrases_Panel.SuspendLayout()
        CType(Me.MpsPhrases, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNotFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRelevance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtClassName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbPhraseLocation
        '
        Me.cmbPhraseLocation.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPhraseLocation.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmbPhraseLocation, "cmbPhraseLocation")
        Me.cmbPhraseLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPhraseLocation.Name = "cmbPhraseLocation"
        Me.ToolTip1.SetToolTip(Me.cmbPhraseLocation, resources.GetString("cmbPhraseLocation.ToolTip"))
        '
        'btnSetNotFlag
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnSetNotFlag.Appearance = Appearance1
        Me.btnSetNotFlag.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnSetNotFlag.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnSetNotFlag, "btnSetNotFlag")
        Me.btnSetNotFlag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSetNotFlag.Name = "btnSetNotFlag"
        Me.ToolTip1.SetToolTip(Me.btnSetNotFlag, resources.GetString("btnSetNotFlag.ToolTip"))
        '
        'btnAddPhrase
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.btnAddPhrase.Appearance = Appearance2
        Me.btnAddPhrase.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnAddPhrase.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnAddPhrase, "btnAddPhrase")
        Me.btnAddPhrase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAddPhrase.Name = "btnAddPhrase"
        Me.ToolTip1.SetToolTip(Me.btnAddPhrase, resources.GetString("btnAddPhrase.ToolTip"))
        '
        'btnClose
        '
        Me.btnClose.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Name = "btnClose"
        Me.ToolTip1.SetToolTip(Me.btnClose, resources.GetString("btnClose.ToolTip"))
        '
        'btnNew
        '
        Me.btnNew.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnNew.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnNew, "btnNew")
        Me.btnNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNew.Name = "btnNew"
        Me.ToolTip1.SetToolTip(Me.btnNew, resources.GetString("btnNew.ToolTip"))
        '
        'btnApply
        '
        Me.btnApply.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnApply.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnApply, "btnApply")
        Me.btnApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnApply.Name = "btnApply"
        Me.ToolTip1.SetToolTip(Me.btnApply, resources.GetString("btnApply.ToolTip"))
        '
        'btnDeletePhrase
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.btnDeletePhrase.Appearance = Appearance3
        Me.btnDeletePhrase.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnDeletePhrase.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnDeletePhrase, "btnDeletePhrase")
        Me.btnDeletePhrase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDeletePhrase.Name = "btnDeletePhrase"
        Me.ToolTip1.SetToolTip(Me.btnDeletePhrase, resources.GetString("btnDeletePhrase.ToolTip"))
        '
        'txtPhraseLocAttrib
        '
        Me.txtPhraseLocAttrib.AcceptsReturn = True
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPhraseLocAttrib.Appearance = Appearance4
        resources.ApplyResources(Me.txtPhraseLocAttrib, "txtPhraseLocAttrib")
        Me.txtPhraseLocAttrib.BackColor = System.Drawing.SystemColors.Window
        Me.txtPhraseLocAttrib.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPhraseLocAttrib.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPhraseLocAttrib.MaxLength = 0
        Me.txtPhraseLocAttrib.Name = "txtPhraseLocAttrib"
        '
        'cmbPhraseDistance
        '
        Me.cmbPhraseDistance.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPhraseDistance.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmbPhraseDistance, "cmbPhraseDistance")
        Me.cmbPhraseDistance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPhraseDistance.Name = "cmbPhraseDistance"
        '
        'Frame1
        '
        Me.Frame1.BackColorInternal = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.MpsPhrases_Panel)
        Me.Frame1.Controls.Add(Me.btnSetNotFlag)
        Me.Frame1.Controls.Add(Me.btnDeletePhrase)
        Me.Frame1.Controls.Add(Me.btnAddPhrase)
        Me.Frame1.Controls.Add(Me.picNotFlag)
        resources.ApplyResources(Me.Frame1, "Frame1")
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Name = "Frame1"
        Me.Frame1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'MpsPhrases_Panel
        '
        Me.MpsPhrases_Panel.Controls.Add(Me.MpsPhrases)
        resources.ApplyResources(Me.MpsPhrases_Panel, "MpsPhrases_Panel")
        Me.MpsPhrases_Panel.Name = "MpsPhrases_Panel"
        '
        'MpsPhrases
        '
        resources.ApplyResources(Me.MpsPhrases, "MpsPhrases")
        Me.MpsPhrases.Name = "MpsPhrases"
        Me.MpsPhrases.OcxState = CType(resources.GetObject("MpsPhrases.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'picNotFlag
        '
        Me.picNotFlag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.picNotFlag, "picNotFlag")
        Me.picNotFlag.Name = "picNotFlag"
        Me.picNotFlag.TabStop = False
        '
        'txtRelevance
        '
        Me.txtRelevance.AcceptsReturn = True
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Appearance5, "Appearance5")
        Me.txtRelevance.Appearance = Appearance5
        resources.ApplyResources(Me.txtRelevance, "txtRelevance")
        Me.txtRelevance.BackColor = System.Drawing.SystemColors.Window
        Me.txtRelevance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRelevance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRelevance.MaxLength = 0
        Me.txtRelevance.Name = "txtRelevance"
        '
        'txtClassName
        '
        Me.txtClassName.AcceptsReturn = True
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.Cursor = System.Windows.Forms.Cursors.IBeam
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtClassName.Appearance = Appearance6
        resources.ApplyResources(Me.txtClassName, "txtClassName")
        Me.txtClassName.BackColor = System.Drawing.SystemColors.Window
        Me.txtClassName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtClassName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtClassName.MaxLength = 0
        Me.txtClassName.Name = "txtClassName"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Name = "Label8"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Name = "Label7"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'sldRelevance
        '
        Me.sldRelevance.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.sldRelevance, "sldRelevance")
        Me.sldRelevance.LargeChange = 20
        Me.sldRelevance.Maximum = 100
        Me.sldRelevance.Minimum = -100
        Me.sldRelevance.Name = "sldRelevance"
        Me.sldRelevance.TickFrequency = 20
        Me.sldRelevance.Value = -100
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbPhraseLocation)
        Me.GroupBox1.Controls.Add(Me.cmbPhraseDistance)
        Me.GroupBox1.Controls.Add(Me.txtPhraseLocAttrib)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        '
        'chkSearchExact
        '
        resources.ApplyResources(Me.chkSearchExact, "chkSearchExact")
        Me.chkSearchExact.Name = "chkSearchExact"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Me.btnHelp.Appearance = Appearance7
        Me.btnHelp.Name = "btnHelp"
        '
        'dlgInstruction
        '
        Me.AcceptButton = Me.btnApply
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.chkSearchExact)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtRelevance)
        Me.Controls.Add(Me.txtClassName)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.sldRelevance)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgInstruction"
        Me.ShowInTaskbar = False
        CType(Me.txtPhraseLocAttrib, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.MpsPhrases_Panel.ResumeLayout(False)
        CType(Me.MpsPhrases, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNotFlag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRelevance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtClassName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents txtPhraseLocAttrib As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents cmbPhraseDistance As System.Windows.Forms.ComboBox
	Public WithEvents cmbPhraseLocation As System.Windows.Forms.ComboBox
	Public WithEvents btnSetNotFlag As Infragistics.Win.Misc.UltraButton
	Public WithEvents btnDeletePhrase As Infragistics.Win.Misc.UltraButton
	Public WithEvents btnAddPhrase As Infragistics.Win.Misc.UltraButton
    Public WithEvents MpsPhrases As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Public WithEvents Frame1 As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents txtRelevance As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents txtClassName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnNew As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnApply As Infragistics.Win.Misc.UltraButton
    Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents sldRelevance As Galtarix.Shared.TrackBar
    Friend WithEvents picNotFlag As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents MpsPhrases_Panel As System.Windows.Forms.Panel
    Friend WithEvents chkSearchExact As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
#End Region
End Class
