Partial Class frmAutoOpt
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing AndAlso components IsNot Nothing Then components.Dispose()
		MyBase.Dispose(Disposing)
	End Sub

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAutoOpt))
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.MSChart1 = New AxMSChart20Lib.AxMSChart
		Me.btnAdvanced = New Infragistics.Win.Misc.UltraButton
		Me.CscErrorMatrix1 = New Galtarix.Cascade.Stat.AxCscErrorMatrix
		Me.Frame1 = New Infragistics.Win.Misc.UltraGroupBox
		Me.btnSelTestset = New Infragistics.Win.Misc.UltraButton
		Me.txtTestsetPath = New Infragistics.Win.UltraWinEditors.UltraTextEditor
		Me._optTestset_1 = New System.Windows.Forms.RadioButton
		Me._optTestset_0 = New System.Windows.Forms.RadioButton
		Me.Label1 = New System.Windows.Forms.Label
		Me.btnClose = New Infragistics.Win.Misc.UltraButton
		Me.btnStop = New Infragistics.Win.Misc.UltraButton
		Me.btnStart = New Infragistics.Win.Misc.UltraButton
		Me.lblStartPrecision = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.lblMaxPrecision = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.ProgressBar1 = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
		Me.StatusBar1 = New System.Windows.Forms.StatusBar
		Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
		Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
		Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel
		Me.btnHelp = New Infragistics.Win.Misc.UltraButton
		Me.optTestset = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
		Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
		CType(Me.MSChart1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.CscErrorMatrix1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Frame1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame1.SuspendLayout()
		CType(Me.txtTestsetPath, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.optTestset, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		Me.MSChart1.AccessibleDescription = resources.GetString("MSChart1.AccessibleDescription")
		Me.MSChart1.AccessibleName = resources.GetString("MSChart1.AccessibleName")
		Me.MSChart1.Anchor = CType(resources.GetObject("MSChart1.Anchor"), System.Windows.Forms.AnchorStyles)
		Me.MSChart1.BackgroundImage = CType(resources.GetObject("MSChart1.BackgroundImage"), System.Drawing.Image)
		Me.MSChart1.Dock = CType(resources.GetObject("MSChart1.Dock"), System.Windows.Forms.DockStyle)
		Me.MSChart1.Font = CType(resources.GetObject("MSChart1.Font"), System.Drawing.Font)
		Me.MSChart1.ImeMode = CType(resources.GetObject("MSChart1.ImeMode"), System.Windows.Forms.ImeMode)
		Me.MSChart1.Location = CType(resources.GetObject("MSChart1.Location"), System.Drawing.Point)
		Me.MSChart1.Name = "MSChart1"
		Me.MSChart1.OcxState = CType(resources.GetObject("MSChart1.OcxState"), System.Windows.Forms.AxHost.State)
		Me.MSChart1.RightToLeft = CType(resources.GetObject("MSChart1.RightToLeft"), Boolean)
		Me.MSChart1.Size = CType(resources.GetObject("MSChart1.Size"), System.Drawing.Size)
		Me.MSChart1.TabIndex = CType(resources.GetObject("MSChart1.TabIndex"), Integer)
		Me.MSChart1.Text = resources.GetString("MSChart1.Text")
		Me.ToolTip1.SetToolTip(Me.MSChart1, resources.GetString("MSChart1.ToolTip"))
		Me.MSChart1.Visible = CType(resources.GetObject("MSChart1.Visible"), Boolean)
		Me.btnAdvanced.AccessibleDescription = resources.GetString("btnAdvanced.AccessibleDescription")
		Me.btnAdvanced.AccessibleName = resources.GetString("btnAdvanced.AccessibleName")
		Me.btnAdvanced.Anchor = CType(resources.GetObject("btnAdvanced.Anchor"), System.Windows.Forms.AnchorStyles)
		Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
		Appearance1.ImageHAlign = Infragistics.Win.HAlign.Right
		Me.btnAdvanced.Appearance = Appearance1
		Me.btnAdvanced.AutoSize = CType(resources.GetObject("btnAdvanced.AutoSize"), Boolean)
		Me.btnAdvanced.BackColor = System.Drawing.SystemColors.Control
		Me.btnAdvanced.BackgroundImage = CType(resources.GetObject("btnAdvanced.BackgroundImage"), System.Drawing.Image)
		Me.btnAdvanced.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnAdvanced.Dock = CType(resources.GetObject("btnAdvanced.Dock"), System.Windows.Forms.DockStyle)
		Me.btnAdvanced.Enabled = CType(resources.GetObject("btnAdvanced.Enabled"), Boolean)
		Me.btnAdvanced.Font = CType(resources.GetObject("btnAdvanced.Font"), System.Drawing.Font)
		Me.btnAdvanced.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnAdvanced.ImeMode = CType(resources.GetObject("btnAdvanced.ImeMode"), System.Windows.Forms.ImeMode)
		Me.btnAdvanced.Location = CType(resources.GetObject("btnAdvanced.Location"), System.Drawing.Point)
		Me.btnAdvanced.Name = "btnAdvanced"
		Me.btnAdvanced.RightToLeft = CType(resources.GetObject("btnAdvanced.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me.btnAdvanced.Size = CType(resources.GetObject("btnAdvanced.Size"), System.Drawing.Size)
		Me.btnAdvanced.TabIndex = CType(resources.GetObject("btnAdvanced.TabIndex"), Integer)
		Me.btnAdvanced.Text = resources.GetString("btnAdvanced.Text")
		Me.ToolTip1.SetToolTip(Me.btnAdvanced, resources.GetString("btnAdvanced.ToolTip"))
		Me.btnAdvanced.Visible = CType(resources.GetObject("btnAdvanced.Visible"), Boolean)
		Me.CscErrorMatrix1.AccessibleDescription = resources.GetString("CscErrorMatrix1.AccessibleDescription")
		Me.CscErrorMatrix1.AccessibleName = resources.GetString("CscErrorMatrix1.AccessibleName")
		Me.CscErrorMatrix1.Anchor = CType(resources.GetObject("CscErrorMatrix1.Anchor"), System.Windows.Forms.AnchorStyles)
		Me.CscErrorMatrix1.BackgroundImage = CType(resources.GetObject("CscErrorMatrix1.BackgroundImage"), System.Drawing.Image)
		Me.CscErrorMatrix1.Dock = CType(resources.GetObject("CscErrorMatrix1.Dock"), System.Windows.Forms.DockStyle)
		Me.CscErrorMatrix1.Enabled = CType(resources.GetObject("CscErrorMatrix1.Enabled"), Boolean)
		Me.CscErrorMatrix1.Font = CType(resources.GetObject("CscErrorMatrix1.Font"), System.Drawing.Font)
		Me.CscErrorMatrix1.ImeMode = CType(resources.GetObject("CscErrorMatrix1.ImeMode"), System.Windows.Forms.ImeMode)
		Me.CscErrorMatrix1.Location = CType(resources.GetObject("CscErrorMatrix1.Location"), System.Drawing.Point)
		Me.CscErrorMatrix1.Name = "CscErrorMatrix1"
		Me.CscErrorMatrix1.OcxState = CType(resources.GetObject("CscErrorMatrix1.OcxState"), System.Windows.Forms.AxHost.State)
		Me.CscErrorMatrix1.RightToLeft = CType(resources.GetObject("CscErrorMatrix1.RightToLeft"), Boolean)
		Me.CscErrorMatrix1.Size = CType(resources.GetObject("CscErrorMatrix1.Size"), System.Drawing.Size)
		Me.CscErrorMatrix1.TabIndex = CType(resources.GetObject("CscErrorMatrix1.TabIndex"), Integer)
		Me.CscErrorMatrix1.Text = resources.GetString("CscErrorMatrix1.Text")
		Me.ToolTip1.SetToolTip(Me.CscErrorMatrix1, resources.GetString("CscErrorMatrix1.ToolTip"))
		Me.CscErrorMatrix1.Visible = CType(resources.GetObject("CscErrorMatrix1.Visible"), Boolean)
		Me.Frame1.AccessibleDescription = resources.GetString("Frame1.AccessibleDescription")
		Me.Frame1.AccessibleName = resources.GetString("Frame1.AccessibleName")
		Me.Frame1.Anchor = CType(resources.GetObject("Frame1.Anchor"), System.Windows.Forms.AnchorStyles)
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.BackgroundImage = CType(resources.GetObject("Frame1.BackgroundImage"), System.Drawing.Image)
		Me.Frame1.Controls.Add(Me.btnSelTestset)
		Me.Frame1.Controls.Add(Me.txtTestsetPath)
		Me.Frame1.Controls.Add(Me._optTestset_1)
		Me.Frame1.Controls.Add(Me._optTestset_0)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.Dock = CType(resources.GetObject("Frame1.Dock"), System.Windows.Forms.DockStyle)
		Me.Frame1.Enabled = CType(resources.GetObject("Frame1.Enabled"), Boolean)
		Me.Frame1.Font = CType(resources.GetObject("Frame1.Font"), System.Drawing.Font)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.ImeMode = CType(resources.GetObject("Frame1.ImeMode"), System.Windows.Forms.ImeMode)
		Me.Frame1.Location = CType(resources.GetObject("Frame1.Location"), System.Drawing.Point)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = CType(resources.GetObject("Frame1.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me.Frame1.Size = CType(resources.GetObject("Frame1.Size"), System.Drawing.Size)
		Me.Frame1.SupportThemes = False
		Me.Frame1.TabIndex = CType(resources.GetObject("Frame1.TabIndex"), Integer)
		Me.Frame1.Text = resources.GetString("Frame1.Text")
		Me.ToolTip1.SetToolTip(Me.Frame1, resources.GetString("Frame1.ToolTip"))
		Me.Frame1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
		Me.Frame1.Visible = CType(resources.GetObject("Frame1.Visible"), Boolean)
		Me.btnSelTestset.AccessibleDescription = resources.GetString("btnSelTestset.AccessibleDescription")
		Me.btnSelTestset.AccessibleName = resources.GetString("btnSelTestset.AccessibleName")
		Me.btnSelTestset.Anchor = CType(resources.GetObject("btnSelTestset.Anchor"), System.Windows.Forms.AnchorStyles)
		Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
		Me.btnSelTestset.Appearance = Appearance2
		Me.btnSelTestset.AutoSize = CType(resources.GetObject("btnSelTestset.AutoSize"), Boolean)
		Me.btnSelTestset.BackColor = System.Drawing.Color.Transparent
		Me.btnSelTestset.BackgroundImage = CType(resources.GetObject("btnSelTestset.BackgroundImage"), System.Drawing.Image)
		Me.btnSelTestset.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnSelTestset.Dock = CType(resources.GetObject("btnSelTestset.Dock"), System.Windows.Forms.DockStyle)
		Me.btnSelTestset.Enabled = CType(resources.GetObject("btnSelTestset.Enabled"), Boolean)
		Me.btnSelTestset.Font = CType(resources.GetObject("btnSelTestset.Font"), System.Drawing.Font)
		Me.btnSelTestset.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnSelTestset.ImeMode = CType(resources.GetObject("btnSelTestset.ImeMode"), System.Windows.Forms.ImeMode)
		Me.btnSelTestset.Location = CType(resources.GetObject("btnSelTestset.Location"), System.Drawing.Point)
		Me.btnSelTestset.Name = "btnSelTestset"
		Me.btnSelTestset.RightToLeft = CType(resources.GetObject("btnSelTestset.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me.btnSelTestset.Size = CType(resources.GetObject("btnSelTestset.Size"), System.Drawing.Size)
		Me.btnSelTestset.TabIndex = CType(resources.GetObject("btnSelTestset.TabIndex"), Integer)
		Me.btnSelTestset.Text = resources.GetString("btnSelTestset.Text")
		Me.ToolTip1.SetToolTip(Me.btnSelTestset, resources.GetString("btnSelTestset.ToolTip"))
		Me.btnSelTestset.Visible = CType(resources.GetObject("btnSelTestset.Visible"), Boolean)
		Me.txtTestsetPath.AcceptsReturn = True
		Me.txtTestsetPath.AccessibleDescription = resources.GetString("txtTestsetPath.AccessibleDescription")
		Me.txtTestsetPath.AccessibleName = resources.GetString("txtTestsetPath.AccessibleName")
		Me.txtTestsetPath.Anchor = CType(resources.GetObject("txtTestsetPath.Anchor"), System.Windows.Forms.AnchorStyles)
		Appearance3.BackColor = System.Drawing.SystemColors.Window
		Appearance3.Cursor = System.Windows.Forms.Cursors.IBeam
		Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTestsetPath.Appearance = Appearance3
		Me.txtTestsetPath.AutoSize = False
		Me.txtTestsetPath.BackColor = System.Drawing.SystemColors.Window
		Me.txtTestsetPath.BackgroundImage = CType(resources.GetObject("txtTestsetPath.BackgroundImage"), System.Drawing.Image)
		Me.txtTestsetPath.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTestsetPath.Dock = CType(resources.GetObject("txtTestsetPath.Dock"), System.Windows.Forms.DockStyle)
		Me.txtTestsetPath.Enabled = CType(resources.GetObject("txtTestsetPath.Enabled"), Boolean)
		Me.txtTestsetPath.Font = CType(resources.GetObject("txtTestsetPath.Font"), System.Drawing.Font)
		Me.txtTestsetPath.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTestsetPath.ImeMode = CType(resources.GetObject("txtTestsetPath.ImeMode"), System.Windows.Forms.ImeMode)
		Me.txtTestsetPath.Location = CType(resources.GetObject("txtTestsetPath.Location"), System.Drawing.Point)
		Me.txtTestsetPath.MaxLength = 0
		Me.txtTestsetPath.Name = "txtTestsetPath"
		Me.txtTestsetPath.RightToLeft = CType(resources.GetObject("txtTestsetPath.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me.txtTestsetPath.Size = CType(resources.GetObject("txtTestsetPath.Size"), System.Drawing.Size)
		Me.txtTestsetPath.TabIndex = CType(resources.GetObject("txtTestsetPath.TabIndex"), Integer)
		Me.txtTestsetPath.Text = resources.GetString("txtTestsetPath.Text")
		Me.ToolTip1.SetToolTip(Me.txtTestsetPath, resources.GetString("txtTestsetPath.ToolTip"))
		Me.txtTestsetPath.Visible = CType(resources.GetObject("txtTestsetPath.Visible"), Boolean)
		Me._optTestset_1.AccessibleDescription = resources.GetString("_optTestset_1.AccessibleDescription")
		Me._optTestset_1.AccessibleName = resources.GetString("_optTestset_1.AccessibleName")
		Me._optTestset_1.Anchor = CType(resources.GetObject("_optTestset_1.Anchor"), System.Windows.Forms.AnchorStyles)
		Me._optTestset_1.Appearance = CType(resources.GetObject("_optTestset_1.Appearance"), System.Windows.Forms.Appearance)
		Me._optTestset_1.BackColor = System.Drawing.Color.Transparent
		Me._optTestset_1.BackgroundImage = CType(resources.GetObject("_optTestset_1.BackgroundImage"), System.Drawing.Image)
		Me._optTestset_1.CheckAlign = CType(resources.GetObject("_optTestset_1.CheckAlign"), System.Drawing.ContentAlignment)
		Me._optTestset_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optTestset_1.Dock = CType(resources.GetObject("_optTestset_1.Dock"), System.Windows.Forms.DockStyle)
		Me._optTestset_1.Enabled = CType(resources.GetObject("_optTestset_1.Enabled"), Boolean)
		Me._optTestset_1.FlatStyle = CType(resources.GetObject("_optTestset_1.FlatStyle"), System.Windows.Forms.FlatStyle)
		Me._optTestset_1.Font = CType(resources.GetObject("_optTestset_1.Font"), System.Drawing.Font)
		Me._optTestset_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optTestset_1.Image = CType(resources.GetObject("_optTestset_1.Image"), System.Drawing.Image)
		Me._optTestset_1.ImageAlign = CType(resources.GetObject("_optTestset_1.ImageAlign"), System.Drawing.ContentAlignment)
		Me._optTestset_1.ImageIndex = CType(resources.GetObject("_optTestset_1.ImageIndex"), Integer)
		Me._optTestset_1.ImeMode = CType(resources.GetObject("_optTestset_1.ImeMode"), System.Windows.Forms.ImeMode)
		Me.optTestset.SetIndex(Me._optTestset_1, CType(1, Short))
		Me._optTestset_1.Location = CType(resources.GetObject("_optTestset_1.Location"), System.Drawing.Point)
		Me._optTestset_1.Name = "_optTestset_1"
		Me._optTestset_1.RightToLeft = CType(resources.GetObject("_optTestset_1.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me._optTestset_1.Size = CType(resources.GetObject("_optTestset_1.Size"), System.Drawing.Size)
		Me._optTestset_1.TabIndex = CType(resources.GetObject("_optTestset_1.TabIndex"), Integer)
		Me._optTestset_1.TabStop = True
		Me._optTestset_1.Text = resources.GetString("_optTestset_1.Text")
		Me._optTestset_1.TextAlign = CType(resources.GetObject("_optTestset_1.TextAlign"), System.Drawing.ContentAlignment)
		Me.ToolTip1.SetToolTip(Me._optTestset_1, resources.GetString("_optTestset_1.ToolTip"))
		Me._optTestset_1.Visible = CType(resources.GetObject("_optTestset_1.Visible"), Boolean)
		Me._optTestset_0.AccessibleDescription = resources.GetString("_optTestset_0.AccessibleDescription")
		Me._optTestset_0.AccessibleName = resources.GetString("_optTestset_0.AccessibleName")
		Me._optTestset_0.Anchor = CType(resources.GetObject("_optTestset_0.Anchor"), System.Windows.Forms.AnchorStyles)
		Me._optTestset_0.Appearance = CType(resources.GetObject("_optTestset_0.Appearance"), System.Windows.Forms.Appearance)
		Me._optTestset_0.BackColor = System.Drawing.Color.Transparent
		Me._optTestset_0.BackgroundImage = CType(resources.GetObject("_optTestset_0.BackgroundImage"), System.Drawing.Image)
		Me._optTestset_0.CheckAlign = CType(resources.GetObject("_optTestset_0.CheckAlign"), System.Drawing.ContentAlignment)
		Me._optTestset_0.Checked = True
		Me._optTestset_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optTestset_0.Dock = CType(resources.GetObject("_optTestset_0.Dock"), System.Windows.Forms.DockStyle)
		Me._optTestset_0.Enabled = CType(resources.GetObject("_optTestset_0.Enabled"), Boolean)
		Me._optTestset_0.FlatStyle = CType(resources.GetObject("_optTestset_0.FlatStyle"), System.Windows.Forms.FlatStyle)
		Me._optTestset_0.Font = CType(resources.GetObject("_optTestset_0.Font"), System.Drawing.Font)
		Me._optTestset_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optTestset_0.Image = CType(resources.GetObject("_optTestset_0.Image"), System.Drawing.Image)
		Me._optTestset_0.ImageAlign = CType(resources.GetObject("_optTestset_0.ImageAlign"), System.Drawing.ContentAlignment)
		Me._optTestset_0.ImageIndex = CType(resources.GetObject("_optTestset_0.ImageIndex"), Integer)
		Me._optTestset_0.ImeMode = CType(resources.GetObject("_optTestset_0.ImeMode"), System.Windows.Forms.ImeMode)
		Me.optTestset.SetIndex(Me._optTestset_0, CType(0, Short))
		Me._optTestset_0.Location = CType(resources.GetObject("_optTestset_0.Location"), System.Drawing.Point)
		Me._optTestset_0.Name = "_optTestset_0"
		Me._optTestset_0.RightToLeft = CType(resources.GetObject("_optTestset_0.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me._optTestset_0.Size = CType(resources.GetObject("_optTestset_0.Size"), System.Drawing.Size)
		Me._optTestset_0.TabIndex = CType(resources.GetObject("_optTestset_0.TabIndex"), Integer)
		Me._optTestset_0.TabStop = True
		Me._optTestset_0.Text = resources.GetString("_optTestset_0.Text")
		Me._optTestset_0.TextAlign = CType(resources.GetObject("_optTestset_0.TextAlign"), System.Drawing.ContentAlignment)
		Me.ToolTip1.SetToolTip(Me._optTestset_0, resources.GetString("_optTestset_0.ToolTip"))
		Me._optTestset_0.Visible = CType(resources.GetObject("_optTestset_0.Visible"), Boolean)
		Me.Label1.AccessibleDescription = resources.GetString("Label1.AccessibleDescription")
		Me.Label1.AccessibleName = resources.GetString("Label1.AccessibleName")
		Me.Label1.Anchor = CType(resources.GetObject("Label1.Anchor"), System.Windows.Forms.AnchorStyles)
		Me.Label1.AutoSize = CType(resources.GetObject("Label1.AutoSize"), Boolean)
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Dock = CType(resources.GetObject("Label1.Dock"), System.Windows.Forms.DockStyle)
		Me.Label1.Enabled = CType(resources.GetObject("Label1.Enabled"), Boolean)
		Me.Label1.Font = CType(resources.GetObject("Label1.Font"), System.Drawing.Font)
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
		Me.Label1.ImageAlign = CType(resources.GetObject("Label1.ImageAlign"), System.Drawing.ContentAlignment)
		Me.Label1.ImageIndex = CType(resources.GetObject("Label1.ImageIndex"), Integer)
		Me.Label1.ImeMode = CType(resources.GetObject("Label1.ImeMode"), System.Windows.Forms.ImeMode)
		Me.Label1.Location = CType(resources.GetObject("Label1.Location"), System.Drawing.Point)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = CType(resources.GetObject("Label1.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me.Label1.Size = CType(resources.GetObject("Label1.Size"), System.Drawing.Size)
		Me.Label1.TabIndex = CType(resources.GetObject("Label1.TabIndex"), Integer)
		Me.Label1.Text = resources.GetString("Label1.Text")
		Me.Label1.TextAlign = CType(resources.GetObject("Label1.TextAlign"), System.Drawing.ContentAlignment)
		Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
		Me.Label1.Visible = CType(resources.GetObject("Label1.Visible"), Boolean)
		Me.btnClose.AccessibleDescription = resources.GetString("btnClose.AccessibleDescription")
		Me.btnClose.AccessibleName = resources.GetString("btnClose.AccessibleName")
		Me.btnClose.Anchor = CType(resources.GetObject("btnClose.Anchor"), System.Windows.Forms.AnchorStyles)
		Me.btnClose.AutoSize = CType(resources.GetObject("btnClose.AutoSize"), Boolean)
		Me.btnClose.BackColor = System.Drawing.SystemColors.Control
		Me.btnClose.BackgroundImage = CType(resources.GetObject("btnClose.BackgroundImage"), System.Drawing.Image)
		Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnClose.Dock = CType(resources.GetObject("btnClose.Dock"), System.Windows.Forms.DockStyle)
		Me.btnClose.Enabled = CType(resources.GetObject("btnClose.Enabled"), Boolean)
		Me.btnClose.Font = CType(resources.GetObject("btnClose.Font"), System.Drawing.Font)
		Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnClose.ImeMode = CType(resources.GetObject("btnClose.ImeMode"), System.Windows.Forms.ImeMode)
		Me.btnClose.Location = CType(resources.GetObject("btnClose.Location"), System.Drawing.Point)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.RightToLeft = CType(resources.GetObject("btnClose.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me.btnClose.Size = CType(resources.GetObject("btnClose.Size"), System.Drawing.Size)
		Me.btnClose.TabIndex = CType(resources.GetObject("btnClose.TabIndex"), Integer)
		Me.btnClose.Text = resources.GetString("btnClose.Text")
		Me.ToolTip1.SetToolTip(Me.btnClose, resources.GetString("btnClose.ToolTip"))
		Me.btnClose.Visible = CType(resources.GetObject("btnClose.Visible"), Boolean)
		Me.btnStop.AccessibleDescription = resources.GetString("btnStop.AccessibleDescription")
		Me.btnStop.AccessibleName = resources.GetString("btnStop.AccessibleName")
		Me.btnStop.Anchor = CType(resources.GetObject("btnStop.Anchor"), System.Windows.Forms.AnchorStyles)
		Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
		Me.btnStop.Appearance = Appearance4
		Me.btnStop.AutoSize = CType(resources.GetObject("btnStop.AutoSize"), Boolean)
		Me.btnStop.BackColor = System.Drawing.SystemColors.Control
		Me.btnStop.BackgroundImage = CType(resources.GetObject("btnStop.BackgroundImage"), System.Drawing.Image)
		Me.btnStop.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnStop.Dock = CType(resources.GetObject("btnStop.Dock"), System.Windows.Forms.DockStyle)
		Me.btnStop.Enabled = CType(resources.GetObject("btnStop.Enabled"), Boolean)
		Me.btnStop.Font = CType(resources.GetObject("btnStop.Font"), System.Drawing.Font)
		Me.btnStop.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnStop.ImeMode = CType(resources.GetObject("btnStop.ImeMode"), System.Windows.Forms.ImeMode)
		Me.btnStop.Location = CType(resources.GetObject("btnStop.Location"), System.Drawing.Point)
		Me.btnStop.Name = "btnStop"
		Me.btnStop.RightToLeft = CType(resources.GetObject("btnStop.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me.btnStop.Size = CType(resources.GetObject("btnStop.Size"), System.Drawing.Size)
		Me.btnStop.TabIndex = CType(resources.GetObject("btnStop.TabIndex"), Integer)
		Me.btnStop.Text = resources.GetString("btnStop.Text")
		Me.ToolTip1.SetToolTip(Me.btnStop, resources.GetString("btnStop.ToolTip"))
		Me.btnStop.Visible = CType(resources.GetObject("btnStop.Visible"), Boolean)
		Me.btnStart.AccessibleDescription = resources.GetString("btnStart.AccessibleDescription")
		Me.btnStart.AccessibleName = resources.GetString("btnStart.AccessibleName")
		Me.btnStart.Anchor = CType(resources.GetObject("btnStart.Anchor"), System.Windows.Forms.AnchorStyles)
		Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
		Me.btnStart.Appearance = Appearance5
		Me.btnStart.AutoSize = CType(resources.GetObject("btnStart.AutoSize"), Boolean)
		Me.btnStart.BackColor = System.Drawing.SystemColors.Control
		Me.btnStart.BackgroundImage = CType(resources.GetObject("btnStart.BackgroundImage"), System.Drawing.Image)
		Me.btnStart.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnStart.Dock = CType(resources.GetObject("btnStart.Dock"), System.Windows.Forms.DockStyle)
		Me.btnStart.Enabled = CType(resources.GetObject("btnStart.Enabled"), Boolean)
		Me.btnStart.Font = CType(resources.GetObject("btnStart.Font"), System.Drawing.Font)
		Me.btnStart.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnStart.ImeMode = CType(resources.GetObject("btnStart.ImeMode"), System.Windows.Forms.ImeMode)
		Me.btnStart.Location = CType(resources.GetObject("btnStart.Location"), System.Drawing.Point)
		Me.btnStart.Name = "btnStart"
		Me.btnStart.RightToLeft = CType(resources.GetObject("btnStart.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me.btnStart.Size = CType(resources.GetObject("btnStart.Size"), System.Drawing.Size)
		Me.btnStart.TabIndex = CType(resources.GetObject("btnStart.TabIndex"), Integer)
		Me.btnStart.Text = resources.GetString("btnStart.Text")
		Me.ToolTip1.SetToolTip(Me.btnStart, resources.GetString("btnStart.ToolTip"))
		Me.btnStart.Visible = CType(resources.GetObject("btnStart.Visible"), Boolean)
		Me.lblStartPrecision.AccessibleDescription = resources.GetString("lblStartPrecision.AccessibleDescription")
		Me.lblStartPrecision.AccessibleName = resources.GetString("lblStartPrecision.AccessibleName")
		Me.lblStartPrecision.Anchor = CType(resources.GetObject("lblStartPrecision.Anchor"), System.Windows.Forms.AnchorStyles)
		Me.lblStartPrecision.AutoSize = CType(resources.GetObject("lblStartPrecision.AutoSize"), Boolean)
		Me.lblStartPrecision.BackColor = System.Drawing.SystemColors.Control
		Me.lblStartPrecision.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStartPrecision.Dock = CType(resources.GetObject("lblStartPrecision.Dock"), System.Windows.Forms.DockStyle)
		Me.lblStartPrecision.Enabled = CType(resources.GetObject("lblStartPrecision.Enabled"), Boolean)
		Me.lblStartPrecision.Font = CType(resources.GetObject("lblStartPrecision.Font"), System.Drawing.Font)
		Me.lblStartPrecision.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblStartPrecision.Image = CType(resources.GetObject("lblStartPrecision.Image"), System.Drawing.Image)
		Me.lblStartPrecision.ImageAlign = CType(resources.GetObject("lblStartPrecision.ImageAlign"), System.Drawing.ContentAlignment)
		Me.lblStartPrecision.ImageIndex = CType(resources.GetObject("lblStartPrecision.ImageIndex"), Integer)
		Me.lblStartPrecision.ImeMode = CType(resources.GetObject("lblStartPrecision.ImeMode"), System.Windows.Forms.ImeMode)
		Me.lblStartPrecision.Location = CType(resources.GetObject("lblStartPrecision.Location"), System.Drawing.Point)
		Me.lblStartPrecision.Name = "lblStartPrecision"
		Me.lblStartPrecision.RightToLeft = CType(resources.GetObject("lblStartPrecision.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me.lblStartPrecision.Size = CType(resources.GetObject("lblStartPrecision.Size"), System.Drawing.Size)
		Me.lblStartPrecision.TabIndex = CType(resources.GetObject("lblStartPrecision.TabIndex"), Integer)
		Me.lblStartPrecision.Text = resources.GetString("lblStartPrecision.Text")
		Me.lblStartPrecision.TextAlign = CType(resources.GetObject("lblStartPrecision.TextAlign"), System.Drawing.ContentAlignment)
		Me.ToolTip1.SetToolTip(Me.lblStartPrecision, resources.GetString("lblStartPrecision.ToolTip"))
		Me.lblStartPrecision.Visible = CType(resources.GetObject("lblStartPrecision.Visible"), Boolean)
		Me.Label3.AccessibleDescription = resources.GetString("Label3.AccessibleDescription")
		Me.Label3.AccessibleName = resources.GetString("Label3.AccessibleName")
		Me.Label3.Anchor = CType(resources.GetObject("Label3.Anchor"), System.Windows.Forms.AnchorStyles)
		Me.Label3.AutoSize = CType(resources.GetObject("Label3.AutoSize"), Boolean)
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Dock = CType(resources.GetObject("Label3.Dock"), System.Windows.Forms.DockStyle)
		Me.Label3.Enabled = CType(resources.GetObject("Label3.Enabled"), Boolean)
		Me.Label3.Font = CType(resources.GetObject("Label3.Font"), System.Drawing.Font)
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
		Me.Label3.ImageAlign = CType(resources.GetObject("Label3.ImageAlign"), System.Drawing.ContentAlignment)
		Me.Label3.ImageIndex = CType(resources.GetObject("Label3.ImageIndex"), Integer)
		Me.Label3.ImeMode = CType(resources.GetObject("Label3.ImeMode"), System.Windows.Forms.ImeMode)
		Me.Label3.Location = CType(resources.GetObject("Label3.Location"), System.Drawing.Point)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = CType(resources.GetObject("Label3.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me.Label3.Size = CType(resources.GetObject("Label3.Size"), System.Drawing.Size)
		Me.Label3.TabIndex = CType(resources.GetObject("Label3.TabIndex"), Integer)
		Me.Label3.Text = resources.GetString("Label3.Text")
		Me.Label3.TextAlign = CType(resources.GetObject("Label3.TextAlign"), System.Drawing.ContentAlignment)
		Me.ToolTip1.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
		Me.Label3.Visible = CType(resources.GetObject("Label3.Visible"), Boolean)
		Me.lblMaxPrecision.AccessibleDescription = resources.GetString("lblMaxPrecision.AccessibleDescription")
		Me.lblMaxPrecision.AccessibleName = resources.GetString("lblMaxPrecision.AccessibleName")
		Me.lblMaxPrecision.Anchor = CType(resources.GetObject("lblMaxPrecision.Anchor"), System.Windows.Forms.AnchorStyles)
		Me.lblMaxPrecision.AutoSize = CType(resources.GetObject("lblMaxPrecision.AutoSize"), Boolean)
		Me.lblMaxPrecision.BackColor = System.Drawing.SystemColors.Control
		Me.lblMaxPrecision.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMaxPrecision.Dock = CType(resources.GetObject("lblMaxPrecision.Dock"), System.Windows.Forms.DockStyle)
		Me.lblMaxPrecision.Enabled = CType(resources.GetObject("lblMaxPrecision.Enabled"), Boolean)
		Me.lblMaxPrecision.Font = CType(resources.GetObject("lblMaxPrecision.Font"), System.Drawing.Font)
		Me.lblMaxPrecision.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMaxPrecision.Image = CType(resources.GetObject("lblMaxPrecision.Image"), System.Drawing.Image)
		Me.lblMaxPrecision.ImageAlign = CType(resources.GetObject("lblMaxPrecision.ImageAlign"), System.Drawing.ContentAlignment)
		Me.lblMaxPrecision.ImageIndex = CType(resources.GetObject("lblMaxPrecision.ImageIndex"), Integer)
		Me.lblMaxPrecision.ImeMode = CType(resources.GetObject("lblMaxPrecision.ImeMode"), System.Windows.Forms.ImeMode)
		Me.lblMaxPrecision.Location = CType(resources.GetObject("lblMaxPrecision.Location"), System.Drawing.Point)
		Me.lblMaxPrecision.Name = "lblMaxPrecision"
		Me.lblMaxPrecision.RightToLeft = CType(resources.GetObject("lblMaxPrecision.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me.lblMaxPrecision.Size = CType(resources.GetObject("lblMaxPrecision.Size"), System.Drawing.Size)
		Me.lblMaxPrecision.TabIndex = CType(resources.GetObject("lblMaxPrecision.TabIndex"), Integer)
		Me.lblMaxPrecision.Text = resources.GetString("lblMaxPrecision.Text")
		Me.lblMaxPrecision.TextAlign = CType(resources.GetObject("lblMaxPrecision.TextAlign"), System.Drawing.ContentAlignment)
		Me.ToolTip1.SetToolTip(Me.lblMaxPrecision, resources.GetString("lblMaxPrecision.ToolTip"))
		Me.lblMaxPrecision.Visible = CType(resources.GetObject("lblMaxPrecision.Visible"), Boolean)
		Me.Label2.AccessibleDescription = resources.GetString("Label2.AccessibleDescription")
		Me.Label2.AccessibleName = resources.GetString("Label2.AccessibleName")
		Me.Label2.Anchor = CType(resources.GetObject("Label2.Anchor"), System.Windows.Forms.AnchorStyles)
		Me.Label2.AutoSize = CType(resources.GetObject("Label2.AutoSize"), Boolean)
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Dock = CType(resources.GetObject("Label2.Dock"), System.Windows.Forms.DockStyle)
		Me.Label2.Enabled = CType(resources.GetObject("Label2.Enabled"), Boolean)
		Me.Label2.Font = CType(resources.GetObject("Label2.Font"), System.Drawing.Font)
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
		Me.Label2.ImageAlign = CType(resources.GetObject("Label2.ImageAlign"), System.Drawing.ContentAlignment)
		Me.Label2.ImageIndex = CType(resources.GetObject("Label2.ImageIndex"), Integer)
		Me.Label2.ImeMode = CType(resources.GetObject("Label2.ImeMode"), System.Windows.Forms.ImeMode)
		Me.Label2.Location = CType(resources.GetObject("Label2.Location"), System.Drawing.Point)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = CType(resources.GetObject("Label2.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me.Label2.Size = CType(resources.GetObject("Label2.Size"), System.Drawing.Size)
		Me.Label2.TabIndex = CType(resources.GetObject("Label2.TabIndex"), Integer)
		Me.Label2.Text = resources.GetString("Label2.Text")
		Me.Label2.TextAlign = CType(resources.GetObject("Label2.TextAlign"), System.Drawing.ContentAlignment)
		Me.ToolTip1.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
		Me.Label2.Visible = CType(resources.GetObject("Label2.Visible"), Boolean)
		Me.ProgressBar1.AccessibleDescription = resources.GetString("ProgressBar1.AccessibleDescription")
		Me.ProgressBar1.AccessibleName = resources.GetString("ProgressBar1.AccessibleName")
		Me.ProgressBar1.Anchor = CType(resources.GetObject("ProgressBar1.Anchor"), System.Windows.Forms.AnchorStyles)
		Me.ProgressBar1.BackgroundImage = CType(resources.GetObject("ProgressBar1.BackgroundImage"), System.Drawing.Image)
		Me.ProgressBar1.Dock = CType(resources.GetObject("ProgressBar1.Dock"), System.Windows.Forms.DockStyle)
		Me.ProgressBar1.Enabled = CType(resources.GetObject("ProgressBar1.Enabled"), Boolean)
		Me.ProgressBar1.Font = CType(resources.GetObject("ProgressBar1.Font"), System.Drawing.Font)
		Me.ProgressBar1.ImeMode = CType(resources.GetObject("ProgressBar1.ImeMode"), System.Windows.Forms.ImeMode)
		Me.ProgressBar1.Location = CType(resources.GetObject("ProgressBar1.Location"), System.Drawing.Point)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.RightToLeft = CType(resources.GetObject("ProgressBar1.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me.ProgressBar1.Size = CType(resources.GetObject("ProgressBar1.Size"), System.Drawing.Size)
		Me.ProgressBar1.TabIndex = CType(resources.GetObject("ProgressBar1.TabIndex"), Integer)
		Me.ProgressBar1.Text = resources.GetString("ProgressBar1.Text")
		Me.ToolTip1.SetToolTip(Me.ProgressBar1, resources.GetString("ProgressBar1.ToolTip"))
		Me.ProgressBar1.Visible = CType(resources.GetObject("ProgressBar1.Visible"), Boolean)
		Me.StatusBar1.AccessibleDescription = resources.GetString("StatusBar1.AccessibleDescription")
		Me.StatusBar1.AccessibleName = resources.GetString("StatusBar1.AccessibleName")
		Me.StatusBar1.Anchor = CType(resources.GetObject("StatusBar1.Anchor"), System.Windows.Forms.AnchorStyles)
		Me.StatusBar1.BackgroundImage = CType(resources.GetObject("StatusBar1.BackgroundImage"), System.Drawing.Image)
		Me.StatusBar1.Dock = CType(resources.GetObject("StatusBar1.Dock"), System.Windows.Forms.DockStyle)
		Me.StatusBar1.Enabled = CType(resources.GetObject("StatusBar1.Enabled"), Boolean)
		Me.StatusBar1.Font = CType(resources.GetObject("StatusBar1.Font"), System.Drawing.Font)
		Me.StatusBar1.ImeMode = CType(resources.GetObject("StatusBar1.ImeMode"), System.Windows.Forms.ImeMode)
		Me.StatusBar1.Location = CType(resources.GetObject("StatusBar1.Location"), System.Drawing.Point)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3})
		Me.StatusBar1.RightToLeft = CType(resources.GetObject("StatusBar1.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me.StatusBar1.ShowPanels = True
		Me.StatusBar1.Size = CType(resources.GetObject("StatusBar1.Size"), System.Drawing.Size)
		Me.StatusBar1.TabIndex = CType(resources.GetObject("StatusBar1.TabIndex"), Integer)
		Me.StatusBar1.Text = resources.GetString("StatusBar1.Text")
		Me.ToolTip1.SetToolTip(Me.StatusBar1, resources.GetString("StatusBar1.ToolTip"))
		Me.StatusBar1.Visible = CType(resources.GetObject("StatusBar1.Visible"), Boolean)
		Me.StatusBarPanel1.Alignment = CType(resources.GetObject("StatusBarPanel1.Alignment"), System.Windows.Forms.HorizontalAlignment)
		Me.StatusBarPanel1.Icon = CType(resources.GetObject("StatusBarPanel1.Icon"), System.Drawing.Icon)
		Me.StatusBarPanel1.MinWidth = CType(resources.GetObject("StatusBarPanel1.MinWidth"), Integer)
		Me.StatusBarPanel1.Text = resources.GetString("StatusBarPanel1.Text")
		Me.StatusBarPanel1.ToolTipText = resources.GetString("StatusBarPanel1.ToolTipText")
		Me.StatusBarPanel1.Width = CType(resources.GetObject("StatusBarPanel1.Width"), Integer)
		Me.StatusBarPanel2.Alignment = CType(resources.GetObject("StatusBarPanel2.Alignment"), System.Windows.Forms.HorizontalAlignment)
		Me.StatusBarPanel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
		Me.StatusBarPanel2.Icon = CType(resources.GetObject("StatusBarPanel2.Icon"), System.Drawing.Icon)
		Me.StatusBarPanel2.MinWidth = CType(resources.GetObject("StatusBarPanel2.MinWidth"), Integer)
		Me.StatusBarPanel2.Text = resources.GetString("StatusBarPanel2.Text")
		Me.StatusBarPanel2.ToolTipText = resources.GetString("StatusBarPanel2.ToolTipText")
		Me.StatusBarPanel2.Width = CType(resources.GetObject("StatusBarPanel2.Width"), Integer)
		Me.StatusBarPanel3.Alignment = CType(resources.GetObject("StatusBarPanel3.Alignment"), System.Windows.Forms.HorizontalAlignment)
		Me.StatusBarPanel3.Icon = CType(resources.GetObject("StatusBarPanel3.Icon"), System.Drawing.Icon)
		Me.StatusBarPanel3.MinWidth = CType(resources.GetObject("StatusBarPanel3.MinWidth"), Integer)
		Me.StatusBarPanel3.Text = resources.GetString("StatusBarPanel3.Text")
		Me.StatusBarPanel3.ToolTipText = resources.GetString("StatusBarPanel3.ToolTipText")
		Me.StatusBarPanel3.Width = CType(resources.GetObject("StatusBarPanel3.Width"), Integer)
		Me.btnHelp.AccessibleDescription = resources.GetString("btnHelp.AccessibleDescription")
		Me.btnHelp.AccessibleName = resources.GetString("btnHelp.AccessibleName")
		Me.btnHelp.Anchor = CType(resources.GetObject("btnHelp.Anchor"), System.Windows.Forms.AnchorStyles)
		Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
		Me.btnHelp.Appearance = Appearance6
		Me.btnHelp.AutoSize = CType(resources.GetObject("btnHelp.AutoSize"), Boolean)
		Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
		Me.btnHelp.BackgroundImage = CType(resources.GetObject("btnHelp.BackgroundImage"), System.Drawing.Image)
		Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnHelp.Dock = CType(resources.GetObject("btnHelp.Dock"), System.Windows.Forms.DockStyle)
		Me.btnHelp.Enabled = CType(resources.GetObject("btnHelp.Enabled"), Boolean)
		Me.btnHelp.Font = CType(resources.GetObject("btnHelp.Font"), System.Drawing.Font)
		Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnHelp.ImeMode = CType(resources.GetObject("btnHelp.ImeMode"), System.Windows.Forms.ImeMode)
		Me.btnHelp.Location = CType(resources.GetObject("btnHelp.Location"), System.Drawing.Point)
		Me.btnHelp.Name = "btnHelp"
		Me.btnHelp.RightToLeft = CType(resources.GetObject("btnHelp.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me.btnHelp.Size = CType(resources.GetObject("btnHelp.Size"), System.Drawing.Size)
		Me.btnHelp.TabIndex = CType(resources.GetObject("btnHelp.TabIndex"), Integer)
		Me.btnHelp.Text = resources.GetString("btnHelp.Text")
		Me.ToolTip1.SetToolTip(Me.btnHelp, resources.GetString("btnHelp.ToolTip"))
		Me.btnHelp.Visible = CType(resources.GetObject("btnHelp.Visible"), Boolean)
		Me.FolderBrowserDialog1.Description = resources.GetString("FolderBrowserDialog1.Description")
		Me.FolderBrowserDialog1.SelectedPath = resources.GetString("FolderBrowserDialog1.SelectedPath")
		Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
		Me.AccessibleName = resources.GetString("$this.AccessibleName")
		Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
		Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
		Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
		Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
		Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.ProgressBar1)
		Me.Controls.Add(Me.MSChart1)
		Me.Controls.Add(Me.btnAdvanced)
		Me.Controls.Add(Me.CscErrorMatrix1)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.btnClose)
		Me.Controls.Add(Me.btnStop)
		Me.Controls.Add(Me.btnStart)
		Me.Controls.Add(Me.lblStartPrecision)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.lblMaxPrecision)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.btnHelp)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
		Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
		Me.KeyPreview = True
		Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
		Me.MaximizeBox = False
		Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
		Me.MinimizeBox = False
		Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
		Me.Name = "frmAutoOpt"
		Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
		Me.ShowInTaskbar = False
		Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
		Me.Text = resources.GetString("$this.Text")
		Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
		CType(Me.MSChart1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.CscErrorMatrix1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Frame1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame1.ResumeLayout(False)
		CType(Me.txtTestsetPath, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.optTestset, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents MSChart1 As AxMSChart20Lib.AxMSChart
	Public WithEvents btnAdvanced As Infragistics.Win.Misc.UltraButton
	Public WithEvents CscErrorMatrix1 As Galtarix.Cascade.Stat.AxCscErrorMatrix
	Public WithEvents btnSelTestset As Infragistics.Win.Misc.UltraButton
	Public WithEvents txtTestsetPath As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Public WithEvents _optTestset_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optTestset_0 As System.Windows.Forms.RadioButton
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As Infragistics.Win.Misc.UltraGroupBox
	Public WithEvents btnClose As Infragistics.Win.Misc.UltraButton
	Public WithEvents btnStop As Infragistics.Win.Misc.UltraButton
	Public WithEvents btnStart As Infragistics.Win.Misc.UltraButton
	Public WithEvents lblStartPrecision As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents lblMaxPrecision As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents optTestset As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
	Friend WithEvents ProgressBar1 As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
	Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
	Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
	Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
	Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
	Public WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
#End Region 
End Class
