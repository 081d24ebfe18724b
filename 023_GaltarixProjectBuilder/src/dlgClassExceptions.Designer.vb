<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgClassExceptions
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
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgClassExceptions))
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 0")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 1")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 2")
        Dim ColScrollRegion1 As Infragistics.Win.UltraWinGrid.ColScrollRegion = New Infragistics.Win.UltraWinGrid.ColScrollRegion(578)
        Dim ColScrollRegion2 As Infragistics.Win.UltraWinGrid.ColScrollRegion = New Infragistics.Win.UltraWinGrid.ColScrollRegion(530)
        Dim ColScrollRegion3 As Infragistics.Win.UltraWinGrid.ColScrollRegion = New Infragistics.Win.UltraWinGrid.ColScrollRegion(551)
        Dim ColScrollRegion4 As Infragistics.Win.UltraWinGrid.ColScrollRegion = New Infragistics.Win.UltraWinGrid.ColScrollRegion(551)
        Dim ColScrollRegion5 As Infragistics.Win.UltraWinGrid.ColScrollRegion = New Infragistics.Win.UltraWinGrid.ColScrollRegion(535)
        Dim ColScrollRegion6 As Infragistics.Win.UltraWinGrid.ColScrollRegion = New Infragistics.Win.UltraWinGrid.ColScrollRegion(547)
        Dim ColScrollRegion7 As Infragistics.Win.UltraWinGrid.ColScrollRegion = New Infragistics.Win.UltraWinGrid.ColScrollRegion(514)
        Dim ColScrollRegion8 As Infragistics.Win.UltraWinGrid.ColScrollRegion = New Infragistics.Win.UltraWinGrid.ColScrollRegion(492)
        Dim ColScrollRegion9 As Infragistics.Win.UltraWinGrid.ColScrollRegion = New Infragistics.Win.UltraWinGrid.ColScrollRegion(492)
        Dim ColScrollRegion10 As Infragistics.Win.UltraWinGrid.ColScrollRegion = New Infragistics.Win.UltraWinGrid.ColScrollRegion(495)
        Dim ColScrollRegion11 As Infragistics.Win.UltraWinGrid.ColScrollRegion = New Infragistics.Win.UltraWinGrid.ColScrollRegion(495)
        Dim ColScrollRegion12 As Infragistics.Win.UltraWinGrid.ColScrollRegion = New Infragistics.Win.UltraWinGrid.ColScrollRegion(499)
        Dim ColScrollRegion13 As Infragistics.Win.UltraWinGrid.ColScrollRegion = New Infragistics.Win.UltraWinGrid.ColScrollRegion(584)
        Dim ColScrollRegion14 As Infragistics.Win.UltraWinGrid.ColScrollRegion = New Infragistics.Win.UltraWinGrid.ColScrollRegion(350)
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddException")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteException")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddException")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteException")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddParent")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.UltraToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.utmColumns = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.ColumnTree_Panel = New System.Windows.Forms.Panel()
        Me.ColumnTree_Panel_Fill_Panel = New System.Windows.Forms.Panel()
        Me.grid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ctxGridActions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddExceptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteExceptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpClassExceptions = New Infragistics.Win.Misc.UltraGroupBox()
        CType(Me.utmColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ColumnTree_Panel.SuspendLayout()
        Me.ColumnTree_Panel_Fill_Panel.SuspendLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctxGridActions.SuspendLayout()
        CType(Me.grpClassExceptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpClassExceptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.AccessibleDescription = Nothing
        Me.btnClose.AccessibleName = Nothing
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.BackgroundImage = Nothing
        Me.btnClose.Font = Nothing
        Me.btnClose.Name = "btnClose"
        '
        'btnHelp
        '
        Me.btnHelp.AccessibleDescription = Nothing
        Me.btnHelp.AccessibleName = Nothing
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        resources.ApplyResources(Appearance1, "Appearance1")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        Appearance1.ForceApplyResources = "FontData|"
        Me.btnHelp.Appearance = Appearance1
        Me.btnHelp.BackgroundImage = Nothing
        Me.btnHelp.Font = Nothing
        Me.btnHelp.Name = "btnHelp"
        '
        'UltraToolTipManager
        '
        Me.UltraToolTipManager.AutoPopDelay = 7000
        Me.UltraToolTipManager.ContainingControl = Me
        Me.UltraToolTipManager.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager.InitialDelay = 1200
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
        'utmColumns
        '
        Me.utmColumns.DesignerFlags = 1
        Me.utmColumns.DockWithinContainer = Me.ColumnTree_Panel
        Me.utmColumns.ShowFullMenusDelay = 500
        Me.utmColumns.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.OfficeXP
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.KeyTip = Nothing
        resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool9.SharedProps")
        ButtonTool1.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool10.SharedProps")
        ButtonTool2.ForceApplyResources = "SharedProps"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.None
        Me.utmColumns.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        resources.ApplyResources(Appearance6, "Appearance6")
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        Appearance6.ForceApplyResources = "|FontData"
        ButtonTool3.SharedProps.AppearancesSmall.Appearance = Appearance6
        resources.ApplyResources(ButtonTool3.SharedProps, "ButtonTool12.SharedProps")
        ButtonTool3.ForceApplyResources = "SharedProps"
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        resources.ApplyResources(Appearance7, "Appearance7")
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        Appearance7.ForceApplyResources = "|FontData"
        ButtonTool4.SharedProps.AppearancesSmall.Appearance = Appearance7
        resources.ApplyResources(ButtonTool4.SharedProps, "ButtonTool13.SharedProps")
        ButtonTool4.ForceApplyResources = "SharedProps"
        Appearance24.Image = CType(resources.GetObject("Appearance24.Image"), Object)
        resources.ApplyResources(Appearance24, "Appearance24")
        resources.ApplyResources(Appearance24.FontData, "Appearance24.FontData")
        Appearance24.ForceApplyResources = "|FontData"
        ButtonTool5.SharedProps.AppearancesSmall.Appearance = Appearance24
        resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool1.SharedProps")
        ButtonTool5.ForceApplyResources = "SharedProps"
        Me.utmColumns.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, ButtonTool5})
        '
        'ColumnTree_Panel
        '
        Me.ColumnTree_Panel.AccessibleDescription = Nothing
        Me.ColumnTree_Panel.AccessibleName = Nothing
        resources.ApplyResources(Me.ColumnTree_Panel, "ColumnTree_Panel")
        Me.ColumnTree_Panel.BackgroundImage = Nothing
        Me.ColumnTree_Panel.Controls.Add(Me.ColumnTree_Panel_Fill_Panel)
        Me.ColumnTree_Panel.Controls.Add(Me._ColumnTree_Panel_Toolbars_Dock_Area_Left)
        Me.ColumnTree_Panel.Controls.Add(Me._ColumnTree_Panel_Toolbars_Dock_Area_Right)
        Me.ColumnTree_Panel.Controls.Add(Me._ColumnTree_Panel_Toolbars_Dock_Area_Top)
        Me.ColumnTree_Panel.Controls.Add(Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom)
        Me.ColumnTree_Panel.Font = Nothing
        Me.ColumnTree_Panel.Name = "ColumnTree_Panel"
        '
        'ColumnTree_Panel_Fill_Panel
        '
        Me.ColumnTree_Panel_Fill_Panel.AccessibleDescription = Nothing
        Me.ColumnTree_Panel_Fill_Panel.AccessibleName = Nothing
        resources.ApplyResources(Me.ColumnTree_Panel_Fill_Panel, "ColumnTree_Panel_Fill_Panel")
        Me.ColumnTree_Panel_Fill_Panel.BackgroundImage = Nothing
        Me.ColumnTree_Panel_Fill_Panel.Controls.Add(Me.grid)
        Me.ColumnTree_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ColumnTree_Panel_Fill_Panel.Font = Nothing
        Me.ColumnTree_Panel_Fill_Panel.Name = "ColumnTree_Panel_Fill_Panel"
        '
        'grid
        '
        Me.grid.AccessibleDescription = Nothing
        Me.grid.AccessibleName = Nothing
        resources.ApplyResources(Me.grid, "grid")
        Me.grid.BackgroundImage = Nothing
        Appearance3.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "FontData|"
        Me.grid.DisplayLayout.Appearance = Appearance3
        Me.grid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 152
        UltraGridColumn2.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 212
        UltraGridColumn3.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 195
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3})
        resources.ApplyResources(UltraGridBand1, "UltraGridBand1")
        Me.grid.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.grid.DisplayLayout.ColScrollRegions.Add(ColScrollRegion1)
        Me.grid.DisplayLayout.ColScrollRegions.Add(ColScrollRegion2)
        Me.grid.DisplayLayout.ColScrollRegions.Add(ColScrollRegion3)
        Me.grid.DisplayLayout.ColScrollRegions.Add(ColScrollRegion4)
        Me.grid.DisplayLayout.ColScrollRegions.Add(ColScrollRegion5)
        Me.grid.DisplayLayout.ColScrollRegions.Add(ColScrollRegion6)
        Me.grid.DisplayLayout.ColScrollRegions.Add(ColScrollRegion7)
        Me.grid.DisplayLayout.ColScrollRegions.Add(ColScrollRegion8)
        Me.grid.DisplayLayout.ColScrollRegions.Add(ColScrollRegion9)
        Me.grid.DisplayLayout.ColScrollRegions.Add(ColScrollRegion10)
        Me.grid.DisplayLayout.ColScrollRegions.Add(ColScrollRegion11)
        Me.grid.DisplayLayout.ColScrollRegions.Add(ColScrollRegion12)
        Me.grid.DisplayLayout.ColScrollRegions.Add(ColScrollRegion13)
        Me.grid.DisplayLayout.ColScrollRegions.Add(ColScrollRegion14)
        Me.grid.DisplayLayout.MaxRowScrollRegions = 1
        Me.grid.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.grid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Me.grid.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.grid.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Appearance13.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance13, "Appearance13")
        Appearance13.ForceApplyResources = ""
        Me.grid.DisplayLayout.Override.CardAreaAppearance = Appearance13
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance14.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
        Appearance14.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance14, "Appearance14")
        Appearance14.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Appearance14.ForceApplyResources = "FontData|"
        Me.grid.DisplayLayout.Override.HeaderAppearance = Appearance14
        Appearance15.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance15.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance15, "Appearance15")
        Appearance15.ForceApplyResources = ""
        Me.grid.DisplayLayout.Override.RowSelectorAppearance = Appearance15
        Me.grid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Appearance2.BackColor2 = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = ""
        Me.grid.DisplayLayout.Override.SelectedCellAppearance = Appearance2
        Appearance16.BackColor = System.Drawing.Color.White
        Appearance16.BackColor2 = System.Drawing.Color.White
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance16.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance16, "Appearance16")
        Appearance16.ForceApplyResources = ""
        Me.grid.DisplayLayout.Override.SelectedRowAppearance = Appearance16
        Me.grid.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.grid.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.grid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.grid.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.grid.Name = "grid"
        Me.grid.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        Me.grid.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        '_ColumnTree_Panel_Toolbars_Dock_Area_Left
        '
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.AccessibleDescription = Nothing
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.AccessibleName = Nothing
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me._ColumnTree_Panel_Toolbars_Dock_Area_Left, "_ColumnTree_Panel_Toolbars_Dock_Area_Left")
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.BackgroundImage = Nothing
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.Name = "_ColumnTree_Panel_Toolbars_Dock_Area_Left"
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmColumns
        '
        '_ColumnTree_Panel_Toolbars_Dock_Area_Right
        '
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.AccessibleDescription = Nothing
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.AccessibleName = Nothing
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me._ColumnTree_Panel_Toolbars_Dock_Area_Right, "_ColumnTree_Panel_Toolbars_Dock_Area_Right")
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.BackgroundImage = Nothing
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.Name = "_ColumnTree_Panel_Toolbars_Dock_Area_Right"
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmColumns
        '
        '_ColumnTree_Panel_Toolbars_Dock_Area_Top
        '
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.AccessibleDescription = Nothing
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.AccessibleName = Nothing
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me._ColumnTree_Panel_Toolbars_Dock_Area_Top, "_ColumnTree_Panel_Toolbars_Dock_Area_Top")
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.BackgroundImage = Nothing
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.Name = "_ColumnTree_Panel_Toolbars_Dock_Area_Top"
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmColumns
        '
        '_ColumnTree_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.AccessibleDescription = Nothing
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.AccessibleName = Nothing
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom, "_ColumnTree_Panel_Toolbars_Dock_Area_Bottom")
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.BackgroundImage = Nothing
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.Name = "_ColumnTree_Panel_Toolbars_Dock_Area_Bottom"
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmColumns
        '
        'ctxGridActions
        '
        Me.ctxGridActions.AccessibleDescription = Nothing
        Me.ctxGridActions.AccessibleName = Nothing
        resources.ApplyResources(Me.ctxGridActions, "ctxGridActions")
        Me.ctxGridActions.BackgroundImage = Nothing
        Me.ctxGridActions.Font = Nothing
        Me.ctxGridActions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddExceptionToolStripMenuItem, Me.DeleteExceptionToolStripMenuItem})
        Me.ctxGridActions.Name = "ctxGridActions"
        '
        'AddExceptionToolStripMenuItem
        '
        Me.AddExceptionToolStripMenuItem.AccessibleDescription = Nothing
        Me.AddExceptionToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.AddExceptionToolStripMenuItem, "AddExceptionToolStripMenuItem")
        Me.AddExceptionToolStripMenuItem.BackgroundImage = Nothing
        Me.AddExceptionToolStripMenuItem.Name = "AddExceptionToolStripMenuItem"
        Me.AddExceptionToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'DeleteExceptionToolStripMenuItem
        '
        Me.DeleteExceptionToolStripMenuItem.AccessibleDescription = Nothing
        Me.DeleteExceptionToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.DeleteExceptionToolStripMenuItem, "DeleteExceptionToolStripMenuItem")
        Me.DeleteExceptionToolStripMenuItem.BackgroundImage = Nothing
        Me.DeleteExceptionToolStripMenuItem.Name = "DeleteExceptionToolStripMenuItem"
        Me.DeleteExceptionToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'grpClassExceptions
        '
        Me.grpClassExceptions.AccessibleDescription = Nothing
        Me.grpClassExceptions.AccessibleName = Nothing
        resources.ApplyResources(Me.grpClassExceptions, "grpClassExceptions")
        Me.grpClassExceptions.BackgroundImage = Nothing
        Me.grpClassExceptions.Controls.Add(Me.ColumnTree_Panel)
        Me.grpClassExceptions.Font = Nothing
        Me.grpClassExceptions.Name = "grpClassExceptions"
        '
        'dlgClassExceptions
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.grpClassExceptions)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnClose)
        Me.Font = Nothing
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgClassExceptions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.utmColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ColumnTree_Panel.ResumeLayout(False)
        Me.ColumnTree_Panel_Fill_Panel.ResumeLayout(False)
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctxGridActions.ResumeLayout(False)
        CType(Me.grpClassExceptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpClassExceptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents UltraToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpClassExceptions As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ColumnTree_Panel As System.Windows.Forms.Panel
    Friend WithEvents ColumnTree_Panel_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents grid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents _ColumnTree_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents utmColumns As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _ColumnTree_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ColumnTree_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ColumnTree_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents ctxGridActions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddExceptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteExceptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
