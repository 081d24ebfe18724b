<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgValidateLicence
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Grid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents GridDataSource As Infragistics.Win.UltraWinDataSource.UltraDataSource
    Friend WithEvents lblACDongle As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Public WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ServiceController1 As System.ServiceProcess.ServiceController
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgValidateLicence))
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Band0 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim Column1_Feature As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Feature")
        Dim Column1_Value As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Value", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim Column1_Used As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Used")
        Dim Column1_valid As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Valid")
        Dim Column1_Comment As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Comment")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Column0 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Feature")
        Dim Column1 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Value")
        Dim Column2 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Used")
        Dim Column3 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Valid")
        Dim Column4 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Comment")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.Grid = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.GridDataSource = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.lblACDongle = New Infragistics.Win.Misc.UltraLabel
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.btnOk = New Infragistics.Win.Misc.UltraButton
        Me.ServiceController1 = New System.ServiceProcess.ServiceController
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridDataSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Grid
        '
        resources.ApplyResources(Me.Grid, "Grid")
        Me.Grid.DataSource = Me.GridDataSource
        Appearance8.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance8, "Appearance8")
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        Appearance8.ForceApplyResources = "|FontData"
        Me.Grid.DisplayLayout.Appearance = Appearance8
        Me.Grid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Column1_Feature.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Column1_Feature.Header.VisiblePosition = 0
        Column1_Feature.RowLayoutColumnInfo.PreferredCellSize = New System.Drawing.Size(83, 31)
        Column1_Feature.RowLayoutColumnInfo.PreferredLabelSize = New System.Drawing.Size(112, 23)
        Column1_Feature.SortComparisonType = Infragistics.Win.UltraWinGrid.SortComparisonType.CaseInsensitive
        Column1_Feature.Width = 147
        Column1_Value.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Column1_Value.Header.VisiblePosition = 1
        Column1_Value.RowLayoutColumnInfo.PreferredCellSize = New System.Drawing.Size(79, 31)
        Column1_Value.RowLayoutColumnInfo.PreferredLabelSize = New System.Drawing.Size(106, 23)
        Column1_Value.SortComparisonType = Infragistics.Win.UltraWinGrid.SortComparisonType.CaseInsensitive
        Column1_Value.Width = 107
        Column1_Used.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Column1_Used.Header.VisiblePosition = 2
        Column1_Used.RowLayoutColumnInfo.PreferredCellSize = New System.Drawing.Size(48, 31)
        Column1_Used.RowLayoutColumnInfo.PreferredLabelSize = New System.Drawing.Size(65, 23)
        Column1_Used.SortComparisonType = Infragistics.Win.UltraWinGrid.SortComparisonType.CaseInsensitive
        Column1_Used.Width = 61
        Column1_valid.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Column1_valid.Header.VisiblePosition = 3
        Column1_valid.RowLayoutColumnInfo.PreferredCellSize = New System.Drawing.Size(41, 31)
        Column1_valid.RowLayoutColumnInfo.PreferredLabelSize = New System.Drawing.Size(55, 23)
        Column1_valid.SortComparisonType = Infragistics.Win.UltraWinGrid.SortComparisonType.CaseInsensitive
        Column1_valid.Width = 58
        Column1_Comment.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Column1_Comment.CellMultiLine = Infragistics.Win.DefaultableBoolean.True
        Column1_Comment.Header.VisiblePosition = 4
        Column1_Comment.RowLayoutColumnInfo.PreferredCellSize = New System.Drawing.Size(0, 31)
        Column1_Comment.RowLayoutColumnInfo.PreferredLabelSize = New System.Drawing.Size(302, 23)
        Column1_Comment.SortComparisonType = Infragistics.Win.UltraWinGrid.SortComparisonType.CaseInsensitive
        Column1_Comment.Width = 223
        Band0.Columns.AddRange(New Object() {Column1_Feature, Column1_Value, Column1_Used, Column1_valid, Column1_Comment})
        resources.ApplyResources(Band0, "UltraGridBand1")
        Band0.UseRowLayout = True
        Me.Grid.DisplayLayout.BandsSerializer.Add(Band0)
        Me.Grid.DisplayLayout.MaxColScrollRegions = 1
        Me.Grid.DisplayLayout.MaxRowScrollRegions = 1
        Me.Grid.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.Grid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Appearance9.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = "FontData|"
        Me.Grid.DisplayLayout.Override.CardAreaAppearance = Appearance9
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance12.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        Appearance12.ForeColor = System.Drawing.Color.White
        Appearance12.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        Me.Grid.DisplayLayout.Override.HeaderAppearance = Appearance12
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance13.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
        resources.ApplyResources(Appearance13, "Appearance13")
        Appearance13.ForceApplyResources = "FontData|"
        Me.Grid.DisplayLayout.Override.RowSelectorAppearance = Appearance13
        Me.Grid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance14.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
        resources.ApplyResources(Appearance14, "Appearance14")
        Appearance14.ForceApplyResources = "FontData|"
        Me.Grid.DisplayLayout.Override.SelectedRowAppearance = Appearance14
        Me.Grid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.Grid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.Grid.Name = "Grid"
        Column0.ReadOnly = Infragistics.Win.DefaultableBoolean.True
        Column1.ReadOnly = Infragistics.Win.DefaultableBoolean.True
        Column2.ReadOnly = Infragistics.Win.DefaultableBoolean.True
        Column3.DataType = GetType(Boolean)
        Column3.ReadOnly = Infragistics.Win.DefaultableBoolean.True
        Column4.ReadOnly = Infragistics.Win.DefaultableBoolean.True
        Me.GridDataSource.Band.Columns.AddRange(New Object() {Column0, Column1, Column2, Column3, Column4})
        '
        'LinkLabel2
        '
        resources.ApplyResources(Me.LinkLabel2, "LinkLabel2")
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.UseCompatibleTextRendering = True
        '
        'lblACDongle
        '
        Me.lblACDongle.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblACDongle, "lblACDongle")
        Me.lblACDongle.Name = "lblACDongle"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance11.Image = resources.GetObject("Appearance11.Image")
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ForceApplyResources = ""
        Me.btnHelp.Appearance = Appearance11
        Me.btnHelp.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Name = "btnHelp"
        '
        'btnOk
        '
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOk.Name = "btnOk"
        '
        'ServiceController1
        '
        ' No ServiceName "GaltarixLicenseService": setting it throws on Mono, and nothing uses this controller.
        '
        'UltraLabel1
        '
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
        Me.UltraLabel1.Name = "UltraLabel1"
        '
        'dlgValidateLicence
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.lblACDongle)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.Grid)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "dlgValidateLicence"
        Me.ShowInTaskbar = False
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridDataSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
End Class
