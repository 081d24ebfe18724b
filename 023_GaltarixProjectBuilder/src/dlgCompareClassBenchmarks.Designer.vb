<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgCompareClassBenchmarks
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgCompareClassBenchmarks))
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grpClassComparison = New Infragistics.Win.Misc.UltraGroupBox
        Me.gridClassLevelResults = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.grpProjectComparison = New Infragistics.Win.Misc.UltraGroupBox
        Me.gridProjectLevelResults = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.tlpOptions = New System.Windows.Forms.TableLayoutPanel
        Me.grpBenchmark2 = New Infragistics.Win.Misc.UltraGroupBox
        Me.btnResultMatrixBenchmark2 = New System.Windows.Forms.Button
        Me.txtPrecisionRecallBenchmark2 = New System.Windows.Forms.TextBox
        Me.cboSelectBenchmark2 = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.txtCommentBenchmark2 = New System.Windows.Forms.TextBox
        Me.txtDateBenchmark2 = New System.Windows.Forms.TextBox
        Me.btnDeleteBenchmark2 = New System.Windows.Forms.Button
        Me.lblCommentBenchmark2 = New System.Windows.Forms.Label
        Me.lblPrecisionRecallBenchmark2 = New System.Windows.Forms.Label
        Me.lblDateBenchmark2 = New System.Windows.Forms.Label
        Me.lblDetailsBenchmark2 = New System.Windows.Forms.Label
        Me.lblSelectBenchmark2 = New System.Windows.Forms.Label
        Me.grpBenchmark1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.btnResultMatrixBenchmark1 = New System.Windows.Forms.Button
        Me.txtPrecisionRecallBenchmark1 = New System.Windows.Forms.TextBox
        Me.cboSelectBenchmark1 = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.txtCommentBenchmark1 = New System.Windows.Forms.TextBox
        Me.txtDateBenchmark1 = New System.Windows.Forms.TextBox
        Me.btnDeleteBenchmark1 = New System.Windows.Forms.Button
        Me.chkIsMasterBenchmark1 = New System.Windows.Forms.CheckBox
        Me.lblCommentBenchmark1 = New System.Windows.Forms.Label
        Me.lblPrecisionRecallBenchmark1 = New System.Windows.Forms.Label
        Me.lblDateBenchmark1 = New System.Windows.Forms.Label
        Me.lblDetailsBenchmark1 = New System.Windows.Forms.Label
        Me.lblSelectBenchmark1 = New System.Windows.Forms.Label
        Me.OK_Button = New System.Windows.Forms.Button
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        CType(Me.grpClassComparison, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpClassComparison.SuspendLayout()
        CType(Me.gridClassLevelResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProjectComparison, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProjectComparison.SuspendLayout()
        CType(Me.gridProjectLevelResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpOptions.SuspendLayout()
        CType(Me.grpBenchmark2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBenchmark2.SuspendLayout()
        CType(Me.cboSelectBenchmark2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBenchmark1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBenchmark1.SuspendLayout()
        CType(Me.cboSelectBenchmark1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpClassComparison
        '
        Me.grpClassComparison.AccessibleDescription = Nothing
        Me.grpClassComparison.AccessibleName = Nothing
        resources.ApplyResources(Me.grpClassComparison, "grpClassComparison")
        Me.grpClassComparison.BackgroundImage = Nothing
        Me.grpClassComparison.Controls.Add(Me.gridClassLevelResults)
        Me.grpClassComparison.Font = Nothing
        Me.grpClassComparison.Name = "grpClassComparison"
        Me.grpClassComparison.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'gridClassLevelResults
        '
        Me.gridClassLevelResults.AccessibleDescription = Nothing
        Me.gridClassLevelResults.AccessibleName = Nothing
        resources.ApplyResources(Me.gridClassLevelResults, "gridClassLevelResults")
        Me.gridClassLevelResults.BackgroundImage = Nothing
        Me.gridClassLevelResults.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance11.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance11, "Appearance11")
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        Appearance11.ForceApplyResources = "|FontData"
        Me.gridClassLevelResults.DisplayLayout.Appearance = Appearance11
        Me.gridClassLevelResults.DisplayLayout.MaxColScrollRegions = 1
        Me.gridClassLevelResults.DisplayLayout.MaxRowScrollRegions = 1
        Me.gridClassLevelResults.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
        Me.gridClassLevelResults.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
        Appearance7.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance7, "Appearance7")
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        Appearance7.ForceApplyResources = "|FontData"
        Me.gridClassLevelResults.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Me.gridClassLevelResults.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance8.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        Appearance8.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance8, "Appearance8")
        Appearance8.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Appearance8.ForceApplyResources = "|FontData"
        Me.gridClassLevelResults.DisplayLayout.Override.HeaderAppearance = Appearance8
        Me.gridClassLevelResults.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Appearance9.BackColor = System.Drawing.Color.Azure
        resources.ApplyResources(Appearance9, "Appearance9")
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        Appearance9.ForceApplyResources = "FontData|"
        Me.gridClassLevelResults.DisplayLayout.Override.RowAlternateAppearance = Appearance9
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance10.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance10, "Appearance10")
        resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
        Appearance10.ForceApplyResources = "|FontData"
        Me.gridClassLevelResults.DisplayLayout.Override.RowSelectorAppearance = Appearance10
        Me.gridClassLevelResults.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.gridClassLevelResults.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.gridClassLevelResults.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.gridClassLevelResults.Name = "gridClassLevelResults"
        '
        'grpProjectComparison
        '
        Me.grpProjectComparison.AccessibleDescription = Nothing
        Me.grpProjectComparison.AccessibleName = Nothing
        resources.ApplyResources(Me.grpProjectComparison, "grpProjectComparison")
        Me.grpProjectComparison.BackgroundImage = Nothing
        Me.grpProjectComparison.Controls.Add(Me.gridProjectLevelResults)
        Me.grpProjectComparison.Font = Nothing
        Me.grpProjectComparison.Name = "grpProjectComparison"
        Me.grpProjectComparison.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'gridProjectLevelResults
        '
        Me.gridProjectLevelResults.AccessibleDescription = Nothing
        Me.gridProjectLevelResults.AccessibleName = Nothing
        resources.ApplyResources(Me.gridProjectLevelResults, "gridProjectLevelResults")
        Me.gridProjectLevelResults.BackgroundImage = Nothing
        Me.gridProjectLevelResults.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance2, "Appearance2")
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        Appearance2.ForceApplyResources = "|FontData"
        Me.gridProjectLevelResults.DisplayLayout.Appearance = Appearance2
        UltraGridBand2.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        Me.gridProjectLevelResults.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.gridProjectLevelResults.DisplayLayout.MaxColScrollRegions = 1
        Me.gridProjectLevelResults.DisplayLayout.MaxRowScrollRegions = 1
        Me.gridProjectLevelResults.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
        Me.gridProjectLevelResults.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
        Appearance3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "|FontData"
        Me.gridProjectLevelResults.DisplayLayout.Override.CardAreaAppearance = Appearance3
        Me.gridProjectLevelResults.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Appearance4.FontData.ItalicAsString = resources.GetString("resource.ItalicAsString")
        Appearance4.FontData.Name = resources.GetString("resource.Name")
        Appearance4.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints"), Single)
        Appearance4.FontData.StrikeoutAsString = resources.GetString("resource.StrikeoutAsString")
        Appearance4.FontData.UnderlineAsString = resources.GetString("resource.UnderlineAsString")
        Appearance4.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Appearance4.ForceApplyResources = ""
        Me.gridProjectLevelResults.DisplayLayout.Override.HeaderAppearance = Appearance4
        Me.gridProjectLevelResults.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Appearance18.BackColor = System.Drawing.Color.Azure
        resources.ApplyResources(Appearance18, "Appearance18")
        resources.ApplyResources(Appearance18.FontData, "Appearance18.FontData")
        Appearance18.ForceApplyResources = "FontData|"
        Me.gridProjectLevelResults.DisplayLayout.Override.RowAlternateAppearance = Appearance18
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance5.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance5, "Appearance5")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        Appearance5.ForceApplyResources = "|FontData"
        Me.gridProjectLevelResults.DisplayLayout.Override.RowSelectorAppearance = Appearance5
        Me.gridProjectLevelResults.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.None
        Me.gridProjectLevelResults.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        Me.gridProjectLevelResults.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.gridProjectLevelResults.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.gridProjectLevelResults.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.gridProjectLevelResults.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.gridProjectLevelResults.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.gridProjectLevelResults.Name = "gridProjectLevelResults"
        Me.gridProjectLevelResults.TabStop = False
        '
        'tlpOptions
        '
        Me.tlpOptions.AccessibleDescription = Nothing
        Me.tlpOptions.AccessibleName = Nothing
        resources.ApplyResources(Me.tlpOptions, "tlpOptions")
        Me.tlpOptions.BackgroundImage = Nothing
        Me.tlpOptions.Controls.Add(Me.grpBenchmark2, 0, 0)
        Me.tlpOptions.Controls.Add(Me.grpBenchmark1, 0, 0)
        Me.tlpOptions.Font = Nothing
        Me.tlpOptions.Name = "tlpOptions"
        '
        'grpBenchmark2
        '
        Me.grpBenchmark2.AccessibleDescription = Nothing
        Me.grpBenchmark2.AccessibleName = Nothing
        resources.ApplyResources(Me.grpBenchmark2, "grpBenchmark2")
        Me.grpBenchmark2.BackgroundImage = Nothing
        Me.grpBenchmark2.Controls.Add(Me.btnResultMatrixBenchmark2)
        Me.grpBenchmark2.Controls.Add(Me.txtPrecisionRecallBenchmark2)
        Me.grpBenchmark2.Controls.Add(Me.cboSelectBenchmark2)
        Me.grpBenchmark2.Controls.Add(Me.txtCommentBenchmark2)
        Me.grpBenchmark2.Controls.Add(Me.txtDateBenchmark2)
        Me.grpBenchmark2.Controls.Add(Me.btnDeleteBenchmark2)
        Me.grpBenchmark2.Controls.Add(Me.lblCommentBenchmark2)
        Me.grpBenchmark2.Controls.Add(Me.lblPrecisionRecallBenchmark2)
        Me.grpBenchmark2.Controls.Add(Me.lblDateBenchmark2)
        Me.grpBenchmark2.Controls.Add(Me.lblDetailsBenchmark2)
        Me.grpBenchmark2.Controls.Add(Me.lblSelectBenchmark2)
        Me.grpBenchmark2.Font = Nothing
        Me.grpBenchmark2.Name = "grpBenchmark2"
        Me.grpBenchmark2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'btnResultMatrixBenchmark2
        '
        Me.btnResultMatrixBenchmark2.AccessibleDescription = Nothing
        Me.btnResultMatrixBenchmark2.AccessibleName = Nothing
        resources.ApplyResources(Me.btnResultMatrixBenchmark2, "btnResultMatrixBenchmark2")
        Me.btnResultMatrixBenchmark2.BackgroundImage = Nothing
        Me.btnResultMatrixBenchmark2.Font = Nothing
        Me.btnResultMatrixBenchmark2.Name = "btnResultMatrixBenchmark2"
        Me.btnResultMatrixBenchmark2.UseVisualStyleBackColor = True
        '
        'txtPrecisionRecallBenchmark2
        '
        Me.txtPrecisionRecallBenchmark2.AccessibleDescription = Nothing
        Me.txtPrecisionRecallBenchmark2.AccessibleName = Nothing
        resources.ApplyResources(Me.txtPrecisionRecallBenchmark2, "txtPrecisionRecallBenchmark2")
        Me.txtPrecisionRecallBenchmark2.BackgroundImage = Nothing
        Me.txtPrecisionRecallBenchmark2.Font = Nothing
        Me.txtPrecisionRecallBenchmark2.Name = "txtPrecisionRecallBenchmark2"
        Me.txtPrecisionRecallBenchmark2.ReadOnly = True
        '
        'cboSelectBenchmark2
        '
        Me.cboSelectBenchmark2.AccessibleDescription = Nothing
        Me.cboSelectBenchmark2.AccessibleName = Nothing
        resources.ApplyResources(Me.cboSelectBenchmark2, "cboSelectBenchmark2")
        Me.cboSelectBenchmark2.BackgroundImage = Nothing
        Me.cboSelectBenchmark2.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboSelectBenchmark2.Font = Nothing
        Me.cboSelectBenchmark2.Name = "cboSelectBenchmark2"
        '
        'txtCommentBenchmark2
        '
        Me.txtCommentBenchmark2.AccessibleDescription = Nothing
        Me.txtCommentBenchmark2.AccessibleName = Nothing
        resources.ApplyResources(Me.txtCommentBenchmark2, "txtCommentBenchmark2")
        Me.txtCommentBenchmark2.BackColor = System.Drawing.SystemColors.Control
        Me.txtCommentBenchmark2.BackgroundImage = Nothing
        Me.txtCommentBenchmark2.Font = Nothing
        Me.txtCommentBenchmark2.Name = "txtCommentBenchmark2"
        Me.txtCommentBenchmark2.ReadOnly = True
        '
        'txtDateBenchmark2
        '
        Me.txtDateBenchmark2.AccessibleDescription = Nothing
        Me.txtDateBenchmark2.AccessibleName = Nothing
        resources.ApplyResources(Me.txtDateBenchmark2, "txtDateBenchmark2")
        Me.txtDateBenchmark2.BackgroundImage = Nothing
        Me.txtDateBenchmark2.Font = Nothing
        Me.txtDateBenchmark2.Name = "txtDateBenchmark2"
        Me.txtDateBenchmark2.ReadOnly = True
        '
        'btnDeleteBenchmark2
        '
        Me.btnDeleteBenchmark2.AccessibleDescription = Nothing
        Me.btnDeleteBenchmark2.AccessibleName = Nothing
        resources.ApplyResources(Me.btnDeleteBenchmark2, "btnDeleteBenchmark2")
        Me.btnDeleteBenchmark2.BackgroundImage = Nothing
        Me.btnDeleteBenchmark2.Font = Nothing
        Me.btnDeleteBenchmark2.Name = "btnDeleteBenchmark2"
        Me.btnDeleteBenchmark2.UseVisualStyleBackColor = True
        '
        'lblCommentBenchmark2
        '
        Me.lblCommentBenchmark2.AccessibleDescription = Nothing
        Me.lblCommentBenchmark2.AccessibleName = Nothing
        resources.ApplyResources(Me.lblCommentBenchmark2, "lblCommentBenchmark2")
        Me.lblCommentBenchmark2.BackColor = System.Drawing.Color.Transparent
        Me.lblCommentBenchmark2.Font = Nothing
        Me.lblCommentBenchmark2.Name = "lblCommentBenchmark2"
        '
        'lblPrecisionRecallBenchmark2
        '
        Me.lblPrecisionRecallBenchmark2.AccessibleDescription = Nothing
        Me.lblPrecisionRecallBenchmark2.AccessibleName = Nothing
        resources.ApplyResources(Me.lblPrecisionRecallBenchmark2, "lblPrecisionRecallBenchmark2")
        Me.lblPrecisionRecallBenchmark2.BackColor = System.Drawing.Color.Transparent
        Me.lblPrecisionRecallBenchmark2.Font = Nothing
        Me.lblPrecisionRecallBenchmark2.Name = "lblPrecisionRecallBenchmark2"
        '
        'lblDateBenchmark2
        '
        Me.lblDateBenchmark2.AccessibleDescription = Nothing
        Me.lblDateBenchmark2.AccessibleName = Nothing
        resources.ApplyResources(Me.lblDateBenchmark2, "lblDateBenchmark2")
        Me.lblDateBenchmark2.BackColor = System.Drawing.Color.Transparent
        Me.lblDateBenchmark2.Font = Nothing
        Me.lblDateBenchmark2.Name = "lblDateBenchmark2"
        '
        'lblDetailsBenchmark2
        '
        Me.lblDetailsBenchmark2.AccessibleDescription = Nothing
        Me.lblDetailsBenchmark2.AccessibleName = Nothing
        resources.ApplyResources(Me.lblDetailsBenchmark2, "lblDetailsBenchmark2")
        Me.lblDetailsBenchmark2.AutoEllipsis = True
        Me.lblDetailsBenchmark2.BackColor = System.Drawing.Color.Transparent
        Me.lblDetailsBenchmark2.Font = Nothing
        Me.lblDetailsBenchmark2.Name = "lblDetailsBenchmark2"
        '
        'lblSelectBenchmark2
        '
        Me.lblSelectBenchmark2.AccessibleDescription = Nothing
        Me.lblSelectBenchmark2.AccessibleName = Nothing
        resources.ApplyResources(Me.lblSelectBenchmark2, "lblSelectBenchmark2")
        Me.lblSelectBenchmark2.BackColor = System.Drawing.Color.Transparent
        Me.lblSelectBenchmark2.Font = Nothing
        Me.lblSelectBenchmark2.Name = "lblSelectBenchmark2"
        '
        'grpBenchmark1
        '
        Me.grpBenchmark1.AccessibleDescription = Nothing
        Me.grpBenchmark1.AccessibleName = Nothing
        resources.ApplyResources(Me.grpBenchmark1, "grpBenchmark1")
        Me.grpBenchmark1.BackgroundImage = Nothing
        Me.grpBenchmark1.Controls.Add(Me.btnResultMatrixBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.txtPrecisionRecallBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.cboSelectBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.txtCommentBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.txtDateBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.btnDeleteBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.chkIsMasterBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.lblCommentBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.lblPrecisionRecallBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.lblDateBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.lblDetailsBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.lblSelectBenchmark1)
        Me.grpBenchmark1.Font = Nothing
        Me.grpBenchmark1.Name = "grpBenchmark1"
        Me.grpBenchmark1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'btnResultMatrixBenchmark1
        '
        Me.btnResultMatrixBenchmark1.AccessibleDescription = Nothing
        Me.btnResultMatrixBenchmark1.AccessibleName = Nothing
        resources.ApplyResources(Me.btnResultMatrixBenchmark1, "btnResultMatrixBenchmark1")
        Me.btnResultMatrixBenchmark1.BackgroundImage = Nothing
        Me.btnResultMatrixBenchmark1.Font = Nothing
        Me.btnResultMatrixBenchmark1.Name = "btnResultMatrixBenchmark1"
        Me.btnResultMatrixBenchmark1.UseVisualStyleBackColor = True
        '
        'txtPrecisionRecallBenchmark1
        '
        Me.txtPrecisionRecallBenchmark1.AccessibleDescription = Nothing
        Me.txtPrecisionRecallBenchmark1.AccessibleName = Nothing
        resources.ApplyResources(Me.txtPrecisionRecallBenchmark1, "txtPrecisionRecallBenchmark1")
        Me.txtPrecisionRecallBenchmark1.BackgroundImage = Nothing
        Me.txtPrecisionRecallBenchmark1.Font = Nothing
        Me.txtPrecisionRecallBenchmark1.Name = "txtPrecisionRecallBenchmark1"
        Me.txtPrecisionRecallBenchmark1.ReadOnly = True
        '
        'cboSelectBenchmark1
        '
        Me.cboSelectBenchmark1.AccessibleDescription = Nothing
        Me.cboSelectBenchmark1.AccessibleName = Nothing
        resources.ApplyResources(Me.cboSelectBenchmark1, "cboSelectBenchmark1")
        Me.cboSelectBenchmark1.BackgroundImage = Nothing
        Me.cboSelectBenchmark1.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboSelectBenchmark1.Font = Nothing
        Me.cboSelectBenchmark1.Name = "cboSelectBenchmark1"
        '
        'txtCommentBenchmark1
        '
        Me.txtCommentBenchmark1.AccessibleDescription = Nothing
        Me.txtCommentBenchmark1.AccessibleName = Nothing
        resources.ApplyResources(Me.txtCommentBenchmark1, "txtCommentBenchmark1")
        Me.txtCommentBenchmark1.BackgroundImage = Nothing
        Me.txtCommentBenchmark1.Font = Nothing
        Me.txtCommentBenchmark1.Name = "txtCommentBenchmark1"
        Me.txtCommentBenchmark1.ReadOnly = True
        '
        'txtDateBenchmark1
        '
        Me.txtDateBenchmark1.AccessibleDescription = Nothing
        Me.txtDateBenchmark1.AccessibleName = Nothing
        resources.ApplyResources(Me.txtDateBenchmark1, "txtDateBenchmark1")
        Me.txtDateBenchmark1.BackgroundImage = Nothing
        Me.txtDateBenchmark1.Font = Nothing
        Me.txtDateBenchmark1.Name = "txtDateBenchmark1"
        Me.txtDateBenchmark1.ReadOnly = True
        '
        'btnDeleteBenchmark1
        '
        Me.btnDeleteBenchmark1.AccessibleDescription = Nothing
        Me.btnDeleteBenchmark1.AccessibleName = Nothing
        resources.ApplyResources(Me.btnDeleteBenchmark1, "btnDeleteBenchmark1")
        Me.btnDeleteBenchmark1.BackgroundImage = Nothing
        Me.btnDeleteBenchmark1.Font = Nothing
        Me.btnDeleteBenchmark1.Name = "btnDeleteBenchmark1"
        Me.btnDeleteBenchmark1.UseVisualStyleBackColor = True
        '
        'chkIsMasterBenchmark1
        '
        Me.chkIsMasterBenchmark1.AccessibleDescription = Nothing
        Me.chkIsMasterBenchmark1.AccessibleName = Nothing
        resources.ApplyResources(Me.chkIsMasterBenchmark1, "chkIsMasterBenchmark1")
        Me.chkIsMasterBenchmark1.BackColor = System.Drawing.Color.Transparent
        Me.chkIsMasterBenchmark1.BackgroundImage = Nothing
        Me.chkIsMasterBenchmark1.Font = Nothing
        Me.chkIsMasterBenchmark1.Name = "chkIsMasterBenchmark1"
        Me.chkIsMasterBenchmark1.UseVisualStyleBackColor = False
        '
        'lblCommentBenchmark1
        '
        Me.lblCommentBenchmark1.AccessibleDescription = Nothing
        Me.lblCommentBenchmark1.AccessibleName = Nothing
        resources.ApplyResources(Me.lblCommentBenchmark1, "lblCommentBenchmark1")
        Me.lblCommentBenchmark1.BackColor = System.Drawing.Color.Transparent
        Me.lblCommentBenchmark1.Font = Nothing
        Me.lblCommentBenchmark1.Name = "lblCommentBenchmark1"
        '
        'lblPrecisionRecallBenchmark1
        '
        Me.lblPrecisionRecallBenchmark1.AccessibleDescription = Nothing
        Me.lblPrecisionRecallBenchmark1.AccessibleName = Nothing
        resources.ApplyResources(Me.lblPrecisionRecallBenchmark1, "lblPrecisionRecallBenchmark1")
        Me.lblPrecisionRecallBenchmark1.BackColor = System.Drawing.Color.Transparent
        Me.lblPrecisionRecallBenchmark1.Font = Nothing
        Me.lblPrecisionRecallBenchmark1.Name = "lblPrecisionRecallBenchmark1"
        '
        'lblDateBenchmark1
        '
        Me.lblDateBenchmark1.AccessibleDescription = Nothing
        Me.lblDateBenchmark1.AccessibleName = Nothing
        resources.ApplyResources(Me.lblDateBenchmark1, "lblDateBenchmark1")
        Me.lblDateBenchmark1.BackColor = System.Drawing.Color.Transparent
        Me.lblDateBenchmark1.Font = Nothing
        Me.lblDateBenchmark1.Name = "lblDateBenchmark1"
        '
        'lblDetailsBenchmark1
        '
        Me.lblDetailsBenchmark1.AccessibleDescription = Nothing
        Me.lblDetailsBenchmark1.AccessibleName = Nothing
        resources.ApplyResources(Me.lblDetailsBenchmark1, "lblDetailsBenchmark1")
        Me.lblDetailsBenchmark1.AutoEllipsis = True
        Me.lblDetailsBenchmark1.BackColor = System.Drawing.Color.Transparent
        Me.lblDetailsBenchmark1.Font = Nothing
        Me.lblDetailsBenchmark1.Name = "lblDetailsBenchmark1"
        '
        'lblSelectBenchmark1
        '
        Me.lblSelectBenchmark1.AccessibleDescription = Nothing
        Me.lblSelectBenchmark1.AccessibleName = Nothing
        resources.ApplyResources(Me.lblSelectBenchmark1, "lblSelectBenchmark1")
        Me.lblSelectBenchmark1.BackColor = System.Drawing.Color.Transparent
        Me.lblSelectBenchmark1.Font = Nothing
        Me.lblSelectBenchmark1.Name = "lblSelectBenchmark1"
        '
        'OK_Button
        '
        Me.OK_Button.AccessibleDescription = Nothing
        Me.OK_Button.AccessibleName = Nothing
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.BackgroundImage = Nothing
        Me.OK_Button.Font = Nothing
        Me.OK_Button.Name = "OK_Button"
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 7000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.InitialDelay = 1200
        '
        'btnHelp
        '
        Me.btnHelp.AccessibleDescription = Nothing
        Me.btnHelp.AccessibleName = Nothing
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance12.Image = My.Resources.Resources.Help_16_256
        resources.ApplyResources(Appearance12, "Appearance12")
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        Appearance12.ForceApplyResources = "FontData|"
        Me.btnHelp.Appearance = Appearance12
        Me.btnHelp.BackgroundImage = Nothing
        Me.btnHelp.Font = Nothing
        Me.btnHelp.Name = "btnHelp"
        '
        'dlgCompareClassBenchmarks
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.tlpOptions)
        Me.Controls.Add(Me.grpProjectComparison)
        Me.Controls.Add(Me.grpClassComparison)
        Me.Font = Nothing
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "dlgCompareClassBenchmarks"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.grpClassComparison, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpClassComparison.ResumeLayout(False)
        CType(Me.gridClassLevelResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProjectComparison, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProjectComparison.ResumeLayout(False)
        CType(Me.gridProjectLevelResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpOptions.ResumeLayout(False)
        CType(Me.grpBenchmark2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBenchmark2.ResumeLayout(False)
        Me.grpBenchmark2.PerformLayout()
        CType(Me.cboSelectBenchmark2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBenchmark1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBenchmark1.ResumeLayout(False)
        Me.grpBenchmark1.PerformLayout()
        CType(Me.cboSelectBenchmark1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpClassComparison As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpProjectComparison As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tlpOptions As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpBenchmark1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblSelectBenchmark1 As System.Windows.Forms.Label
    Friend WithEvents lblDetailsBenchmark1 As System.Windows.Forms.Label
    Friend WithEvents lblPrecisionRecallBenchmark1 As System.Windows.Forms.Label
    Friend WithEvents lblDateBenchmark1 As System.Windows.Forms.Label
    Friend WithEvents chkIsMasterBenchmark1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblCommentBenchmark1 As System.Windows.Forms.Label
    Friend WithEvents btnDeleteBenchmark1 As System.Windows.Forms.Button
    Friend WithEvents txtDateBenchmark1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCommentBenchmark1 As System.Windows.Forms.TextBox
    Friend WithEvents grpBenchmark2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtCommentBenchmark2 As System.Windows.Forms.TextBox
    Friend WithEvents txtDateBenchmark2 As System.Windows.Forms.TextBox
    Friend WithEvents btnDeleteBenchmark2 As System.Windows.Forms.Button
    Friend WithEvents lblCommentBenchmark2 As System.Windows.Forms.Label
    Friend WithEvents lblPrecisionRecallBenchmark2 As System.Windows.Forms.Label
    Friend WithEvents lblDateBenchmark2 As System.Windows.Forms.Label
    Friend WithEvents lblDetailsBenchmark2 As System.Windows.Forms.Label
    Friend WithEvents lblSelectBenchmark2 As System.Windows.Forms.Label
    Friend WithEvents cboSelectBenchmark1 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtPrecisionRecallBenchmark2 As System.Windows.Forms.TextBox
    Friend WithEvents cboSelectBenchmark2 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtPrecisionRecallBenchmark1 As System.Windows.Forms.TextBox
    Friend WithEvents btnResultMatrixBenchmark1 As System.Windows.Forms.Button
    Friend WithEvents btnResultMatrixBenchmark2 As System.Windows.Forms.Button
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents gridClassLevelResults As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents gridProjectLevelResults As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
End Class
