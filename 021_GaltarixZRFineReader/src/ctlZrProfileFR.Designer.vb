Partial Public Class ctlZrProfileFR
	Inherits System.Windows.Forms.UserControl

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlZrProfileFR))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Me.lblLang = New System.Windows.Forms.Label
        Me.chkLBLanguages = New System.Windows.Forms.CheckedListBox
        Me.grpLanguages = New Infragistics.Win.Misc.UltraGroupBox
        Me.optNumeric = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.GroupBox3 = New Infragistics.Win.Misc.UltraGroupBox
        Me.tbProhibitedLetters = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblProhibitedLetters = New System.Windows.Forms.Label
        Me.cmbImpliedTextCategory = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblImpliedTextCategory = New System.Windows.Forms.Label
        Me.GroupBox2 = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkSingleLine = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkSingleColumn = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkOneLinePerBlock = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkOneWordPerLine = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.GroupBox4 = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkRemoveNoise = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.nudCellsCount = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.cmbCaseRecogMode = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblCaseRecogMode = New System.Windows.Forms.Label
        Me.pbSampleFMT = New System.Windows.Forms.PictureBox
        Me.chkFastMode = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.lblCellsCount = New System.Windows.Forms.Label
        Me.cmbFieldMarkingType = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblFieldMarkingType = New System.Windows.Forms.Label
        Me.chkProhibitItalic = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkProhibitSubscript = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkProhibitSuperscript = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.GroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkGothic = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkMicrE13B = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkOCRB = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkOCRA = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkHandprint = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkIndex = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkMatrix = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkTypewriter = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkNormal = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cmbWritingStyle = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblWritingStyle = New System.Windows.Forms.Label
        Me.ilFMT = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.grpLanguages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLanguages.SuspendLayout()
        CType(Me.optNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.tbProhibitedLetters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbImpliedTextCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.GroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.nudCellsCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCaseRecogMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFieldMarkingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cmbWritingStyle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLang
        '
        Me.lblLang.AccessibleDescription = resources.GetString("lblLang.AccessibleDescription")
        Me.lblLang.AccessibleName = resources.GetString("lblLang.AccessibleName")
        Me.lblLang.Anchor = CType(resources.GetObject("lblLang.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblLang.AutoSize = CType(resources.GetObject("lblLang.AutoSize"), Boolean)
        Me.lblLang.BackColor = System.Drawing.Color.Transparent
        Me.lblLang.Dock = CType(resources.GetObject("lblLang.Dock"), System.Windows.Forms.DockStyle)
        Me.lblLang.Enabled = CType(resources.GetObject("lblLang.Enabled"), Boolean)
        Me.lblLang.Font = CType(resources.GetObject("lblLang.Font"), System.Drawing.Font)
        Me.lblLang.Image = CType(resources.GetObject("lblLang.Image"), System.Drawing.Image)
        Me.lblLang.ImageAlign = CType(resources.GetObject("lblLang.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblLang.ImageIndex = CType(resources.GetObject("lblLang.ImageIndex"), Integer)
        Me.lblLang.ImeMode = CType(resources.GetObject("lblLang.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblLang.Location = CType(resources.GetObject("lblLang.Location"), System.Drawing.Point)
        Me.lblLang.Name = "lblLang"
        Me.lblLang.RightToLeft = CType(resources.GetObject("lblLang.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblLang.Size = CType(resources.GetObject("lblLang.Size"), System.Drawing.Size)
        Me.lblLang.TabIndex = CType(resources.GetObject("lblLang.TabIndex"), Integer)
        Me.lblLang.Text = resources.GetString("lblLang.Text")
        Me.lblLang.TextAlign = CType(resources.GetObject("lblLang.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblLang.Visible = CType(resources.GetObject("lblLang.Visible"), Boolean)
        '
        'chkLBLanguages
        '
        Me.chkLBLanguages.AccessibleDescription = resources.GetString("chkLBLanguages.AccessibleDescription")
        Me.chkLBLanguages.AccessibleName = resources.GetString("chkLBLanguages.AccessibleName")
        Me.chkLBLanguages.Anchor = CType(resources.GetObject("chkLBLanguages.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkLBLanguages.BackgroundImage = CType(resources.GetObject("chkLBLanguages.BackgroundImage"), System.Drawing.Image)
        Me.chkLBLanguages.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.chkLBLanguages.CheckOnClick = True
        Me.chkLBLanguages.ColumnWidth = CType(resources.GetObject("chkLBLanguages.ColumnWidth"), Integer)
        Me.chkLBLanguages.Dock = CType(resources.GetObject("chkLBLanguages.Dock"), System.Windows.Forms.DockStyle)
        Me.chkLBLanguages.Enabled = CType(resources.GetObject("chkLBLanguages.Enabled"), Boolean)
        Me.chkLBLanguages.Font = CType(resources.GetObject("chkLBLanguages.Font"), System.Drawing.Font)
        Me.chkLBLanguages.HorizontalExtent = CType(resources.GetObject("chkLBLanguages.HorizontalExtent"), Integer)
        Me.chkLBLanguages.HorizontalScrollbar = CType(resources.GetObject("chkLBLanguages.HorizontalScrollbar"), Boolean)
        Me.chkLBLanguages.ImeMode = CType(resources.GetObject("chkLBLanguages.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkLBLanguages.IntegralHeight = CType(resources.GetObject("chkLBLanguages.IntegralHeight"), Boolean)
        Me.chkLBLanguages.Location = CType(resources.GetObject("chkLBLanguages.Location"), System.Drawing.Point)
        Me.chkLBLanguages.Name = "chkLBLanguages"
        Me.chkLBLanguages.RightToLeft = CType(resources.GetObject("chkLBLanguages.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkLBLanguages.ScrollAlwaysVisible = CType(resources.GetObject("chkLBLanguages.ScrollAlwaysVisible"), Boolean)
        Me.chkLBLanguages.Size = CType(resources.GetObject("chkLBLanguages.Size"), System.Drawing.Size)
        Me.chkLBLanguages.Sorted = True
        Me.chkLBLanguages.TabIndex = CType(resources.GetObject("chkLBLanguages.TabIndex"), Integer)
        Me.chkLBLanguages.Visible = CType(resources.GetObject("chkLBLanguages.Visible"), Boolean)
        '
        'grpLanguages
        '
        Me.grpLanguages.AccessibleDescription = resources.GetString("grpLanguages.AccessibleDescription")
        Me.grpLanguages.AccessibleName = resources.GetString("grpLanguages.AccessibleName")
        Me.grpLanguages.Anchor = CType(resources.GetObject("grpLanguages.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.grpLanguages.BackgroundImage = CType(resources.GetObject("grpLanguages.BackgroundImage"), System.Drawing.Image)
        Me.grpLanguages.Controls.Add(Me.chkLBLanguages)
        Me.grpLanguages.Controls.Add(Me.optNumeric)
        Me.grpLanguages.Controls.Add(Me.lblLang)
        Me.grpLanguages.Dock = CType(resources.GetObject("grpLanguages.Dock"), System.Windows.Forms.DockStyle)
        Me.grpLanguages.Enabled = CType(resources.GetObject("grpLanguages.Enabled"), Boolean)
        Me.grpLanguages.Font = CType(resources.GetObject("grpLanguages.Font"), System.Drawing.Font)
        Me.grpLanguages.ImeMode = CType(resources.GetObject("grpLanguages.ImeMode"), System.Windows.Forms.ImeMode)
        Me.grpLanguages.Location = CType(resources.GetObject("grpLanguages.Location"), System.Drawing.Point)
        Me.grpLanguages.Name = "grpLanguages"
        Me.grpLanguages.RightToLeft = CType(resources.GetObject("grpLanguages.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.grpLanguages.Size = CType(resources.GetObject("grpLanguages.Size"), System.Drawing.Size)
        Me.grpLanguages.SupportThemes = False
        Me.grpLanguages.TabIndex = CType(resources.GetObject("grpLanguages.TabIndex"), Integer)
        Me.grpLanguages.Text = resources.GetString("grpLanguages.Text")
        Me.grpLanguages.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.grpLanguages.Visible = CType(resources.GetObject("grpLanguages.Visible"), Boolean)
        '
        'optNumeric
        '
        Me.optNumeric.AccessibleDescription = resources.GetString("optNumeric.AccessibleDescription")
        Me.optNumeric.AccessibleName = resources.GetString("optNumeric.AccessibleName")
        Me.optNumeric.Anchor = CType(resources.GetObject("optNumeric.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.optNumeric.BackColor = System.Drawing.Color.Transparent
        Me.optNumeric.BackgroundImage = CType(resources.GetObject("optNumeric.BackgroundImage"), System.Drawing.Image)
        Me.optNumeric.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optNumeric.CheckedIndex = 1
        Me.optNumeric.Dock = CType(resources.GetObject("optNumeric.Dock"), System.Windows.Forms.DockStyle)
        Me.optNumeric.Enabled = CType(resources.GetObject("optNumeric.Enabled"), Boolean)
        Me.optNumeric.Font = CType(resources.GetObject("optNumeric.Font"), System.Drawing.Font)
        Me.optNumeric.ImeMode = CType(resources.GetObject("optNumeric.ImeMode"), System.Windows.Forms.ImeMode)
        Me.optNumeric.ItemAppearance = Appearance1
        ValueListItem1.DataValue = "Numeric"
        ValueListItem1.DisplayText = resources.GetString("ValueListItem1.DisplayText")
        ValueListItem2.DataValue = "Alphanumeric"
        ValueListItem2.DisplayText = resources.GetString("ValueListItem2.DisplayText")
        Me.optNumeric.Items.Add(ValueListItem1)
        Me.optNumeric.Items.Add(ValueListItem2)
        Me.optNumeric.ItemSpacingVertical = 8
        Me.optNumeric.Location = CType(resources.GetObject("optNumeric.Location"), System.Drawing.Point)
        Me.optNumeric.Name = "optNumeric"
        Me.optNumeric.RightToLeft = CType(resources.GetObject("optNumeric.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.optNumeric.Size = CType(resources.GetObject("optNumeric.Size"), System.Drawing.Size)
        Me.optNumeric.TabIndex = CType(resources.GetObject("optNumeric.TabIndex"), Integer)
        Me.optNumeric.Text = resources.GetString("optNumeric.Text")
        Me.optNumeric.TextIndentation = 4
        Me.optNumeric.Visible = CType(resources.GetObject("optNumeric.Visible"), Boolean)
        '
        'GroupBox3
        '
        Me.GroupBox3.AccessibleDescription = resources.GetString("GroupBox3.AccessibleDescription")
        Me.GroupBox3.AccessibleName = resources.GetString("GroupBox3.AccessibleName")
        Me.GroupBox3.Anchor = CType(resources.GetObject("GroupBox3.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackgroundImage = CType(resources.GetObject("GroupBox3.BackgroundImage"), System.Drawing.Image)
        Me.GroupBox3.Controls.Add(Me.tbProhibitedLetters)
        Me.GroupBox3.Controls.Add(Me.lblProhibitedLetters)
        Me.GroupBox3.Controls.Add(Me.cmbImpliedTextCategory)
        Me.GroupBox3.Controls.Add(Me.lblImpliedTextCategory)
        Me.GroupBox3.Dock = CType(resources.GetObject("GroupBox3.Dock"), System.Windows.Forms.DockStyle)
        Me.GroupBox3.Enabled = CType(resources.GetObject("GroupBox3.Enabled"), Boolean)
        Me.GroupBox3.Font = CType(resources.GetObject("GroupBox3.Font"), System.Drawing.Font)
        Me.GroupBox3.ImeMode = CType(resources.GetObject("GroupBox3.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GroupBox3.Location = CType(resources.GetObject("GroupBox3.Location"), System.Drawing.Point)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.RightToLeft = CType(resources.GetObject("GroupBox3.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GroupBox3.Size = CType(resources.GetObject("GroupBox3.Size"), System.Drawing.Size)
        Me.GroupBox3.SupportThemes = False
        Me.GroupBox3.TabIndex = CType(resources.GetObject("GroupBox3.TabIndex"), Integer)
        Me.GroupBox3.Text = resources.GetString("GroupBox3.Text")
        Me.GroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.GroupBox3.Visible = CType(resources.GetObject("GroupBox3.Visible"), Boolean)
        '
        'tbProhibitedLetters
        '
        Me.tbProhibitedLetters.AccessibleDescription = resources.GetString("tbProhibitedLetters.AccessibleDescription")
        Me.tbProhibitedLetters.AccessibleName = resources.GetString("tbProhibitedLetters.AccessibleName")
        Me.tbProhibitedLetters.Anchor = CType(resources.GetObject("tbProhibitedLetters.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.tbProhibitedLetters.BackgroundImage = CType(resources.GetObject("tbProhibitedLetters.BackgroundImage"), System.Drawing.Image)
        Me.tbProhibitedLetters.Dock = CType(resources.GetObject("tbProhibitedLetters.Dock"), System.Windows.Forms.DockStyle)
        Me.tbProhibitedLetters.Enabled = CType(resources.GetObject("tbProhibitedLetters.Enabled"), Boolean)
        Me.tbProhibitedLetters.Font = CType(resources.GetObject("tbProhibitedLetters.Font"), System.Drawing.Font)
        Me.tbProhibitedLetters.ImeMode = CType(resources.GetObject("tbProhibitedLetters.ImeMode"), System.Windows.Forms.ImeMode)
        Me.tbProhibitedLetters.Location = CType(resources.GetObject("tbProhibitedLetters.Location"), System.Drawing.Point)
        Me.tbProhibitedLetters.Name = "tbProhibitedLetters"
        Me.tbProhibitedLetters.RightToLeft = CType(resources.GetObject("tbProhibitedLetters.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.tbProhibitedLetters.Size = CType(resources.GetObject("tbProhibitedLetters.Size"), System.Drawing.Size)
        Me.tbProhibitedLetters.TabIndex = CType(resources.GetObject("tbProhibitedLetters.TabIndex"), Integer)
        Me.tbProhibitedLetters.Text = resources.GetString("tbProhibitedLetters.Text")
        Me.tbProhibitedLetters.Visible = CType(resources.GetObject("tbProhibitedLetters.Visible"), Boolean)
        '
        'lblProhibitedLetters
        '
        Me.lblProhibitedLetters.AccessibleDescription = resources.GetString("lblProhibitedLetters.AccessibleDescription")
        Me.lblProhibitedLetters.AccessibleName = resources.GetString("lblProhibitedLetters.AccessibleName")
        Me.lblProhibitedLetters.Anchor = CType(resources.GetObject("lblProhibitedLetters.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblProhibitedLetters.AutoSize = CType(resources.GetObject("lblProhibitedLetters.AutoSize"), Boolean)
        Me.lblProhibitedLetters.BackColor = System.Drawing.Color.Transparent
        Me.lblProhibitedLetters.Dock = CType(resources.GetObject("lblProhibitedLetters.Dock"), System.Windows.Forms.DockStyle)
        Me.lblProhibitedLetters.Enabled = CType(resources.GetObject("lblProhibitedLetters.Enabled"), Boolean)
        Me.lblProhibitedLetters.Font = CType(resources.GetObject("lblProhibitedLetters.Font"), System.Drawing.Font)
        Me.lblProhibitedLetters.Image = CType(resources.GetObject("lblProhibitedLetters.Image"), System.Drawing.Image)
        Me.lblProhibitedLetters.ImageAlign = CType(resources.GetObject("lblProhibitedLetters.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblProhibitedLetters.ImageIndex = CType(resources.GetObject("lblProhibitedLetters.ImageIndex"), Integer)
        Me.lblProhibitedLetters.ImeMode = CType(resources.GetObject("lblProhibitedLetters.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblProhibitedLetters.Location = CType(resources.GetObject("lblProhibitedLetters.Location"), System.Drawing.Point)
        Me.lblProhibitedLetters.Name = "lblProhibitedLetters"
        Me.lblProhibitedLetters.RightToLeft = CType(resources.GetObject("lblProhibitedLetters.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblProhibitedLetters.Size = CType(resources.GetObject("lblProhibitedLetters.Size"), System.Drawing.Size)
        Me.lblProhibitedLetters.TabIndex = CType(resources.GetObject("lblProhibitedLetters.TabIndex"), Integer)
        Me.lblProhibitedLetters.Text = resources.GetString("lblProhibitedLetters.Text")
        Me.lblProhibitedLetters.TextAlign = CType(resources.GetObject("lblProhibitedLetters.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblProhibitedLetters.Visible = CType(resources.GetObject("lblProhibitedLetters.Visible"), Boolean)
        '
        'cmbImpliedTextCategory
        '
        Me.cmbImpliedTextCategory.AccessibleDescription = resources.GetString("cmbImpliedTextCategory.AccessibleDescription")
        Me.cmbImpliedTextCategory.AccessibleName = resources.GetString("cmbImpliedTextCategory.AccessibleName")
        Me.cmbImpliedTextCategory.Anchor = CType(resources.GetObject("cmbImpliedTextCategory.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmbImpliedTextCategory.BackgroundImage = CType(resources.GetObject("cmbImpliedTextCategory.BackgroundImage"), System.Drawing.Image)
        Me.cmbImpliedTextCategory.Dock = CType(resources.GetObject("cmbImpliedTextCategory.Dock"), System.Windows.Forms.DockStyle)
        Me.cmbImpliedTextCategory.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbImpliedTextCategory.Enabled = CType(resources.GetObject("cmbImpliedTextCategory.Enabled"), Boolean)
        Me.cmbImpliedTextCategory.Font = CType(resources.GetObject("cmbImpliedTextCategory.Font"), System.Drawing.Font)
        Me.cmbImpliedTextCategory.ImeMode = CType(resources.GetObject("cmbImpliedTextCategory.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmbImpliedTextCategory.Location = CType(resources.GetObject("cmbImpliedTextCategory.Location"), System.Drawing.Point)
        Me.cmbImpliedTextCategory.MaxLength = 0
        Me.cmbImpliedTextCategory.Name = "cmbImpliedTextCategory"
        Me.cmbImpliedTextCategory.RightToLeft = CType(resources.GetObject("cmbImpliedTextCategory.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmbImpliedTextCategory.Size = CType(resources.GetObject("cmbImpliedTextCategory.Size"), System.Drawing.Size)
        Me.cmbImpliedTextCategory.TabIndex = CType(resources.GetObject("cmbImpliedTextCategory.TabIndex"), Integer)
        Me.cmbImpliedTextCategory.Text = resources.GetString("cmbImpliedTextCategory.Text")
        Me.cmbImpliedTextCategory.Visible = CType(resources.GetObject("cmbImpliedTextCategory.Visible"), Boolean)
        '
        'lblImpliedTextCategory
        '
        Me.lblImpliedTextCategory.AccessibleDescription = resources.GetString("lblImpliedTextCategory.AccessibleDescription")
        Me.lblImpliedTextCategory.AccessibleName = resources.GetString("lblImpliedTextCategory.AccessibleName")
        Me.lblImpliedTextCategory.Anchor = CType(resources.GetObject("lblImpliedTextCategory.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblImpliedTextCategory.AutoSize = CType(resources.GetObject("lblImpliedTextCategory.AutoSize"), Boolean)
        Me.lblImpliedTextCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblImpliedTextCategory.Dock = CType(resources.GetObject("lblImpliedTextCategory.Dock"), System.Windows.Forms.DockStyle)
        Me.lblImpliedTextCategory.Enabled = CType(resources.GetObject("lblImpliedTextCategory.Enabled"), Boolean)
        Me.lblImpliedTextCategory.Font = CType(resources.GetObject("lblImpliedTextCategory.Font"), System.Drawing.Font)
        Me.lblImpliedTextCategory.Image = CType(resources.GetObject("lblImpliedTextCategory.Image"), System.Drawing.Image)
        Me.lblImpliedTextCategory.ImageAlign = CType(resources.GetObject("lblImpliedTextCategory.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblImpliedTextCategory.ImageIndex = CType(resources.GetObject("lblImpliedTextCategory.ImageIndex"), Integer)
        Me.lblImpliedTextCategory.ImeMode = CType(resources.GetObject("lblImpliedTextCategory.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblImpliedTextCategory.Location = CType(resources.GetObject("lblImpliedTextCategory.Location"), System.Drawing.Point)
        Me.lblImpliedTextCategory.Name = "lblImpliedTextCategory"
        Me.lblImpliedTextCategory.RightToLeft = CType(resources.GetObject("lblImpliedTextCategory.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblImpliedTextCategory.Size = CType(resources.GetObject("lblImpliedTextCategory.Size"), System.Drawing.Size)
        Me.lblImpliedTextCategory.TabIndex = CType(resources.GetObject("lblImpliedTextCategory.TabIndex"), Integer)
        Me.lblImpliedTextCategory.Text = resources.GetString("lblImpliedTextCategory.Text")
        Me.lblImpliedTextCategory.TextAlign = CType(resources.GetObject("lblImpliedTextCategory.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblImpliedTextCategory.Visible = CType(resources.GetObject("lblImpliedTextCategory.Visible"), Boolean)
        '
        'GroupBox2
        '
        Me.GroupBox2.AccessibleDescription = resources.GetString("GroupBox2.AccessibleDescription")
        Me.GroupBox2.AccessibleName = resources.GetString("GroupBox2.AccessibleName")
        Me.GroupBox2.Anchor = CType(resources.GetObject("GroupBox2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackgroundImage = CType(resources.GetObject("GroupBox2.BackgroundImage"), System.Drawing.Image)
        Me.GroupBox2.Controls.Add(Me.chkSingleLine)
        Me.GroupBox2.Controls.Add(Me.chkSingleColumn)
        Me.GroupBox2.Controls.Add(Me.chkOneLinePerBlock)
        Me.GroupBox2.Controls.Add(Me.chkOneWordPerLine)
        Me.GroupBox2.Dock = CType(resources.GetObject("GroupBox2.Dock"), System.Windows.Forms.DockStyle)
        Me.GroupBox2.Enabled = CType(resources.GetObject("GroupBox2.Enabled"), Boolean)
        Me.GroupBox2.Font = CType(resources.GetObject("GroupBox2.Font"), System.Drawing.Font)
        Me.GroupBox2.ImeMode = CType(resources.GetObject("GroupBox2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GroupBox2.Location = CType(resources.GetObject("GroupBox2.Location"), System.Drawing.Point)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.RightToLeft = CType(resources.GetObject("GroupBox2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GroupBox2.Size = CType(resources.GetObject("GroupBox2.Size"), System.Drawing.Size)
        Me.GroupBox2.SupportThemes = False
        Me.GroupBox2.TabIndex = CType(resources.GetObject("GroupBox2.TabIndex"), Integer)
        Me.GroupBox2.Text = resources.GetString("GroupBox2.Text")
        Me.GroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.GroupBox2.Visible = CType(resources.GetObject("GroupBox2.Visible"), Boolean)
        '
        'chkSingleLine
        '
        Me.chkSingleLine.AccessibleDescription = resources.GetString("chkSingleLine.AccessibleDescription")
        Me.chkSingleLine.AccessibleName = resources.GetString("chkSingleLine.AccessibleName")
        Me.chkSingleLine.Anchor = CType(resources.GetObject("chkSingleLine.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkSingleLine.BackColor = System.Drawing.Color.Transparent
        Me.chkSingleLine.BackgroundImage = CType(resources.GetObject("chkSingleLine.BackgroundImage"), System.Drawing.Image)
        Me.chkSingleLine.Dock = CType(resources.GetObject("chkSingleLine.Dock"), System.Windows.Forms.DockStyle)
        Me.chkSingleLine.Enabled = CType(resources.GetObject("chkSingleLine.Enabled"), Boolean)
        Me.chkSingleLine.Font = CType(resources.GetObject("chkSingleLine.Font"), System.Drawing.Font)
        Me.chkSingleLine.ImeMode = CType(resources.GetObject("chkSingleLine.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkSingleLine.Location = CType(resources.GetObject("chkSingleLine.Location"), System.Drawing.Point)
        Me.chkSingleLine.Name = "chkSingleLine"
        Me.chkSingleLine.RightToLeft = CType(resources.GetObject("chkSingleLine.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkSingleLine.Size = CType(resources.GetObject("chkSingleLine.Size"), System.Drawing.Size)
        Me.chkSingleLine.TabIndex = CType(resources.GetObject("chkSingleLine.TabIndex"), Integer)
        Me.chkSingleLine.Text = resources.GetString("chkSingleLine.Text")
        Me.chkSingleLine.Visible = CType(resources.GetObject("chkSingleLine.Visible"), Boolean)
        '
        'chkSingleColumn
        '
        Me.chkSingleColumn.AccessibleDescription = resources.GetString("chkSingleColumn.AccessibleDescription")
        Me.chkSingleColumn.AccessibleName = resources.GetString("chkSingleColumn.AccessibleName")
        Me.chkSingleColumn.Anchor = CType(resources.GetObject("chkSingleColumn.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkSingleColumn.BackColor = System.Drawing.Color.Transparent
        Me.chkSingleColumn.BackgroundImage = CType(resources.GetObject("chkSingleColumn.BackgroundImage"), System.Drawing.Image)
        Me.chkSingleColumn.Dock = CType(resources.GetObject("chkSingleColumn.Dock"), System.Windows.Forms.DockStyle)
        Me.chkSingleColumn.Enabled = CType(resources.GetObject("chkSingleColumn.Enabled"), Boolean)
        Me.chkSingleColumn.Font = CType(resources.GetObject("chkSingleColumn.Font"), System.Drawing.Font)
        Me.chkSingleColumn.ImeMode = CType(resources.GetObject("chkSingleColumn.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkSingleColumn.Location = CType(resources.GetObject("chkSingleColumn.Location"), System.Drawing.Point)
        Me.chkSingleColumn.Name = "chkSingleColumn"
        Me.chkSingleColumn.RightToLeft = CType(resources.GetObject("chkSingleColumn.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkSingleColumn.Size = CType(resources.GetObject("chkSingleColumn.Size"), System.Drawing.Size)
        Me.chkSingleColumn.TabIndex = CType(resources.GetObject("chkSingleColumn.TabIndex"), Integer)
        Me.chkSingleColumn.Text = resources.GetString("chkSingleColumn.Text")
        Me.chkSingleColumn.Visible = CType(resources.GetObject("chkSingleColumn.Visible"), Boolean)
        '
        'chkOneLinePerBlock
        '
        Me.chkOneLinePerBlock.AccessibleDescription = resources.GetString("chkOneLinePerBlock.AccessibleDescription")
        Me.chkOneLinePerBlock.AccessibleName = resources.GetString("chkOneLinePerBlock.AccessibleName")
        Me.chkOneLinePerBlock.Anchor = CType(resources.GetObject("chkOneLinePerBlock.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkOneLinePerBlock.BackColor = System.Drawing.Color.Transparent
        Me.chkOneLinePerBlock.BackgroundImage = CType(resources.GetObject("chkOneLinePerBlock.BackgroundImage"), System.Drawing.Image)
        Me.chkOneLinePerBlock.Dock = CType(resources.GetObject("chkOneLinePerBlock.Dock"), System.Windows.Forms.DockStyle)
        Me.chkOneLinePerBlock.Enabled = CType(resources.GetObject("chkOneLinePerBlock.Enabled"), Boolean)
        Me.chkOneLinePerBlock.Font = CType(resources.GetObject("chkOneLinePerBlock.Font"), System.Drawing.Font)
        Me.chkOneLinePerBlock.ImeMode = CType(resources.GetObject("chkOneLinePerBlock.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkOneLinePerBlock.Location = CType(resources.GetObject("chkOneLinePerBlock.Location"), System.Drawing.Point)
        Me.chkOneLinePerBlock.Name = "chkOneLinePerBlock"
        Me.chkOneLinePerBlock.RightToLeft = CType(resources.GetObject("chkOneLinePerBlock.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkOneLinePerBlock.Size = CType(resources.GetObject("chkOneLinePerBlock.Size"), System.Drawing.Size)
        Me.chkOneLinePerBlock.TabIndex = CType(resources.GetObject("chkOneLinePerBlock.TabIndex"), Integer)
        Me.chkOneLinePerBlock.Text = resources.GetString("chkOneLinePerBlock.Text")
        Me.chkOneLinePerBlock.Visible = CType(resources.GetObject("chkOneLinePerBlock.Visible"), Boolean)
        '
        'chkOneWordPerLine
        '
        Me.chkOneWordPerLine.AccessibleDescription = resources.GetString("chkOneWordPerLine.AccessibleDescription")
        Me.chkOneWordPerLine.AccessibleName = resources.GetString("chkOneWordPerLine.AccessibleName")
        Me.chkOneWordPerLine.Anchor = CType(resources.GetObject("chkOneWordPerLine.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkOneWordPerLine.BackColor = System.Drawing.Color.Transparent
        Me.chkOneWordPerLine.BackgroundImage = CType(resources.GetObject("chkOneWordPerLine.BackgroundImage"), System.Drawing.Image)
        Me.chkOneWordPerLine.Dock = CType(resources.GetObject("chkOneWordPerLine.Dock"), System.Windows.Forms.DockStyle)
        Me.chkOneWordPerLine.Enabled = CType(resources.GetObject("chkOneWordPerLine.Enabled"), Boolean)
        Me.chkOneWordPerLine.Font = CType(resources.GetObject("chkOneWordPerLine.Font"), System.Drawing.Font)
        Me.chkOneWordPerLine.ImeMode = CType(resources.GetObject("chkOneWordPerLine.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkOneWordPerLine.Location = CType(resources.GetObject("chkOneWordPerLine.Location"), System.Drawing.Point)
        Me.chkOneWordPerLine.Name = "chkOneWordPerLine"
        Me.chkOneWordPerLine.RightToLeft = CType(resources.GetObject("chkOneWordPerLine.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkOneWordPerLine.Size = CType(resources.GetObject("chkOneWordPerLine.Size"), System.Drawing.Size)
        Me.chkOneWordPerLine.TabIndex = CType(resources.GetObject("chkOneWordPerLine.TabIndex"), Integer)
        Me.chkOneWordPerLine.Text = resources.GetString("chkOneWordPerLine.Text")
        Me.chkOneWordPerLine.Visible = CType(resources.GetObject("chkOneWordPerLine.Visible"), Boolean)
        '
        'GroupBox4
        '
        Me.GroupBox4.AccessibleDescription = resources.GetString("GroupBox4.AccessibleDescription")
        Me.GroupBox4.AccessibleName = resources.GetString("GroupBox4.AccessibleName")
        Me.GroupBox4.Anchor = CType(resources.GetObject("GroupBox4.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.BackgroundImage = CType(resources.GetObject("GroupBox4.BackgroundImage"), System.Drawing.Image)
        Me.GroupBox4.Controls.Add(Me.chkRemoveNoise)
        Me.GroupBox4.Controls.Add(Me.nudCellsCount)
        Me.GroupBox4.Controls.Add(Me.cmbCaseRecogMode)
        Me.GroupBox4.Controls.Add(Me.lblCaseRecogMode)
        Me.GroupBox4.Controls.Add(Me.pbSampleFMT)
        Me.GroupBox4.Controls.Add(Me.chkFastMode)
        Me.GroupBox4.Controls.Add(Me.lblCellsCount)
        Me.GroupBox4.Controls.Add(Me.cmbFieldMarkingType)
        Me.GroupBox4.Controls.Add(Me.lblFieldMarkingType)
        Me.GroupBox4.Controls.Add(Me.chkProhibitItalic)
        Me.GroupBox4.Controls.Add(Me.chkProhibitSubscript)
        Me.GroupBox4.Controls.Add(Me.chkProhibitSuperscript)
        Me.GroupBox4.Dock = CType(resources.GetObject("GroupBox4.Dock"), System.Windows.Forms.DockStyle)
        Me.GroupBox4.Enabled = CType(resources.GetObject("GroupBox4.Enabled"), Boolean)
        Me.GroupBox4.Font = CType(resources.GetObject("GroupBox4.Font"), System.Drawing.Font)
        Me.GroupBox4.ImeMode = CType(resources.GetObject("GroupBox4.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GroupBox4.Location = CType(resources.GetObject("GroupBox4.Location"), System.Drawing.Point)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.RightToLeft = CType(resources.GetObject("GroupBox4.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GroupBox4.Size = CType(resources.GetObject("GroupBox4.Size"), System.Drawing.Size)
        Me.GroupBox4.SupportThemes = False
        Me.GroupBox4.TabIndex = CType(resources.GetObject("GroupBox4.TabIndex"), Integer)
        Me.GroupBox4.Text = resources.GetString("GroupBox4.Text")
        Me.GroupBox4.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.GroupBox4.Visible = CType(resources.GetObject("GroupBox4.Visible"), Boolean)
        '
        'chkRemoveNoise
        '
        Me.chkRemoveNoise.AccessibleDescription = resources.GetString("chkRemoveNoise.AccessibleDescription")
        Me.chkRemoveNoise.AccessibleName = resources.GetString("chkRemoveNoise.AccessibleName")
        Me.chkRemoveNoise.Anchor = CType(resources.GetObject("chkRemoveNoise.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkRemoveNoise.BackColor = System.Drawing.Color.Transparent
        Me.chkRemoveNoise.BackgroundImage = CType(resources.GetObject("chkRemoveNoise.BackgroundImage"), System.Drawing.Image)
        Me.chkRemoveNoise.Dock = CType(resources.GetObject("chkRemoveNoise.Dock"), System.Windows.Forms.DockStyle)
        Me.chkRemoveNoise.Enabled = CType(resources.GetObject("chkRemoveNoise.Enabled"), Boolean)
        Me.chkRemoveNoise.Font = CType(resources.GetObject("chkRemoveNoise.Font"), System.Drawing.Font)
        Me.chkRemoveNoise.ImeMode = CType(resources.GetObject("chkRemoveNoise.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkRemoveNoise.Location = CType(resources.GetObject("chkRemoveNoise.Location"), System.Drawing.Point)
        Me.chkRemoveNoise.Name = "chkRemoveNoise"
        Me.chkRemoveNoise.RightToLeft = CType(resources.GetObject("chkRemoveNoise.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkRemoveNoise.Size = CType(resources.GetObject("chkRemoveNoise.Size"), System.Drawing.Size)
        Me.chkRemoveNoise.TabIndex = CType(resources.GetObject("chkRemoveNoise.TabIndex"), Integer)
        Me.chkRemoveNoise.Text = resources.GetString("chkRemoveNoise.Text")
        Me.chkRemoveNoise.Visible = CType(resources.GetObject("chkRemoveNoise.Visible"), Boolean)
        '
        'nudCellsCount
        '
        Me.nudCellsCount.AccessibleDescription = resources.GetString("nudCellsCount.AccessibleDescription")
        Me.nudCellsCount.AccessibleName = resources.GetString("nudCellsCount.AccessibleName")
        Me.nudCellsCount.Anchor = CType(resources.GetObject("nudCellsCount.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.nudCellsCount.BackgroundImage = CType(resources.GetObject("nudCellsCount.BackgroundImage"), System.Drawing.Image)
        Me.nudCellsCount.Dock = CType(resources.GetObject("nudCellsCount.Dock"), System.Windows.Forms.DockStyle)
        Me.nudCellsCount.Enabled = CType(resources.GetObject("nudCellsCount.Enabled"), Boolean)
        Me.nudCellsCount.Font = CType(resources.GetObject("nudCellsCount.Font"), System.Drawing.Font)
        Me.nudCellsCount.ImeMode = CType(resources.GetObject("nudCellsCount.ImeMode"), System.Windows.Forms.ImeMode)
        Me.nudCellsCount.Location = CType(resources.GetObject("nudCellsCount.Location"), System.Drawing.Point)
        Me.nudCellsCount.MaskInput = "nnn"
        Me.nudCellsCount.MaxValue = 100
        Me.nudCellsCount.MinValue = 0
        Me.nudCellsCount.Name = "nudCellsCount"
        Me.nudCellsCount.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.nudCellsCount.RightToLeft = CType(resources.GetObject("nudCellsCount.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.nudCellsCount.Size = CType(resources.GetObject("nudCellsCount.Size"), System.Drawing.Size)
        Me.nudCellsCount.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.nudCellsCount.TabIndex = CType(resources.GetObject("nudCellsCount.TabIndex"), Integer)
        Me.nudCellsCount.Visible = CType(resources.GetObject("nudCellsCount.Visible"), Boolean)
        '
        'cmbCaseRecogMode
        '
        Me.cmbCaseRecogMode.AccessibleDescription = resources.GetString("cmbCaseRecogMode.AccessibleDescription")
        Me.cmbCaseRecogMode.AccessibleName = resources.GetString("cmbCaseRecogMode.AccessibleName")
        Me.cmbCaseRecogMode.Anchor = CType(resources.GetObject("cmbCaseRecogMode.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmbCaseRecogMode.BackgroundImage = CType(resources.GetObject("cmbCaseRecogMode.BackgroundImage"), System.Drawing.Image)
        Me.cmbCaseRecogMode.Dock = CType(resources.GetObject("cmbCaseRecogMode.Dock"), System.Windows.Forms.DockStyle)
        Me.cmbCaseRecogMode.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbCaseRecogMode.Enabled = CType(resources.GetObject("cmbCaseRecogMode.Enabled"), Boolean)
        Me.cmbCaseRecogMode.Font = CType(resources.GetObject("cmbCaseRecogMode.Font"), System.Drawing.Font)
        Me.cmbCaseRecogMode.ImeMode = CType(resources.GetObject("cmbCaseRecogMode.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmbCaseRecogMode.Location = CType(resources.GetObject("cmbCaseRecogMode.Location"), System.Drawing.Point)
        Me.cmbCaseRecogMode.MaxLength = 0
        Me.cmbCaseRecogMode.Name = "cmbCaseRecogMode"
        Me.cmbCaseRecogMode.RightToLeft = CType(resources.GetObject("cmbCaseRecogMode.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmbCaseRecogMode.Size = CType(resources.GetObject("cmbCaseRecogMode.Size"), System.Drawing.Size)
        Me.cmbCaseRecogMode.TabIndex = CType(resources.GetObject("cmbCaseRecogMode.TabIndex"), Integer)
        Me.cmbCaseRecogMode.Text = resources.GetString("cmbCaseRecogMode.Text")
        Me.cmbCaseRecogMode.Visible = CType(resources.GetObject("cmbCaseRecogMode.Visible"), Boolean)
        '
        'lblCaseRecogMode
        '
        Me.lblCaseRecogMode.AccessibleDescription = resources.GetString("lblCaseRecogMode.AccessibleDescription")
        Me.lblCaseRecogMode.AccessibleName = resources.GetString("lblCaseRecogMode.AccessibleName")
        Me.lblCaseRecogMode.Anchor = CType(resources.GetObject("lblCaseRecogMode.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblCaseRecogMode.AutoSize = CType(resources.GetObject("lblCaseRecogMode.AutoSize"), Boolean)
        Me.lblCaseRecogMode.BackColor = System.Drawing.Color.Transparent
        Me.lblCaseRecogMode.Dock = CType(resources.GetObject("lblCaseRecogMode.Dock"), System.Windows.Forms.DockStyle)
        Me.lblCaseRecogMode.Enabled = CType(resources.GetObject("lblCaseRecogMode.Enabled"), Boolean)
        Me.lblCaseRecogMode.Font = CType(resources.GetObject("lblCaseRecogMode.Font"), System.Drawing.Font)
        Me.lblCaseRecogMode.Image = CType(resources.GetObject("lblCaseRecogMode.Image"), System.Drawing.Image)
        Me.lblCaseRecogMode.ImageAlign = CType(resources.GetObject("lblCaseRecogMode.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblCaseRecogMode.ImageIndex = CType(resources.GetObject("lblCaseRecogMode.ImageIndex"), Integer)
        Me.lblCaseRecogMode.ImeMode = CType(resources.GetObject("lblCaseRecogMode.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblCaseRecogMode.Location = CType(resources.GetObject("lblCaseRecogMode.Location"), System.Drawing.Point)
        Me.lblCaseRecogMode.Name = "lblCaseRecogMode"
        Me.lblCaseRecogMode.RightToLeft = CType(resources.GetObject("lblCaseRecogMode.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblCaseRecogMode.Size = CType(resources.GetObject("lblCaseRecogMode.Size"), System.Drawing.Size)
        Me.lblCaseRecogMode.TabIndex = CType(resources.GetObject("lblCaseRecogMode.TabIndex"), Integer)
        Me.lblCaseRecogMode.Text = resources.GetString("lblCaseRecogMode.Text")
        Me.lblCaseRecogMode.TextAlign = CType(resources.GetObject("lblCaseRecogMode.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblCaseRecogMode.Visible = CType(resources.GetObject("lblCaseRecogMode.Visible"), Boolean)
        '
        'pbSampleFMT
        '
        Me.pbSampleFMT.AccessibleDescription = resources.GetString("pbSampleFMT.AccessibleDescription")
        Me.pbSampleFMT.AccessibleName = resources.GetString("pbSampleFMT.AccessibleName")
        Me.pbSampleFMT.Anchor = CType(resources.GetObject("pbSampleFMT.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.pbSampleFMT.BackColor = System.Drawing.Color.Transparent
        Me.pbSampleFMT.BackgroundImage = CType(resources.GetObject("pbSampleFMT.BackgroundImage"), System.Drawing.Image)
        Me.pbSampleFMT.Dock = CType(resources.GetObject("pbSampleFMT.Dock"), System.Windows.Forms.DockStyle)
        Me.pbSampleFMT.Enabled = CType(resources.GetObject("pbSampleFMT.Enabled"), Boolean)
        Me.pbSampleFMT.Font = CType(resources.GetObject("pbSampleFMT.Font"), System.Drawing.Font)
        Me.pbSampleFMT.Image = CType(resources.GetObject("pbSampleFMT.Image"), System.Drawing.Image)
        Me.pbSampleFMT.ImeMode = CType(resources.GetObject("pbSampleFMT.ImeMode"), System.Windows.Forms.ImeMode)
        Me.pbSampleFMT.Location = CType(resources.GetObject("pbSampleFMT.Location"), System.Drawing.Point)
        Me.pbSampleFMT.Name = "pbSampleFMT"
        Me.pbSampleFMT.RightToLeft = CType(resources.GetObject("pbSampleFMT.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.pbSampleFMT.Size = CType(resources.GetObject("pbSampleFMT.Size"), System.Drawing.Size)
        Me.pbSampleFMT.SizeMode = CType(resources.GetObject("pbSampleFMT.SizeMode"), System.Windows.Forms.PictureBoxSizeMode)
        Me.pbSampleFMT.TabIndex = CType(resources.GetObject("pbSampleFMT.TabIndex"), Integer)
        Me.pbSampleFMT.TabStop = False
        Me.pbSampleFMT.Text = resources.GetString("pbSampleFMT.Text")
        Me.pbSampleFMT.Visible = CType(resources.GetObject("pbSampleFMT.Visible"), Boolean)
        '
        'chkFastMode
        '
        Me.chkFastMode.AccessibleDescription = resources.GetString("chkFastMode.AccessibleDescription")
        Me.chkFastMode.AccessibleName = resources.GetString("chkFastMode.AccessibleName")
        Me.chkFastMode.Anchor = CType(resources.GetObject("chkFastMode.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkFastMode.BackColor = System.Drawing.Color.Transparent
        Me.chkFastMode.BackgroundImage = CType(resources.GetObject("chkFastMode.BackgroundImage"), System.Drawing.Image)
        Me.chkFastMode.Dock = CType(resources.GetObject("chkFastMode.Dock"), System.Windows.Forms.DockStyle)
        Me.chkFastMode.Enabled = CType(resources.GetObject("chkFastMode.Enabled"), Boolean)
        Me.chkFastMode.Font = CType(resources.GetObject("chkFastMode.Font"), System.Drawing.Font)
        Me.chkFastMode.ImeMode = CType(resources.GetObject("chkFastMode.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkFastMode.Location = CType(resources.GetObject("chkFastMode.Location"), System.Drawing.Point)
        Me.chkFastMode.Name = "chkFastMode"
        Me.chkFastMode.RightToLeft = CType(resources.GetObject("chkFastMode.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkFastMode.Size = CType(resources.GetObject("chkFastMode.Size"), System.Drawing.Size)
        Me.chkFastMode.TabIndex = CType(resources.GetObject("chkFastMode.TabIndex"), Integer)
        Me.chkFastMode.Text = resources.GetString("chkFastMode.Text")
        Me.chkFastMode.Visible = CType(resources.GetObject("chkFastMode.Visible"), Boolean)
        '
        'lblCellsCount
        '
        Me.lblCellsCount.AccessibleDescription = resources.GetString("lblCellsCount.AccessibleDescription")
        Me.lblCellsCount.AccessibleName = resources.GetString("lblCellsCount.AccessibleName")
        Me.lblCellsCount.Anchor = CType(resources.GetObject("lblCellsCount.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblCellsCount.AutoSize = CType(resources.GetObject("lblCellsCount.AutoSize"), Boolean)
        Me.lblCellsCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCellsCount.Dock = CType(resources.GetObject("lblCellsCount.Dock"), System.Windows.Forms.DockStyle)
        Me.lblCellsCount.Enabled = CType(resources.GetObject("lblCellsCount.Enabled"), Boolean)
        Me.lblCellsCount.Font = CType(resources.GetObject("lblCellsCount.Font"), System.Drawing.Font)
        Me.lblCellsCount.Image = CType(resources.GetObject("lblCellsCount.Image"), System.Drawing.Image)
        Me.lblCellsCount.ImageAlign = CType(resources.GetObject("lblCellsCount.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblCellsCount.ImageIndex = CType(resources.GetObject("lblCellsCount.ImageIndex"), Integer)
        Me.lblCellsCount.ImeMode = CType(resources.GetObject("lblCellsCount.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblCellsCount.Location = CType(resources.GetObject("lblCellsCount.Location"), System.Drawing.Point)
        Me.lblCellsCount.Name = "lblCellsCount"
        Me.lblCellsCount.RightToLeft = CType(resources.GetObject("lblCellsCount.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblCellsCount.Size = CType(resources.GetObject("lblCellsCount.Size"), System.Drawing.Size)
        Me.lblCellsCount.TabIndex = CType(resources.GetObject("lblCellsCount.TabIndex"), Integer)
        Me.lblCellsCount.Text = resources.GetString("lblCellsCount.Text")
        Me.lblCellsCount.TextAlign = CType(resources.GetObject("lblCellsCount.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblCellsCount.Visible = CType(resources.GetObject("lblCellsCount.Visible"), Boolean)
        '
        'cmbFieldMarkingType
        '
        Me.cmbFieldMarkingType.AccessibleDescription = resources.GetString("cmbFieldMarkingType.AccessibleDescription")
        Me.cmbFieldMarkingType.AccessibleName = resources.GetString("cmbFieldMarkingType.AccessibleName")
        Me.cmbFieldMarkingType.Anchor = CType(resources.GetObject("cmbFieldMarkingType.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmbFieldMarkingType.BackgroundImage = CType(resources.GetObject("cmbFieldMarkingType.BackgroundImage"), System.Drawing.Image)
        Me.cmbFieldMarkingType.Dock = CType(resources.GetObject("cmbFieldMarkingType.Dock"), System.Windows.Forms.DockStyle)
        Me.cmbFieldMarkingType.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbFieldMarkingType.Enabled = CType(resources.GetObject("cmbFieldMarkingType.Enabled"), Boolean)
        Me.cmbFieldMarkingType.Font = CType(resources.GetObject("cmbFieldMarkingType.Font"), System.Drawing.Font)
        Me.cmbFieldMarkingType.ImeMode = CType(resources.GetObject("cmbFieldMarkingType.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmbFieldMarkingType.Location = CType(resources.GetObject("cmbFieldMarkingType.Location"), System.Drawing.Point)
        Me.cmbFieldMarkingType.MaxLength = 0
        Me.cmbFieldMarkingType.Name = "cmbFieldMarkingType"
        Me.cmbFieldMarkingType.RightToLeft = CType(resources.GetObject("cmbFieldMarkingType.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmbFieldMarkingType.Size = CType(resources.GetObject("cmbFieldMarkingType.Size"), System.Drawing.Size)
        Me.cmbFieldMarkingType.TabIndex = CType(resources.GetObject("cmbFieldMarkingType.TabIndex"), Integer)
        Me.cmbFieldMarkingType.Text = resources.GetString("cmbFieldMarkingType.Text")
        Me.cmbFieldMarkingType.Visible = CType(resources.GetObject("cmbFieldMarkingType.Visible"), Boolean)
        '
        'lblFieldMarkingType
        '
        Me.lblFieldMarkingType.AccessibleDescription = resources.GetString("lblFieldMarkingType.AccessibleDescription")
        Me.lblFieldMarkingType.AccessibleName = resources.GetString("lblFieldMarkingType.AccessibleName")
        Me.lblFieldMarkingType.Anchor = CType(resources.GetObject("lblFieldMarkingType.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblFieldMarkingType.AutoSize = CType(resources.GetObject("lblFieldMarkingType.AutoSize"), Boolean)
        Me.lblFieldMarkingType.BackColor = System.Drawing.Color.Transparent
        Me.lblFieldMarkingType.Dock = CType(resources.GetObject("lblFieldMarkingType.Dock"), System.Windows.Forms.DockStyle)
        Me.lblFieldMarkingType.Enabled = CType(resources.GetObject("lblFieldMarkingType.Enabled"), Boolean)
        Me.lblFieldMarkingType.Font = CType(resources.GetObject("lblFieldMarkingType.Font"), System.Drawing.Font)
        Me.lblFieldMarkingType.Image = CType(resources.GetObject("lblFieldMarkingType.Image"), System.Drawing.Image)
        Me.lblFieldMarkingType.ImageAlign = CType(resources.GetObject("lblFieldMarkingType.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblFieldMarkingType.ImageIndex = CType(resources.GetObject("lblFieldMarkingType.ImageIndex"), Integer)
        Me.lblFieldMarkingType.ImeMode = CType(resources.GetObject("lblFieldMarkingType.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblFieldMarkingType.Location = CType(resources.GetObject("lblFieldMarkingType.Location"), System.Drawing.Point)
        Me.lblFieldMarkingType.Name = "lblFieldMarkingType"
        Me.lblFieldMarkingType.RightToLeft = CType(resources.GetObject("lblFieldMarkingType.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblFieldMarkingType.Size = CType(resources.GetObject("lblFieldMarkingType.Size"), System.Drawing.Size)
        Me.lblFieldMarkingType.TabIndex = CType(resources.GetObject("lblFieldMarkingType.TabIndex"), Integer)
        Me.lblFieldMarkingType.Text = resources.GetString("lblFieldMarkingType.Text")
        Me.lblFieldMarkingType.TextAlign = CType(resources.GetObject("lblFieldMarkingType.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblFieldMarkingType.Visible = CType(resources.GetObject("lblFieldMarkingType.Visible"), Boolean)
        '
        'chkProhibitItalic
        '
        Me.chkProhibitItalic.AccessibleDescription = resources.GetString("chkProhibitItalic.AccessibleDescription")
        Me.chkProhibitItalic.AccessibleName = resources.GetString("chkProhibitItalic.AccessibleName")
        Me.chkProhibitItalic.Anchor = CType(resources.GetObject("chkProhibitItalic.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkProhibitItalic.BackColor = System.Drawing.Color.Transparent
        Me.chkProhibitItalic.BackgroundImage = CType(resources.GetObject("chkProhibitItalic.BackgroundImage"), System.Drawing.Image)
        Me.chkProhibitItalic.Dock = CType(resources.GetObject("chkProhibitItalic.Dock"), System.Windows.Forms.DockStyle)
        Me.chkProhibitItalic.Enabled = CType(resources.GetObject("chkProhibitItalic.Enabled"), Boolean)
        Me.chkProhibitItalic.Font = CType(resources.GetObject("chkProhibitItalic.Font"), System.Drawing.Font)
        Me.chkProhibitItalic.ImeMode = CType(resources.GetObject("chkProhibitItalic.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkProhibitItalic.Location = CType(resources.GetObject("chkProhibitItalic.Location"), System.Drawing.Point)
        Me.chkProhibitItalic.Name = "chkProhibitItalic"
        Me.chkProhibitItalic.RightToLeft = CType(resources.GetObject("chkProhibitItalic.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkProhibitItalic.Size = CType(resources.GetObject("chkProhibitItalic.Size"), System.Drawing.Size)
        Me.chkProhibitItalic.TabIndex = CType(resources.GetObject("chkProhibitItalic.TabIndex"), Integer)
        Me.chkProhibitItalic.Text = resources.GetString("chkProhibitItalic.Text")
        Me.chkProhibitItalic.Visible = CType(resources.GetObject("chkProhibitItalic.Visible"), Boolean)
        '
        'chkProhibitSubscript
        '
        Me.chkProhibitSubscript.AccessibleDescription = resources.GetString("chkProhibitSubscript.AccessibleDescription")
        Me.chkProhibitSubscript.AccessibleName = resources.GetString("chkProhibitSubscript.AccessibleName")
        Me.chkProhibitSubscript.Anchor = CType(resources.GetObject("chkProhibitSubscript.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkProhibitSubscript.BackColor = System.Drawing.Color.Transparent
        Me.chkProhibitSubscript.BackgroundImage = CType(resources.GetObject("chkProhibitSubscript.BackgroundImage"), System.Drawing.Image)
        Me.chkProhibitSubscript.Dock = CType(resources.GetObject("chkProhibitSubscript.Dock"), System.Windows.Forms.DockStyle)
        Me.chkProhibitSubscript.Enabled = CType(resources.GetObject("chkProhibitSubscript.Enabled"), Boolean)
        Me.chkProhibitSubscript.Font = CType(resources.GetObject("chkProhibitSubscript.Font"), System.Drawing.Font)
        Me.chkProhibitSubscript.ImeMode = CType(resources.GetObject("chkProhibitSubscript.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkProhibitSubscript.Location = CType(resources.GetObject("chkProhibitSubscript.Location"), System.Drawing.Point)
        Me.chkProhibitSubscript.Name = "chkProhibitSubscript"
        Me.chkProhibitSubscript.RightToLeft = CType(resources.GetObject("chkProhibitSubscript.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkProhibitSubscript.Size = CType(resources.GetObject("chkProhibitSubscript.Size"), System.Drawing.Size)
        Me.chkProhibitSubscript.TabIndex = CType(resources.GetObject("chkProhibitSubscript.TabIndex"), Integer)
        Me.chkProhibitSubscript.Text = resources.GetString("chkProhibitSubscript.Text")
        Me.chkProhibitSubscript.Visible = CType(resources.GetObject("chkProhibitSubscript.Visible"), Boolean)
        '
        'chkProhibitSuperscript
        '
        Me.chkProhibitSuperscript.AccessibleDescription = resources.GetString("chkProhibitSuperscript.AccessibleDescription")
        Me.chkProhibitSuperscript.AccessibleName = resources.GetString("chkProhibitSuperscript.AccessibleName")
        Me.chkProhibitSuperscript.Anchor = CType(resources.GetObject("chkProhibitSuperscript.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkProhibitSuperscript.BackColor = System.Drawing.Color.Transparent
        Me.chkProhibitSuperscript.BackgroundImage = CType(resources.GetObject("chkProhibitSuperscript.BackgroundImage"), System.Drawing.Image)
        Me.chkProhibitSuperscript.Dock = CType(resources.GetObject("chkProhibitSuperscript.Dock"), System.Windows.Forms.DockStyle)
        Me.chkProhibitSuperscript.Enabled = CType(resources.GetObject("chkProhibitSuperscript.Enabled"), Boolean)
        Me.chkProhibitSuperscript.Font = CType(resources.GetObject("chkProhibitSuperscript.Font"), System.Drawing.Font)
        Me.chkProhibitSuperscript.ImeMode = CType(resources.GetObject("chkProhibitSuperscript.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkProhibitSuperscript.Location = CType(resources.GetObject("chkProhibitSuperscript.Location"), System.Drawing.Point)
        Me.chkProhibitSuperscript.Name = "chkProhibitSuperscript"
        Me.chkProhibitSuperscript.RightToLeft = CType(resources.GetObject("chkProhibitSuperscript.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkProhibitSuperscript.Size = CType(resources.GetObject("chkProhibitSuperscript.Size"), System.Drawing.Size)
        Me.chkProhibitSuperscript.TabIndex = CType(resources.GetObject("chkProhibitSuperscript.TabIndex"), Integer)
        Me.chkProhibitSuperscript.Text = resources.GetString("chkProhibitSuperscript.Text")
        Me.chkProhibitSuperscript.Visible = CType(resources.GetObject("chkProhibitSuperscript.Visible"), Boolean)
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleDescription = resources.GetString("GroupBox1.AccessibleDescription")
        Me.GroupBox1.AccessibleName = resources.GetString("GroupBox1.AccessibleName")
        Me.GroupBox1.Anchor = CType(resources.GetObject("GroupBox1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackgroundImage = CType(resources.GetObject("GroupBox1.BackgroundImage"), System.Drawing.Image)
        Me.GroupBox1.Controls.Add(Me.chkGothic)
        Me.GroupBox1.Controls.Add(Me.chkMicrE13B)
        Me.GroupBox1.Controls.Add(Me.chkOCRB)
        Me.GroupBox1.Controls.Add(Me.chkOCRA)
        Me.GroupBox1.Controls.Add(Me.chkHandprint)
        Me.GroupBox1.Controls.Add(Me.chkIndex)
        Me.GroupBox1.Controls.Add(Me.chkMatrix)
        Me.GroupBox1.Controls.Add(Me.chkTypewriter)
        Me.GroupBox1.Controls.Add(Me.chkNormal)
        Me.GroupBox1.Controls.Add(Me.cmbWritingStyle)
        Me.GroupBox1.Controls.Add(Me.lblWritingStyle)
        Me.GroupBox1.Dock = CType(resources.GetObject("GroupBox1.Dock"), System.Windows.Forms.DockStyle)
        Me.GroupBox1.Enabled = CType(resources.GetObject("GroupBox1.Enabled"), Boolean)
        Me.GroupBox1.Font = CType(resources.GetObject("GroupBox1.Font"), System.Drawing.Font)
        Me.GroupBox1.ImeMode = CType(resources.GetObject("GroupBox1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GroupBox1.Location = CType(resources.GetObject("GroupBox1.Location"), System.Drawing.Point)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.RightToLeft = CType(resources.GetObject("GroupBox1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GroupBox1.Size = CType(resources.GetObject("GroupBox1.Size"), System.Drawing.Size)
        Me.GroupBox1.SupportThemes = False
        Me.GroupBox1.TabIndex = CType(resources.GetObject("GroupBox1.TabIndex"), Integer)
        Me.GroupBox1.Text = resources.GetString("GroupBox1.Text")
        Me.GroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.GroupBox1.Visible = CType(resources.GetObject("GroupBox1.Visible"), Boolean)
        '
        'chkGothic
        '
        Me.chkGothic.AccessibleDescription = resources.GetString("chkGothic.AccessibleDescription")
        Me.chkGothic.AccessibleName = resources.GetString("chkGothic.AccessibleName")
        Me.chkGothic.Anchor = CType(resources.GetObject("chkGothic.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkGothic.BackColor = System.Drawing.Color.Transparent
        Me.chkGothic.BackgroundImage = CType(resources.GetObject("chkGothic.BackgroundImage"), System.Drawing.Image)
        Me.chkGothic.Dock = CType(resources.GetObject("chkGothic.Dock"), System.Windows.Forms.DockStyle)
        Me.chkGothic.Enabled = CType(resources.GetObject("chkGothic.Enabled"), Boolean)
        Me.chkGothic.Font = CType(resources.GetObject("chkGothic.Font"), System.Drawing.Font)
        Me.chkGothic.ImeMode = CType(resources.GetObject("chkGothic.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkGothic.Location = CType(resources.GetObject("chkGothic.Location"), System.Drawing.Point)
        Me.chkGothic.Name = "chkGothic"
        Me.chkGothic.RightToLeft = CType(resources.GetObject("chkGothic.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkGothic.Size = CType(resources.GetObject("chkGothic.Size"), System.Drawing.Size)
        Me.chkGothic.TabIndex = CType(resources.GetObject("chkGothic.TabIndex"), Integer)
        Me.chkGothic.Text = resources.GetString("chkGothic.Text")
        Me.chkGothic.Visible = CType(resources.GetObject("chkGothic.Visible"), Boolean)
        '
        'chkMicrE13B
        '
        Me.chkMicrE13B.AccessibleDescription = resources.GetString("chkMicrE13B.AccessibleDescription")
        Me.chkMicrE13B.AccessibleName = resources.GetString("chkMicrE13B.AccessibleName")
        Me.chkMicrE13B.Anchor = CType(resources.GetObject("chkMicrE13B.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkMicrE13B.BackColor = System.Drawing.Color.Transparent
        Me.chkMicrE13B.BackgroundImage = CType(resources.GetObject("chkMicrE13B.BackgroundImage"), System.Drawing.Image)
        Me.chkMicrE13B.Dock = CType(resources.GetObject("chkMicrE13B.Dock"), System.Windows.Forms.DockStyle)
        Me.chkMicrE13B.Enabled = CType(resources.GetObject("chkMicrE13B.Enabled"), Boolean)
        Me.chkMicrE13B.Font = CType(resources.GetObject("chkMicrE13B.Font"), System.Drawing.Font)
        Me.chkMicrE13B.ImeMode = CType(resources.GetObject("chkMicrE13B.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkMicrE13B.Location = CType(resources.GetObject("chkMicrE13B.Location"), System.Drawing.Point)
        Me.chkMicrE13B.Name = "chkMicrE13B"
        Me.chkMicrE13B.RightToLeft = CType(resources.GetObject("chkMicrE13B.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkMicrE13B.Size = CType(resources.GetObject("chkMicrE13B.Size"), System.Drawing.Size)
        Me.chkMicrE13B.TabIndex = CType(resources.GetObject("chkMicrE13B.TabIndex"), Integer)
        Me.chkMicrE13B.Text = resources.GetString("chkMicrE13B.Text")
        Me.chkMicrE13B.Visible = CType(resources.GetObject("chkMicrE13B.Visible"), Boolean)
        '
        'chkOCRB
        '
        Me.chkOCRB.AccessibleDescription = resources.GetString("chkOCRB.AccessibleDescription")
        Me.chkOCRB.AccessibleName = resources.GetString("chkOCRB.AccessibleName")
        Me.chkOCRB.Anchor = CType(resources.GetObject("chkOCRB.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkOCRB.BackColor = System.Drawing.Color.Transparent
        Me.chkOCRB.BackgroundImage = CType(resources.GetObject("chkOCRB.BackgroundImage"), System.Drawing.Image)
        Me.chkOCRB.Dock = CType(resources.GetObject("chkOCRB.Dock"), System.Windows.Forms.DockStyle)
        Me.chkOCRB.Enabled = CType(resources.GetObject("chkOCRB.Enabled"), Boolean)
        Me.chkOCRB.Font = CType(resources.GetObject("chkOCRB.Font"), System.Drawing.Font)
        Me.chkOCRB.ImeMode = CType(resources.GetObject("chkOCRB.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkOCRB.Location = CType(resources.GetObject("chkOCRB.Location"), System.Drawing.Point)
        Me.chkOCRB.Name = "chkOCRB"
        Me.chkOCRB.RightToLeft = CType(resources.GetObject("chkOCRB.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkOCRB.Size = CType(resources.GetObject("chkOCRB.Size"), System.Drawing.Size)
        Me.chkOCRB.TabIndex = CType(resources.GetObject("chkOCRB.TabIndex"), Integer)
        Me.chkOCRB.Text = resources.GetString("chkOCRB.Text")
        Me.chkOCRB.Visible = CType(resources.GetObject("chkOCRB.Visible"), Boolean)
        '
        'chkOCRA
        '
        Me.chkOCRA.AccessibleDescription = resources.GetString("chkOCRA.AccessibleDescription")
        Me.chkOCRA.AccessibleName = resources.GetString("chkOCRA.AccessibleName")
        Me.chkOCRA.Anchor = CType(resources.GetObject("chkOCRA.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkOCRA.BackColor = System.Drawing.Color.Transparent
        Me.chkOCRA.BackgroundImage = CType(resources.GetObject("chkOCRA.BackgroundImage"), System.Drawing.Image)
        Me.chkOCRA.Dock = CType(resources.GetObject("chkOCRA.Dock"), System.Windows.Forms.DockStyle)
        Me.chkOCRA.Enabled = CType(resources.GetObject("chkOCRA.Enabled"), Boolean)
        Me.chkOCRA.Font = CType(resources.GetObject("chkOCRA.Font"), System.Drawing.Font)
        Me.chkOCRA.ImeMode = CType(resources.GetObject("chkOCRA.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkOCRA.Location = CType(resources.GetObject("chkOCRA.Location"), System.Drawing.Point)
        Me.chkOCRA.Name = "chkOCRA"
        Me.chkOCRA.RightToLeft = CType(resources.GetObject("chkOCRA.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkOCRA.Size = CType(resources.GetObject("chkOCRA.Size"), System.Drawing.Size)
        Me.chkOCRA.TabIndex = CType(resources.GetObject("chkOCRA.TabIndex"), Integer)
        Me.chkOCRA.Text = resources.GetString("chkOCRA.Text")
        Me.chkOCRA.Visible = CType(resources.GetObject("chkOCRA.Visible"), Boolean)
        '
        'chkHandprint
        '
        Me.chkHandprint.AccessibleDescription = resources.GetString("chkHandprint.AccessibleDescription")
        Me.chkHandprint.AccessibleName = resources.GetString("chkHandprint.AccessibleName")
        Me.chkHandprint.Anchor = CType(resources.GetObject("chkHandprint.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkHandprint.BackColor = System.Drawing.Color.Transparent
        Me.chkHandprint.BackgroundImage = CType(resources.GetObject("chkHandprint.BackgroundImage"), System.Drawing.Image)
        Me.chkHandprint.Dock = CType(resources.GetObject("chkHandprint.Dock"), System.Windows.Forms.DockStyle)
        Me.chkHandprint.Enabled = CType(resources.GetObject("chkHandprint.Enabled"), Boolean)
        Me.chkHandprint.Font = CType(resources.GetObject("chkHandprint.Font"), System.Drawing.Font)
        Me.chkHandprint.ImeMode = CType(resources.GetObject("chkHandprint.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkHandprint.Location = CType(resources.GetObject("chkHandprint.Location"), System.Drawing.Point)
        Me.chkHandprint.Name = "chkHandprint"
        Me.chkHandprint.RightToLeft = CType(resources.GetObject("chkHandprint.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkHandprint.Size = CType(resources.GetObject("chkHandprint.Size"), System.Drawing.Size)
        Me.chkHandprint.TabIndex = CType(resources.GetObject("chkHandprint.TabIndex"), Integer)
        Me.chkHandprint.Text = resources.GetString("chkHandprint.Text")
        Me.chkHandprint.Visible = CType(resources.GetObject("chkHandprint.Visible"), Boolean)
        '
        'chkIndex
        '
        Me.chkIndex.AccessibleDescription = resources.GetString("chkIndex.AccessibleDescription")
        Me.chkIndex.AccessibleName = resources.GetString("chkIndex.AccessibleName")
        Me.chkIndex.Anchor = CType(resources.GetObject("chkIndex.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkIndex.BackColor = System.Drawing.Color.Transparent
        Me.chkIndex.BackgroundImage = CType(resources.GetObject("chkIndex.BackgroundImage"), System.Drawing.Image)
        Me.chkIndex.Dock = CType(resources.GetObject("chkIndex.Dock"), System.Windows.Forms.DockStyle)
        Me.chkIndex.Enabled = CType(resources.GetObject("chkIndex.Enabled"), Boolean)
        Me.chkIndex.Font = CType(resources.GetObject("chkIndex.Font"), System.Drawing.Font)
        Me.chkIndex.ImeMode = CType(resources.GetObject("chkIndex.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkIndex.Location = CType(resources.GetObject("chkIndex.Location"), System.Drawing.Point)
        Me.chkIndex.Name = "chkIndex"
        Me.chkIndex.RightToLeft = CType(resources.GetObject("chkIndex.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkIndex.Size = CType(resources.GetObject("chkIndex.Size"), System.Drawing.Size)
        Me.chkIndex.TabIndex = CType(resources.GetObject("chkIndex.TabIndex"), Integer)
        Me.chkIndex.Text = resources.GetString("chkIndex.Text")
        Me.chkIndex.Visible = CType(resources.GetObject("chkIndex.Visible"), Boolean)
        '
        'chkMatrix
        '
        Me.chkMatrix.AccessibleDescription = resources.GetString("chkMatrix.AccessibleDescription")
        Me.chkMatrix.AccessibleName = resources.GetString("chkMatrix.AccessibleName")
        Me.chkMatrix.Anchor = CType(resources.GetObject("chkMatrix.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkMatrix.BackColor = System.Drawing.Color.Transparent
        Me.chkMatrix.BackgroundImage = CType(resources.GetObject("chkMatrix.BackgroundImage"), System.Drawing.Image)
        Me.chkMatrix.Dock = CType(resources.GetObject("chkMatrix.Dock"), System.Windows.Forms.DockStyle)
        Me.chkMatrix.Enabled = CType(resources.GetObject("chkMatrix.Enabled"), Boolean)
        Me.chkMatrix.Font = CType(resources.GetObject("chkMatrix.Font"), System.Drawing.Font)
        Me.chkMatrix.ImeMode = CType(resources.GetObject("chkMatrix.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkMatrix.Location = CType(resources.GetObject("chkMatrix.Location"), System.Drawing.Point)
        Me.chkMatrix.Name = "chkMatrix"
        Me.chkMatrix.RightToLeft = CType(resources.GetObject("chkMatrix.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkMatrix.Size = CType(resources.GetObject("chkMatrix.Size"), System.Drawing.Size)
        Me.chkMatrix.TabIndex = CType(resources.GetObject("chkMatrix.TabIndex"), Integer)
        Me.chkMatrix.Text = resources.GetString("chkMatrix.Text")
        Me.chkMatrix.Visible = CType(resources.GetObject("chkMatrix.Visible"), Boolean)
        '
        'chkTypewriter
        '
        Me.chkTypewriter.AccessibleDescription = resources.GetString("chkTypewriter.AccessibleDescription")
        Me.chkTypewriter.AccessibleName = resources.GetString("chkTypewriter.AccessibleName")
        Me.chkTypewriter.Anchor = CType(resources.GetObject("chkTypewriter.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkTypewriter.BackColor = System.Drawing.Color.Transparent
        Me.chkTypewriter.BackgroundImage = CType(resources.GetObject("chkTypewriter.BackgroundImage"), System.Drawing.Image)
        Me.chkTypewriter.Dock = CType(resources.GetObject("chkTypewriter.Dock"), System.Windows.Forms.DockStyle)
        Me.chkTypewriter.Enabled = CType(resources.GetObject("chkTypewriter.Enabled"), Boolean)
        Me.chkTypewriter.Font = CType(resources.GetObject("chkTypewriter.Font"), System.Drawing.Font)
        Me.chkTypewriter.ImeMode = CType(resources.GetObject("chkTypewriter.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkTypewriter.Location = CType(resources.GetObject("chkTypewriter.Location"), System.Drawing.Point)
        Me.chkTypewriter.Name = "chkTypewriter"
        Me.chkTypewriter.RightToLeft = CType(resources.GetObject("chkTypewriter.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkTypewriter.Size = CType(resources.GetObject("chkTypewriter.Size"), System.Drawing.Size)
        Me.chkTypewriter.TabIndex = CType(resources.GetObject("chkTypewriter.TabIndex"), Integer)
        Me.chkTypewriter.Text = resources.GetString("chkTypewriter.Text")
        Me.chkTypewriter.Visible = CType(resources.GetObject("chkTypewriter.Visible"), Boolean)
        '
        'chkNormal
        '
        Me.chkNormal.AccessibleDescription = resources.GetString("chkNormal.AccessibleDescription")
        Me.chkNormal.AccessibleName = resources.GetString("chkNormal.AccessibleName")
        Me.chkNormal.Anchor = CType(resources.GetObject("chkNormal.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkNormal.BackColor = System.Drawing.Color.Transparent
        Me.chkNormal.BackgroundImage = CType(resources.GetObject("chkNormal.BackgroundImage"), System.Drawing.Image)
        Me.chkNormal.Dock = CType(resources.GetObject("chkNormal.Dock"), System.Windows.Forms.DockStyle)
        Me.chkNormal.Enabled = CType(resources.GetObject("chkNormal.Enabled"), Boolean)
        Me.chkNormal.Font = CType(resources.GetObject("chkNormal.Font"), System.Drawing.Font)
        Me.chkNormal.ImeMode = CType(resources.GetObject("chkNormal.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkNormal.Location = CType(resources.GetObject("chkNormal.Location"), System.Drawing.Point)
        Me.chkNormal.Name = "chkNormal"
        Me.chkNormal.RightToLeft = CType(resources.GetObject("chkNormal.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkNormal.Size = CType(resources.GetObject("chkNormal.Size"), System.Drawing.Size)
        Me.chkNormal.TabIndex = CType(resources.GetObject("chkNormal.TabIndex"), Integer)
        Me.chkNormal.Text = resources.GetString("chkNormal.Text")
        Me.chkNormal.Visible = CType(resources.GetObject("chkNormal.Visible"), Boolean)
        '
        'cmbWritingStyle
        '
        Me.cmbWritingStyle.AccessibleDescription = resources.GetString("cmbWritingStyle.AccessibleDescription")
        Me.cmbWritingStyle.AccessibleName = resources.GetString("cmbWritingStyle.AccessibleName")
        Me.cmbWritingStyle.Anchor = CType(resources.GetObject("cmbWritingStyle.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmbWritingStyle.BackgroundImage = CType(resources.GetObject("cmbWritingStyle.BackgroundImage"), System.Drawing.Image)
        Me.cmbWritingStyle.Dock = CType(resources.GetObject("cmbWritingStyle.Dock"), System.Windows.Forms.DockStyle)
        Me.cmbWritingStyle.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbWritingStyle.Enabled = CType(resources.GetObject("cmbWritingStyle.Enabled"), Boolean)
        Me.cmbWritingStyle.Font = CType(resources.GetObject("cmbWritingStyle.Font"), System.Drawing.Font)
        Me.cmbWritingStyle.ImeMode = CType(resources.GetObject("cmbWritingStyle.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmbWritingStyle.Location = CType(resources.GetObject("cmbWritingStyle.Location"), System.Drawing.Point)
        Me.cmbWritingStyle.MaxLength = 0
        Me.cmbWritingStyle.Name = "cmbWritingStyle"
        Me.cmbWritingStyle.RightToLeft = CType(resources.GetObject("cmbWritingStyle.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmbWritingStyle.Size = CType(resources.GetObject("cmbWritingStyle.Size"), System.Drawing.Size)
        Me.cmbWritingStyle.TabIndex = CType(resources.GetObject("cmbWritingStyle.TabIndex"), Integer)
        Me.cmbWritingStyle.Text = resources.GetString("cmbWritingStyle.Text")
        Me.cmbWritingStyle.Visible = CType(resources.GetObject("cmbWritingStyle.Visible"), Boolean)
        '
        'lblWritingStyle
        '
        Me.lblWritingStyle.AccessibleDescription = resources.GetString("lblWritingStyle.AccessibleDescription")
        Me.lblWritingStyle.AccessibleName = resources.GetString("lblWritingStyle.AccessibleName")
        Me.lblWritingStyle.Anchor = CType(resources.GetObject("lblWritingStyle.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblWritingStyle.AutoSize = CType(resources.GetObject("lblWritingStyle.AutoSize"), Boolean)
        Me.lblWritingStyle.BackColor = System.Drawing.Color.Transparent
        Me.lblWritingStyle.Dock = CType(resources.GetObject("lblWritingStyle.Dock"), System.Windows.Forms.DockStyle)
        Me.lblWritingStyle.Enabled = CType(resources.GetObject("lblWritingStyle.Enabled"), Boolean)
        Me.lblWritingStyle.Font = CType(resources.GetObject("lblWritingStyle.Font"), System.Drawing.Font)
        Me.lblWritingStyle.Image = CType(resources.GetObject("lblWritingStyle.Image"), System.Drawing.Image)
        Me.lblWritingStyle.ImageAlign = CType(resources.GetObject("lblWritingStyle.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblWritingStyle.ImageIndex = CType(resources.GetObject("lblWritingStyle.ImageIndex"), Integer)
        Me.lblWritingStyle.ImeMode = CType(resources.GetObject("lblWritingStyle.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblWritingStyle.Location = CType(resources.GetObject("lblWritingStyle.Location"), System.Drawing.Point)
        Me.lblWritingStyle.Name = "lblWritingStyle"
        Me.lblWritingStyle.RightToLeft = CType(resources.GetObject("lblWritingStyle.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblWritingStyle.Size = CType(resources.GetObject("lblWritingStyle.Size"), System.Drawing.Size)
        Me.lblWritingStyle.TabIndex = CType(resources.GetObject("lblWritingStyle.TabIndex"), Integer)
        Me.lblWritingStyle.Text = resources.GetString("lblWritingStyle.Text")
        Me.lblWritingStyle.TextAlign = CType(resources.GetObject("lblWritingStyle.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblWritingStyle.Visible = CType(resources.GetObject("lblWritingStyle.Visible"), Boolean)
        '
        'ilFMT
        '
        Me.ilFMT.ImageSize = CType(resources.GetObject("ilFMT.ImageSize"), System.Drawing.Size)
        Me.ilFMT.ImageStream = CType(resources.GetObject("ilFMT.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilFMT.TransparentColor = System.Drawing.Color.Transparent
        '
        'ctlZrProfileFR
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpLanguages)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.Name = "ctlZrProfileFR"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Size = CType(resources.GetObject("$this.Size"), System.Drawing.Size)
        CType(Me.grpLanguages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLanguages.ResumeLayout(False)
        CType(Me.optNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.tbProhibitedLetters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbImpliedTextCategory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.GroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.nudCellsCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCaseRecogMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFieldMarkingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.cmbWritingStyle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
