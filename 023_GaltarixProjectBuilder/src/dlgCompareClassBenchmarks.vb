' Lets the user pick two stored classification benchmarks side by side and compares them in two
' read-only grids: one with project-wide recall, precision and thresholds, and one per class. Each
' combo's SelectionChanged runs LoadBenchmark1 or LoadBenchmark2. These reload that side's
' clsBenchmarkClassification from the chosen item's XML path, update that side's fields and
' buttons, rebuild both grids from fresh DataTables and refresh any open result-matrix viewer.
' Both loaders share m_commonBenchmarkClass, which also handles combo contents, deletion and the
' master flag. The grids' InitializeRow handlers colour difference cells by sign, and nothing is
' loaded until the form has been shown.
Imports System.IO
Imports System.ComponentModel

Imports Galtarix.Shared.modHelp
Imports Galtarix.Shared.modTooltip

''' <summary>
''' Benchmark 1 is the baseline throughout: every difference shown is benchmark 2 minus benchmark 1,
''' so a negative value means benchmark 2 scores lower.
''' </summary>
Friend Class dlgCompareClassBenchmarks

#Region "Member variables"
    ''' <summary>
    ''' Created in the constructor with m_path and used for all combo filling, reloading, deletion
    ''' and master changes; the loaders also read its ReloadComboInProgress flag.
    ''' </summary>
    Private m_commonBenchmarkClass As clsBenchmarkCommon = Nothing
    ''' <summary>
    ''' Replaced by a new instance at the start of every LoadBenchmark1 call, so side 1 never keeps
    ''' the previously selected benchmark, even when the new load fails.
    ''' </summary>
    Private m_Benchmark1 As New clsBenchmarkClassification
    Private m_Benchmark2 As New clsBenchmarkClassification
    ''' <summary>
    ''' One result-matrix viewer per side: DisplayResultMatrixDialog creates it on demand,
    ''' RefreshRMImage reloads it when that side's selection changes, and FormClosing closes it.
    ''' </summary>
    Private m_dlgDisplayResMatrixBenchmark1 As dlgDisplayResultMatrixImage = Nothing
    Private m_dlgDisplayResMatrixBenchmark2 As dlgDisplayResultMatrixImage = Nothing

    ''' <summary>
    ''' Folder given to the constructor; the result-matrix JPEG of a benchmark is looked up here,
    ''' not beside its XML file.
    ''' </summary>
    Private m_path As String = String.Empty
    ''' <summary>
    ''' Every caption, tooltip and message text in the dialog is fetched from this resource set by
    ''' key.
    ''' </summary>
    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgCompareClassBenchmarks_lng", GetType(dlgCompareClassBenchmarks).Module.Assembly)

#End Region

#Region "Constants"
    ''' <summary>
    ''' Help context number passed to ShowHelp by InternalShowHelp for F1 and the Help button.
    ''' </summary>
    Private Const nCONTEXTID As Integer = 94

    ''' <summary>
    ''' Each member's ordinal is used as a column index into both the grid band and the DataRow, so
    ''' the order here must match the order in which InitProjectComparisonDataTable adds its
    ''' columns.
    ''' </summary>
    Enum ProjectLevelGridColumns As Short
        Value
        Benchmark1
        Benchmark2
        Difference
    End Enum

    ''' <summary>
    ''' Same rule as ProjectLevelGridColumns: the members must stay in the order
    ''' InitClassComparisonDataTable adds its seven columns, since cells are written by ordinal.
    ''' </summary>
    Enum ClassLevelGridColumns As Short
        ClassName
        Benchmark1Precision
        Benchmark2Precision
        PrecisionDifference
        Benchmark1Recall
        Benchmark2Recall
        RecallDifference
    End Enum

    ''' <summary>
    ''' Tells DisplayResultMatrixDialog and RefreshRMImage which side's viewer field to use.
    ''' </summary>
    Enum ClickedResultMatrixButton
        Benchmark1 = 0
        Benchmark2 = 1
    End Enum

    ''' <summary>
    ''' Lower bound for every grid column, so the ResizeAllColumns auto-fit cannot shrink a column
    ''' below it.
    ''' </summary>
    Private Const COLUMN_MIN_WIDTH As Integer = 60

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Only stores the path and builds the shared helper; the combos are filled later, by LoadForm
    ''' on the Shown event, after InitializeComponent has created the controls.
    ''' </summary>
    Public Sub New(ByVal path As String)

        m_path = path
        m_commonBenchmarkClass = New clsBenchmarkCommon(m_path)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

#Region "Form Initialization"

    ''' <summary>
    ''' Runs once from the Shown event. Filling the combos and then changing a selection raises
    ''' SelectionChanged, and that event is what actually loads each benchmark and fills the grids.
    ''' Side 1 prefers the master entry. Otherwise both sides fall back to index 1, the first entry
    ''' after index 0, which the loaders treat as no selection.
    ''' </summary>
    Private Sub LoadForm()
        ' Load Benchmark combos
        m_commonBenchmarkClass.LoadBenchmarksCombo(cboSelectBenchmark1)
        m_commonBenchmarkClass.LoadBenchmarksCombo(cboSelectBenchmark2)

        Dim masterValueItem As Infragistics.Win.ValueListItem
        masterValueItem = m_commonBenchmarkClass.GetMasterBenchmarkValueItem(cboSelectBenchmark1)
        ' When no master item is returned, side 1 falls back to index 1 like side 2.
        If masterValueItem IsNot Nothing Then
            cboSelectBenchmark1.SelectedItem = masterValueItem
        Else
            cboSelectBenchmark1.SelectedIndex = 1
        End If
        cboSelectBenchmark2.SelectedIndex = 1

        SetTooltips()

        ' Set the first column as sort indicator (ascending by default)
        gridClassLevelResults.DisplayLayout.Bands(0).Columns(0).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

        ' Ensures the form is not larger than working area of screen
        If Me.Width > Screen.PrimaryScreen.WorkingArea.Width Then
            Me.Width = Screen.PrimaryScreen.WorkingArea.Width
        End If

        If Me.Height > Screen.PrimaryScreen.WorkingArea.Height Then
            Me.Height = Screen.PrimaryScreen.WorkingArea.Height
        End If
    End Sub

#End Region

#Region "Form Methods"

    ''' <summary>
    ''' Only side 1 gets a master tooltip because it is the only side whose master check box this
    ''' dialog uses; both result-matrix buttons share one title and text.
    ''' </summary>
    Private Sub SetTooltips()
        SetTooltip(UltraToolTipManager1, chkIsMasterBenchmark1, m_oResMgr.GetString("Tooltip_TitleMasterCheckBox"), m_oResMgr.GetString("Tooltip_MasterCheckbox"), Infragistics.Win.ToolTipImage.Info)
        SetTooltip(UltraToolTipManager1, btnResultMatrixBenchmark1, m_oResMgr.GetString("Tooltip_TitleBenchmarkGraphButton"), m_oResMgr.GetString("Tooltip_BenchmarkGraphButton"), Infragistics.Win.ToolTipImage.Info)
        SetTooltip(UltraToolTipManager1, btnResultMatrixBenchmark2, m_oResMgr.GetString("Tooltip_TitleBenchmarkGraphButton"), m_oResMgr.GetString("Tooltip_BenchmarkGraphButton"), Infragistics.Win.ToolTipImage.Info)
    End Sub

#End Region

#Region "Fill Comparison Grid - Project Level"

    ''' <summary>
    ''' Called from the project grid's InitializeLayout, so this setup is applied again whenever a
    ''' new table is bound. All four columns are read-only and clicking a cell selects the whole
    ''' row. Header clicks are set to Select instead of sorting, with column selection turned off.
    ''' </summary>
    Private Sub InitProjectComparisonGrid(ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
        Dim oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing

        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowGroupBy = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowGroupMoving = Infragistics.Win.UltraWinGrid.AllowGroupMoving.NotAllowed
        e.Layout.Override.AllowGroupSwapping = Infragistics.Win.UltraWinGrid.AllowGroupSwapping.NotAllowed
        e.Layout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        e.Layout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

        ' Value
        oColumn = e.Layout.Bands(0).Columns(CInt(ProjectLevelGridColumns.Value))
        oColumn.Header.Caption = m_oResMgr.GetString("Grid1_Column_Value")
        oColumn.MinWidth = COLUMN_MIN_WIDTH
        ' An empty-string default suits these string columns; the numeric class-grid columns use
        ' Nothing instead.
        oColumn.DefaultCellValue = String.Empty
        oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        oColumn.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

        ' Benchmark1
        oColumn = e.Layout.Bands(0).Columns(CInt(ProjectLevelGridColumns.Benchmark1))
        oColumn.Header.Caption = m_oResMgr.GetString("Grid1_Column_Benchmark1")
        oColumn.MinWidth = COLUMN_MIN_WIDTH
        oColumn.DefaultCellValue = String.Empty
        oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        oColumn.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

        ' Benchmark2
        oColumn = e.Layout.Bands(0).Columns(CInt(ProjectLevelGridColumns.Benchmark2))
        oColumn.Header.Caption = m_oResMgr.GetString("Grid1_Column_Benchmark2")
        oColumn.MinWidth = COLUMN_MIN_WIDTH
        oColumn.DefaultCellValue = String.Empty
        oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        oColumn.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

        ' Difference
        oColumn = e.Layout.Bands(0).Columns(CInt(ProjectLevelGridColumns.Difference))
        oColumn.Header.Caption = m_oResMgr.GetString("Grid1_Column_Difference")
        oColumn.MinWidth = COLUMN_MIN_WIDTH
        oColumn.DefaultCellValue = String.Empty
        oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        oColumn.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
    End Sub

    ''' <summary>
    ''' ByRef because it replaces the caller's variable with a new table on each call. All four
    ''' columns are strings, since the cells hold preformatted text such as "85.0" or "70/45".
    ''' </summary>
    Private Sub InitProjectComparisonDataTable(ByRef dtProjectComparison As DataTable)
        Dim column As DataColumn = Nothing

        ' TableProjectLevelResults
        dtProjectComparison = New DataTable("TableProjectLevelResults")

        ' Value
        column = New DataColumn("Value", GetType(String))
        dtProjectComparison.Columns.Add(column)

        ' Benchmark1
        column = New DataColumn("Benchmark1", GetType(String))
        dtProjectComparison.Columns.Add(column)

        ' Benchmark2
        column = New DataColumn("Benchmark2", GetType(String))
        dtProjectComparison.Columns.Add(column)

        ' Difference
        column = New DataColumn("Difference", GetType(String))
        dtProjectComparison.Columns.Add(column)
    End Sub

    ''' <summary>
    ''' Builds three fixed rows in the order recall, precision, thresholds. A side's cells are
    ''' filled only when its combo has an entry past index 0; otherwise they stay DBNull and show
    ''' blank. Binding the new table replaces the previous one and raises InitializeRow, which does
    ''' the colouring.
    ''' </summary>
    Private Sub FillProjectComparisonGrid()
        Dim projectComparisonTable As DataTable = Nothing
        Dim rowProjectComparisonRecall As DataRow = Nothing
        Dim rowProjectComparisonPrecision As DataRow = Nothing
        Dim rowProjectComparisonCertaintyThreshold As DataRow = Nothing

        InitProjectComparisonDataTable(projectComparisonTable)

        ' fill data table

        ' new rows
        rowProjectComparisonRecall = projectComparisonTable.NewRow()
        rowProjectComparisonPrecision = projectComparisonTable.NewRow()
        rowProjectComparisonCertaintyThreshold = projectComparisonTable.NewRow()

        ' Item with the enum picks the column by ordinal, which matches the table's column order.
        rowProjectComparisonRecall.Item(ProjectLevelGridColumns.Value) = m_oResMgr.GetString("Grid1_Item_Recall")
        rowProjectComparisonPrecision.Item(ProjectLevelGridColumns.Value) = m_oResMgr.GetString("Grid1_Item_Precision")
        rowProjectComparisonCertaintyThreshold.Item(ProjectLevelGridColumns.Value) = m_oResMgr.GetString("Grid1_Item_ThresholdSettings")


        ' Values are fractions scaled to percent with one decimal, e.g. a recall of 0.8512 becomes
        ' "85.1".
        If cboSelectBenchmark1.SelectedIndex > 0 Then
            ' Recall Benchmark 1
            rowProjectComparisonRecall.Item(ProjectLevelGridColumns.Benchmark1) = (m_Benchmark1.Recall * 100).ToString("0.0")

            ' Precision Benchmark 1
            rowProjectComparisonPrecision.Item(ProjectLevelGridColumns.Benchmark1) = (m_Benchmark1.Precision * 100).ToString("0.0")

            ' Thresholds are shown as absolute/relative whole percents, e.g. 0.7 and 0.45 become
            ' "70/45".
            rowProjectComparisonCertaintyThreshold.Item(ProjectLevelGridColumns.Benchmark1) = (m_Benchmark1.AbsoluteThreshold * 100).ToString("0") & "/" & (m_Benchmark1.RelativeThreshold * 100).ToString("0")
        End If

        If cboSelectBenchmark2.SelectedIndex > 0 Then
            ' Recall Benchmark 2
            rowProjectComparisonRecall.Item(ProjectLevelGridColumns.Benchmark2) = (m_Benchmark2.Recall * 100).ToString("0.0")

            ' Precision Benchmark 2
            rowProjectComparisonPrecision.Item(ProjectLevelGridColumns.Benchmark2) = (m_Benchmark2.Precision * 100).ToString("0.0")

            rowProjectComparisonCertaintyThreshold.Item(ProjectLevelGridColumns.Benchmark2) = (m_Benchmark2.AbsoluteThreshold * 100).ToString("0") & "/" & (m_Benchmark2.RelativeThreshold * 100).ToString("0")
        End If

        ' Differences need both sides and are benchmark 2 minus benchmark 1. Recall 0.85 against
        ' 0.90 gives "5.0"; the reverse gives "-5.0", which SetProjectLevelGridCellsColor paints
        ' Tomato.
        If cboSelectBenchmark1.SelectedIndex > 0 AndAlso cboSelectBenchmark2.SelectedIndex > 0 Then
            ' Recall Difference
            rowProjectComparisonRecall.Item(ProjectLevelGridColumns.Difference) = ((m_Benchmark2.Recall - m_Benchmark1.Recall) * 100).ToString("0.0")

            ' Precision Difference
            rowProjectComparisonPrecision.Item(ProjectLevelGridColumns.Difference) = ((m_Benchmark2.Precision - m_Benchmark1.Precision) * 100).ToString("0.0")

            ' CertaintyThreshold difference is not needed.
        End If

        projectComparisonTable.Rows.Add(rowProjectComparisonRecall)
        projectComparisonTable.Rows.Add(rowProjectComparisonPrecision)
        projectComparisonTable.Rows.Add(rowProjectComparisonCertaintyThreshold)

        ' assign data table to the grid
        gridProjectLevelResults.DataSource = projectComparisonTable
    End Sub

    ''' <summary>
    ''' Only the Difference column is coloured. Its cells hold formatted strings, so CDbl parses
    ''' them back to a number. DBNull cells keep the default colour; these include the threshold row
    ''' and any row where a side is empty. Zero counts as non-negative and turns LightGreen.
    ''' </summary>
    Private Sub SetProjectLevelGridCellsColor(ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs)
        Dim difference As Double = 0

        ' set Difference cell color according to the difference sign
        If e.Row.Cells(ProjectLevelGridColumns.Difference).Value IsNot System.DBNull.Value Then
            difference = CDbl(e.Row.Cells(ProjectLevelGridColumns.Difference).Value)
            If difference < 0 Then
                e.Row.Cells(ProjectLevelGridColumns.Difference).Appearance.BackColor = Color.Tomato
            Else
                e.Row.Cells(ProjectLevelGridColumns.Difference).Appearance.BackColor = Color.LightGreen
            End If
        End If
    End Sub

#End Region

#Region "Fill Comparison Grid - Class Level"
    ''' <summary>
    ''' Like InitProjectComparisonGrid, but it leaves header click behaviour at the grid default and
    ''' gives the six numeric columns a "0.00" display format and no default value.
    ''' </summary>
    Private Sub InitClassComparisonGrid(ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
        Dim oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing

        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowGroupBy = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowGroupMoving = Infragistics.Win.UltraWinGrid.AllowGroupMoving.NotAllowed
        e.Layout.Override.AllowGroupSwapping = Infragistics.Win.UltraWinGrid.AllowGroupSwapping.NotAllowed
        e.Layout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        e.Layout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

        ' Class
        oColumn = e.Layout.Bands(0).Columns(CInt(ClassLevelGridColumns.ClassName))
        oColumn.Header.Caption = m_oResMgr.GetString("Grid2_Column_Class")
        oColumn.MinWidth = COLUMN_MIN_WIDTH
        oColumn.DefaultCellValue = String.Empty
        oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        oColumn.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

        ' Benchmark1 Precision
        oColumn = e.Layout.Bands(0).Columns(CInt(ClassLevelGridColumns.Benchmark1Precision))
        oColumn.Header.Caption = m_oResMgr.GetString("Grid2_Column_Benchmark1_Precision")
        oColumn.MinWidth = COLUMN_MIN_WIDTH
        oColumn.DefaultCellValue = Nothing
        oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        oColumn.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        oColumn.Format = "0.00"

        ' Benchmark2 Precision
        oColumn = e.Layout.Bands(0).Columns(CInt(ClassLevelGridColumns.Benchmark2Precision))
        oColumn.Header.Caption = m_oResMgr.GetString("Grid2_Column_Benchmark2_Precision")
        oColumn.MinWidth = COLUMN_MIN_WIDTH
        oColumn.DefaultCellValue = Nothing
        oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        oColumn.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        oColumn.Format = "0.00"

        ' Precision Difference
        oColumn = e.Layout.Bands(0).Columns(CInt(ClassLevelGridColumns.PrecisionDifference))
        oColumn.Header.Caption = m_oResMgr.GetString("Grid2_Column_Precision_Difference")
        oColumn.MinWidth = COLUMN_MIN_WIDTH
        oColumn.DefaultCellValue = Nothing
        oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        oColumn.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        oColumn.Format = "0.00"

        ' Benchmark1 Recall
        oColumn = e.Layout.Bands(0).Columns(CInt(ClassLevelGridColumns.Benchmark1Recall))
        oColumn.Header.Caption = m_oResMgr.GetString("Grid2_Column_Benchmark1_Recall")
        oColumn.MinWidth = COLUMN_MIN_WIDTH
        oColumn.DefaultCellValue = Nothing
        oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        oColumn.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        oColumn.Format = "0.00"

        ' Benchmark2 Recall 
        oColumn = e.Layout.Bands(0).Columns(CInt(ClassLevelGridColumns.Benchmark2Recall))
        oColumn.Header.Caption = m_oResMgr.GetString("Grid2_Column_Benchmark2_Recall")
        oColumn.MinWidth = COLUMN_MIN_WIDTH
        oColumn.DefaultCellValue = Nothing
        oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        oColumn.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        oColumn.Format = "0.00"

        ' Recall Difference
        oColumn = e.Layout.Bands(0).Columns(CInt(ClassLevelGridColumns.RecallDifference))
        oColumn.Header.Caption = m_oResMgr.GetString("Grid2_Column_Recall_Difference")
        oColumn.MinWidth = COLUMN_MIN_WIDTH
        oColumn.DefaultCellValue = Nothing
        oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        oColumn.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        oColumn.Format = "0.00"
    End Sub

    ''' <summary>
    ''' The class name is text and the six value columns are Double, so the strings written by
    ''' FillClassComparisonGrid are converted to numbers when stored in the row.
    ''' </summary>
    Private Sub InitClassComparisonDataTable(ByRef dtClassComparison As DataTable)
        Dim column As DataColumn = Nothing

        ' TableClassLevelResults
        dtClassComparison = New DataTable("TableClassLevelResults")

        ' Class
        column = New DataColumn("Class", GetType(String))
        dtClassComparison.Columns.Add(column)

        ' Benchmark1Precision
        column = New DataColumn("Benchmark1Precision", GetType(Double))
        dtClassComparison.Columns.Add(column)

        ' Benchmark2Precision
        column = New DataColumn("Benchmark2Precision", GetType(Double))
        dtClassComparison.Columns.Add(column)

        ' PrecisionDifference
        column = New DataColumn("PrecisionDifference", GetType(Double))
        dtClassComparison.Columns.Add(column)

        ' Benchmark1Recall
        column = New DataColumn("Benchmark1Recall", GetType(Double))
        dtClassComparison.Columns.Add(column)

        ' Benchmark2Recall
        column = New DataColumn("Benchmark2Recall", GetType(Double))
        dtClassComparison.Columns.Add(column)

        ' RecallDifference
        column = New DataColumn("RecallDifference", GetType(Double))
        dtClassComparison.Columns.Add(column)
    End Sub

    ''' <summary>
    ''' Rows come in two passes. The first adds one row per benchmark 1 class, with benchmark 2
    ''' values and differences when a class of the same name exists there. The second adds one row
    ''' for each benchmark 2 class that is absent from benchmark 1, so those rows have empty
    ''' benchmark 1 and difference cells.
    ''' </summary>
    Private Sub FillClassComparisonGrid()
        Dim classComparisonTable As DataTable = Nothing
        Dim rowClassComparison As DataRow = Nothing

        InitClassComparisonDataTable(classComparisonTable)

        ' fill data table

        For Each classInBenchmark1 As clsBenchmarkClassification.BenchmarkClass In m_Benchmark1.BenchmarkClasses
            ' A new row per benchmark 1 class; if benchmark 1 lists a name twice, two rows are
            ' produced.
            rowClassComparison = classComparisonTable.NewRow()
            rowClassComparison.Item(ClassLevelGridColumns.ClassName) = classInBenchmark1.Name

            ' Precision Benchmark 1
            rowClassComparison.Item(ClassLevelGridColumns.Benchmark1Precision) = (classInBenchmark1.Precision * 100).ToString("0.00")

            ' Recall Benchmark 1
            rowClassComparison.Item(ClassLevelGridColumns.Benchmark1Recall) = (classInBenchmark1.Recall * 100).ToString("0.00")

            ' Find returns the first benchmark 2 class whose Name equals this one, or Nothing,
            ' which leaves the benchmark 2 and difference cells DBNull.
            Dim classInBenchmark2 As clsBenchmarkClassification.BenchmarkClass = m_Benchmark2.BenchmarkClasses.Find(Function(x) x.Name = classInBenchmark1.Name)
            If classInBenchmark2 IsNot Nothing Then
                ' Precision Benchmark 2
                rowClassComparison.Item(ClassLevelGridColumns.Benchmark2Precision) = (classInBenchmark2.Precision * 100).ToString("0.00")

                ' Precision Difference
                rowClassComparison.Item(ClassLevelGridColumns.PrecisionDifference) = ((classInBenchmark2.Precision - classInBenchmark1.Precision) * 100).ToString("0.00")

                ' Recall Benchmark 2
                rowClassComparison.Item(ClassLevelGridColumns.Benchmark2Recall) = (classInBenchmark2.Recall * 100).ToString("0.00")

                ' Recall Difference
                rowClassComparison.Item(ClassLevelGridColumns.RecallDifference) = ((classInBenchmark2.Recall - classInBenchmark1.Recall) * 100).ToString("0.00")
            End If

            ' add row to the table
            classComparisonTable.Rows.Add(rowClassComparison)
        Next

        ' Add Class from Benchmark 2 that do not exist in Benchmark 1
        For Each classInBenchmark2 As clsBenchmarkClassification.BenchmarkClass In m_Benchmark2.BenchmarkClasses
            ' A benchmark 2 class is added here only if no benchmark 1 class has the same Name, so
            ' classes matched in the first pass are not added twice.
            Dim classInBenchmark1 As clsBenchmarkClassification.BenchmarkClass = m_Benchmark1.BenchmarkClasses.Find(Function(x) x.Name = classInBenchmark2.Name)
            If classInBenchmark1 Is Nothing Then
                ' new row
                rowClassComparison = classComparisonTable.NewRow()
                rowClassComparison.Item(ClassLevelGridColumns.ClassName) = classInBenchmark2.Name

                ' Precision Benchmark 2
                rowClassComparison.Item(ClassLevelGridColumns.Benchmark2Precision) = (classInBenchmark2.Precision * 100).ToString("0.00")

                ' Recall Benchmark 2
                rowClassComparison.Item(ClassLevelGridColumns.Benchmark2Recall) = (classInBenchmark2.Recall * 100).ToString("0.00")

                ' add row to the table
                classComparisonTable.Rows.Add(rowClassComparison)
            End If
        Next

        ' assign data table to the grid
        gridClassLevelResults.DataSource = classComparisonTable
    End Sub

    ''' <summary>
    ''' Colours PrecisionDifference and RecallDifference independently by sign: Tomato below zero,
    ''' LightGreen otherwise. Rows with only one side have both cells DBNull and stay uncoloured.
    ''' </summary>
    Private Sub SetClassLevelGridCellsColor(ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs)
        Dim difference As Double = 0

        ' set Precision Difference cell color according to the difference sign
        If e.Row.Cells(ClassLevelGridColumns.PrecisionDifference).Value IsNot System.DBNull.Value Then
            difference = CDbl(e.Row.Cells(ClassLevelGridColumns.PrecisionDifference).Value)
            If difference < 0 Then
                e.Row.Cells(ClassLevelGridColumns.PrecisionDifference).Appearance.BackColor = Color.Tomato
            Else
                e.Row.Cells(ClassLevelGridColumns.PrecisionDifference).Appearance.BackColor = Color.LightGreen
            End If
        End If

        ' set Recall Difference cell color according to the difference sign
        If e.Row.Cells(ClassLevelGridColumns.RecallDifference).Value IsNot System.DBNull.Value Then
            difference = CDbl(e.Row.Cells(ClassLevelGridColumns.RecallDifference).Value)
            If difference < 0 Then
                e.Row.Cells(ClassLevelGridColumns.RecallDifference).Appearance.BackColor = Color.Tomato
            Else
                e.Row.Cells(ClassLevelGridColumns.RecallDifference).Appearance.BackColor = Color.LightGreen
            End If
        End If
    End Sub
#End Region

#Region "load benchmark 1"
    ''' <summary>
    ''' Reloads side 1 from the combo's current item, then refreshes everything that depends on it.
    ''' It returns at once while m_commonBenchmarkClass reports a combo reload in progress, so
    ''' selection changes raised by ReloadCombo do not start another load in the middle of this one.
    ''' </summary>
    Private Sub LoadBenchmark1()
        If m_commonBenchmarkClass.ReloadComboInProgress Then Exit Sub

        Dim xmlPath As String = String.Empty

        ' reset benchmark classification
        m_Benchmark1 = New clsBenchmarkClassification()

        ' Get the xml Path.
        If (cboSelectBenchmark1.SelectedIndex > 0) Then
            ' Only entries past index 0 carry a benchmark; the item's DataValue is the XML path,
            ' which is also used later to find the result-matrix image.
            Dim valueListItem As Infragistics.Win.ValueListItem = cboSelectBenchmark1.SelectedItem
            xmlPath = valueListItem.DataValue.ToString()

            ' Load benchmark 
            Try
                m_Benchmark1.LoadXML(xmlPath)
                SetBenchmark1Controls()
            Catch ex As Exception
                ' the xml file is deleted or maybe corrupted
                m_commonBenchmarkClass.ReloadCombo(cboSelectBenchmark1)
                m_commonBenchmarkClass.ReloadCombo(cboSelectBenchmark2)

                ' After both combos are reloaded, side 1's fields are blanked. Side 2 is reset too
                ' if its combo no longer has a benchmark selected, and the error message is shown
                ' last.
                SetBenchmark1ControlsOnCboError()
                If cboSelectBenchmark2.SelectedIndex <= 0 Then
                    SetBenchmark2ControlsToDefault()
                End If

                MessageBox.Show(m_oResMgr.GetString("Message_ErrorLoadingBenchmark"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            ' [<Nothing>] was selected, reset benchmark 1 controls 
            SetBenchmark1ControlsToDefault()
            m_commonBenchmarkClass.ReloadCombo(cboSelectBenchmark2)
        End If

        ' Runs on every path, with the combo just changed passed first; LoadBenchmark2 passes them
        ' in the opposite order.
        m_commonBenchmarkClass.RemoveSelItemsFromCombos(cboSelectBenchmark1, cboSelectBenchmark2)

        'init grids
        FillProjectComparisonGrid()
        ' Both grids are rebuilt even though only side 1 changed, because every difference column
        ' depends on both sides.
        FillClassComparisonGrid()

        'refresh dialog displaying result matrix
        RefreshRMImage(m_dlgDisplayResMatrixBenchmark1, xmlPath, ClickedResultMatrixButton.Benchmark1)
    End Sub

    ''' <summary>
    ''' Called by btnDeleteBenchmark1. Unless DeleteBenchmark returns 2, side 1's combo is refilled
    ''' and LoadBenchmark1 re-reads whatever is now selected, which also refills the grids.
    ''' </summary>
    Public Sub DeleteBenchmark1()
        'get newly selected benchmark
        Dim deleteResult As Integer

        deleteResult = m_commonBenchmarkClass.DeleteBenchmark(cboSelectBenchmark1)
        'deleteResult = 2 when operation was aborted by user !
        If Not deleteResult.Equals(2) Then
            m_commonBenchmarkClass.LoadBenchmarksCombo(cboSelectBenchmark1)

            LoadBenchmark1()

            cboSelectBenchmark1.Focus()

            ' If the deleted benchmark was used in the combo for changing classification confidence threshold values, 
            ' load the remaining benchmark to the second combo
            If deleteResult = 0 Then
                LoadBenchmark2()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears and disables side 1 when no benchmark is selected; unlike the side 2 version, it also
    ''' unticks and disables the master check box.
    ''' </summary>
    Private Sub SetBenchmark1ControlsToDefault()
        txtDateBenchmark1.Text = String.Empty
        txtCommentBenchmark1.Text = String.Empty
        txtPrecisionRecallBenchmark1.Text = String.Empty
        chkIsMasterBenchmark1.Checked = False

        ' Disable Controls on Result Page
        btnDeleteBenchmark1.Enabled = False

        'Disable Controls
        btnResultMatrixBenchmark1.Enabled = False
        chkIsMasterBenchmark1.Enabled = False
    End Sub

    ''' <summary>
    ''' Fills side 1 from the loaded benchmark. The summary shows precision/recall in percent with
    ''' "#0.0", e.g. 0.9234 and 0.05 give "92.3/5.0".
    ''' </summary>
    Private Sub SetBenchmark1Controls()
        txtDateBenchmark1.Text = m_Benchmark1.CreatedDate
        txtCommentBenchmark1.Text = m_Benchmark1.Comment
        txtPrecisionRecallBenchmark1.Text = (m_Benchmark1.Precision * 100).ToString("#0.0") & "/" & (m_Benchmark1.Recall * 100).ToString("#0.0")
        chkIsMasterBenchmark1.Checked = m_Benchmark1.IsMaster


        ' Enable Controls on Result Page
        btnDeleteBenchmark1.Enabled = True

        'Enable Controls
        btnResultMatrixBenchmark1.Enabled = True
        ' Master can only be changed for a real entry; on the load path the index is already above
        ' 0.
        chkIsMasterBenchmark1.Enabled = (cboSelectBenchmark1.SelectedIndex > 0)
    End Sub

    ''' <summary>
    ''' Used after a load failure. The fields are emptied and the result-matrix button and master
    ''' box are disabled, but delete stays enabled while the reloaded combo still has an entry
    ''' selected.
    ''' </summary>
    Private Sub SetBenchmark1ControlsOnCboError()
        txtDateBenchmark1.Text = String.Empty
        txtCommentBenchmark1.Text = String.Empty
        txtPrecisionRecallBenchmark1.Text = String.Empty

        btnDeleteBenchmark1.Enabled = (cboSelectBenchmark1.SelectedIndex > 0)
        btnResultMatrixBenchmark1.Enabled = False
        chkIsMasterBenchmark1.Enabled = False
    End Sub

#End Region

#Region "load benchmark 2"
    ''' <summary>
    ''' Mirror of LoadBenchmark1 for side 2. The combo order is swapped in the reload and
    ''' RemoveSelItemsFromCombos calls, and there is no master check box to update.
    ''' </summary>
    Private Sub LoadBenchmark2()
        If m_commonBenchmarkClass.ReloadComboInProgress Then Exit Sub

        Dim xmlPath As String = String.Empty

        ' reset benchmark classification
        m_Benchmark2 = New clsBenchmarkClassification()

        ' Get the xml Path.
        If (cboSelectBenchmark2.SelectedIndex > 0) Then
            Dim valueListItem As Infragistics.Win.ValueListItem = cboSelectBenchmark2.SelectedItem
            xmlPath = valueListItem.DataValue.ToString()

            ' Load benchmark 
            Try
                m_Benchmark2.LoadXML(xmlPath)
                SetBenchmark2Controls()
            Catch ex As Exception
                ' the xml file is deleted or maybe corrupted
                m_commonBenchmarkClass.ReloadCombo(cboSelectBenchmark2)
                m_commonBenchmarkClass.ReloadCombo(cboSelectBenchmark1)


                ' Same recovery as side 1, except that side 1 is reset to defaults when its combo
                ' no longer has a selection.
                SetBenchmark2ControlsOnCboError()
                If cboSelectBenchmark1.SelectedIndex <= 0 Then
                    SetBenchmark1ControlsToDefault()
                End If

                MessageBox.Show(m_oResMgr.GetString("Message_ErrorLoadingBenchmark"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            ' [<Nothing>] was selected, reset benchmark 2 controls
            SetBenchmark2ControlsToDefault()
            m_commonBenchmarkClass.ReloadCombo(cboSelectBenchmark1)
        End If

        m_commonBenchmarkClass.RemoveSelItemsFromCombos(cboSelectBenchmark2, cboSelectBenchmark1)

        'init grids
        FillProjectComparisonGrid()
        FillClassComparisonGrid()

        'refresh dialog displaying result matrix
        RefreshRMImage(m_dlgDisplayResMatrixBenchmark2, xmlPath, ClickedResultMatrixButton.Benchmark2)
    End Sub

    ''' <summary>
    ''' Mirror of DeleteBenchmark1: unless DeleteBenchmark returns 2, side 2 is refilled and
    ''' reloaded, and a result of 0 reloads side 1 as well.
    ''' </summary>
    Public Sub DeleteBenchmark2()
        'get newly selected benchmark
        Dim deleteResult As Integer

        deleteResult = m_commonBenchmarkClass.DeleteBenchmark(cboSelectBenchmark2)
        'deleteResult = 2 when operation was aborted by user !
        If Not deleteResult.Equals(2) Then
            m_commonBenchmarkClass.LoadBenchmarksCombo(cboSelectBenchmark2)

            LoadBenchmark2()

            cboSelectBenchmark2.Focus()

            ' If the deleted benchmark was used in the combo for changing classification confidence threshold values, 
            ' load the remaining benchmark to the second combo
            If deleteResult = 0 Then
                LoadBenchmark1()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Side 2 has no master check box, so only the text fields and the two buttons are reset.
    ''' </summary>
    Private Sub SetBenchmark2ControlsToDefault()
        txtDateBenchmark2.Text = String.Empty
        txtCommentBenchmark2.Text = String.Empty
        txtPrecisionRecallBenchmark2.Text = String.Empty

        ' Disable Controls on Result Page
        btnDeleteBenchmark2.Enabled = False

        'Disable Controls 
        btnResultMatrixBenchmark2.Enabled = False
    End Sub

    Private Sub SetBenchmark2Controls()
        txtDateBenchmark2.Text = m_Benchmark2.CreatedDate
        txtCommentBenchmark2.Text = m_Benchmark2.Comment
        txtPrecisionRecallBenchmark2.Text = (m_Benchmark2.Precision * 100).ToString("#0.0") & "/" & (m_Benchmark2.Recall * 100).ToString("#0.0")

        ' Enable Controls on Result Page
        btnDeleteBenchmark2.Enabled = True

        'Enable Controls
        btnResultMatrixBenchmark2.Enabled = True
    End Sub

    ''' <summary>
    ''' Side 2 counterpart of SetBenchmark1ControlsOnCboError, without a master check box.
    ''' </summary>
    Private Sub SetBenchmark2ControlsOnCboError()
        txtDateBenchmark2.Text = String.Empty
        txtCommentBenchmark2.Text = String.Empty
        txtPrecisionRecallBenchmark2.Text = String.Empty

        'Enable Controls
        btnDeleteBenchmark2.Enabled = (cboSelectBenchmark2.SelectedIndex > 0)
        btnResultMatrixBenchmark2.Enabled = False
    End Sub

#End Region

#Region "showing an image of the result matrix"
    ''' <summary>
    ''' Opens or restores the viewer for one side. The image takes the benchmark XML file's name
    ''' with ".jpg" in place of its extension and is looked up in m_path, e.g. "run7.xml" in any
    ''' folder maps to run7.jpg in m_path. A missing image gives a message, and any failure while
    ''' creating or loading the viewer ends in the outer Catch, which shows an error.
    ''' </summary>
    Public Sub DisplayResultMatrixDialog(ByVal xmlPath As String, ByVal clickedButton As ClickedResultMatrixButton)
        Try
            ' try to shows resultMatrix in the dialog

            'build path
            Dim resultMatrix As String = System.IO.Path.GetFileNameWithoutExtension(xmlPath) & ".jpg"
            Dim resultMatrixPath As String = System.IO.Path.Combine(m_path, resultMatrix)

            'show resultMatrix if it exists
            If File.Exists(resultMatrixPath) Then
                If clickedButton = ClickedResultMatrixButton.Benchmark1 Then
                    ' A new viewer is built only when none exists or the previous one has been
                    ' disposed. An open viewer is just set back to Normal window state and keeps
                    ' the image it already shows.
                    If (m_dlgDisplayResMatrixBenchmark1 Is Nothing OrElse m_dlgDisplayResMatrixBenchmark1.IsDisposed) Then
                        Try
                            m_dlgDisplayResMatrixBenchmark1 = New dlgDisplayResultMatrixImage()
                            m_dlgDisplayResMatrixBenchmark1.LoadImage(resultMatrixPath)
                            m_dlgDisplayResMatrixBenchmark1.Show()
                        Catch ex As Exception
                            Throw ex
                        End Try
                    Else
                        m_dlgDisplayResMatrixBenchmark1.WindowState = FormWindowState.Normal
                    End If
                ElseIf clickedButton = ClickedResultMatrixButton.Benchmark2 Then
                    If (m_dlgDisplayResMatrixBenchmark2 Is Nothing OrElse m_dlgDisplayResMatrixBenchmark2.IsDisposed) Then
                        Try
                            m_dlgDisplayResMatrixBenchmark2 = New dlgDisplayResultMatrixImage()
                            m_dlgDisplayResMatrixBenchmark2.LoadImage(resultMatrixPath)
                            m_dlgDisplayResMatrixBenchmark2.Show()
                        Catch ex As Exception
                            Throw ex
                        End Try
                    Else
                        m_dlgDisplayResMatrixBenchmark2.WindowState = FormWindowState.Normal
                    End If
                End If

            Else
                MessageBox.Show(m_oResMgr.GetString("Message_ResultMatrixNotExist"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(m_oResMgr.GetString("Message_ErrorLoadingBenchmarkGraph"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps an open viewer in step with a new selection, and does nothing unless the viewer
    ''' exists, is not disposed and is visible. The viewer is cleared first, so an empty xmlPath (no
    ''' selection) or a missing JPEG leaves it blank.
    ''' </summary>
    Private Sub RefreshRMImage(ByVal dlgDisplayBenchmark As dlgDisplayResultMatrixImage, ByVal xmlPath As String, ByVal clickedButton As ClickedResultMatrixButton)
        If (dlgDisplayBenchmark IsNot Nothing AndAlso Not dlgDisplayBenchmark.IsDisposed AndAlso dlgDisplayBenchmark.Visible) Then
            dlgDisplayBenchmark.Clear()
            If Not xmlPath.Equals(String.Empty) Then
                'build path
                Dim resultMatrix As String = System.IO.Path.GetFileNameWithoutExtension(xmlPath) & ".jpg"
                Dim resultMatrixPath As String = System.IO.Path.Combine(m_path, resultMatrix)
                If File.Exists(resultMatrixPath) Then
                    dlgDisplayBenchmark.LoadImage(resultMatrixPath)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows help topic nCONTEXTID from the entry assembly, with the message box title taken from
    ''' oIApplication.
    ''' </summary>
    Private Sub InternalShowHelp()
        ShowHelp(0, nCONTEXTID, System.Reflection.Assembly.GetEntryAssembly(), Galtarix.ProjectExtension.modMain.oIApplication.MsgBoxTitle, String.Empty)
    End Sub
#End Region

#Region "Form Events"

    ''' <summary>
    ''' LoadForm runs on Shown rather than Load, so the combo selection events and benchmark loading
    ''' happen once the dialog is on screen.
    ''' </summary>
    Private Sub dlgCompareClassBenchmarks_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        LoadForm()
    End Sub

    ''' <summary>
    ''' A form-level KeyDown sees keys typed into child controls only when KeyPreview is on. Escape
    ''' closes the dialog and F1 opens help.
    ''' </summary>
    Private Sub dlgCompareClassBenchmarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        Else
            If e.KeyCode = Keys.F1 Then
                InternalShowHelp()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The viewers are opened with Show, not as modal dialogs, so they are closed explicitly along
    ''' with this form.
    ''' </summary>
    Private Sub dlgCompareClassBenchmarks_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'close opened images dialogs
        If m_dlgDisplayResMatrixBenchmark1 IsNot Nothing Then
            m_dlgDisplayResMatrixBenchmark1.Close()
        End If

        If m_dlgDisplayResMatrixBenchmark2 IsNot Nothing Then
            m_dlgDisplayResMatrixBenchmark2.Close()
        End If
    End Sub

#End Region

#Region "General Grid Events"

    Private Sub gridClassLevelResults_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles gridClassLevelResults.InitializeLayout
        InitClassComparisonGrid(e)
    End Sub

    Private Sub gridProjectLevelResults_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles gridProjectLevelResults.InitializeLayout
        InitProjectComparisonGrid(e)
    End Sub

#End Region

#Region "Project Level Grid Events"
    ''' <summary>
    ''' Raised for each row as the new table is bound; this is where the difference cells get
    ''' coloured.
    ''' </summary>
    Private Sub gridProjectLevelResults_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles gridProjectLevelResults.InitializeRow
        SetProjectLevelGridCellsColor(e)
    End Sub
#End Region

#Region "Class Level Grid Events"

    Private Sub gridClassLevelResults_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles gridClassLevelResults.InitializeRow
        SetClassLevelGridCellsColor(e)
    End Sub

    ''' <summary>
    ''' Clears the active row right after activation, so the project grid never keeps an active row.
    ''' </summary>
    Private Sub gridProjectLevelResults_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridProjectLevelResults.AfterRowActivate
        If Not gridProjectLevelResults.ActiveRow Is Nothing Then
            gridProjectLevelResults.ActiveRow = Nothing
        End If
    End Sub

    ''' <summary>
    ''' When focus leaves the class grid, the active row is deselected so no selection remains
    ''' shown.
    ''' </summary>
    Private Sub gridClassLevelResults_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridClassLevelResults.LostFocus
        If Not gridClassLevelResults.ActiveRow Is Nothing Then
            gridClassLevelResults.ActiveRow.Selected = False
        End If
    End Sub

#End Region

#Region "Combo Boxes Events"
    ' Mark if [master] was selected
    Private Sub cboSelectBenchmark_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSelectBenchmark2.AfterCloseUp, cboSelectBenchmark1.AfterCloseUp
        ' Shared by both combos, with the sender identifying which one: the master item's font
        ' call gets False when the list closes, and True just before it opens.
        Dim combo As Infragistics.Win.UltraWinEditors.UltraComboEditor = CType(sender, Infragistics.Win.UltraWinEditors.UltraComboEditor)
        m_commonBenchmarkClass.SetMasterComboItemFont(combo, Infragistics.Win.DefaultableBoolean.False)
    End Sub

    Private Sub cboSelectBenchmark_BeforeDropDown(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboSelectBenchmark2.BeforeDropDown, cboSelectBenchmark1.BeforeDropDown
        Dim combo As Infragistics.Win.UltraWinEditors.UltraComboEditor = CType(sender, Infragistics.Win.UltraWinEditors.UltraComboEditor)
        m_commonBenchmarkClass.SetMasterComboItemFont(combo, Infragistics.Win.DefaultableBoolean.True)
    End Sub

    ''' <summary>
    ''' Raised by user choice and also by programmatic changes such as those in LoadForm;
    ''' LoadBenchmark1 itself skips work during combo reloads.
    ''' </summary>
    Private Sub cboSelectBenchmark1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSelectBenchmark1.SelectionChanged
        LoadBenchmark1()
    End Sub

    Private Sub cboSelectBenchmark2_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSelectBenchmark2.SelectionChanged
        LoadBenchmark2()
    End Sub

#End Region

#Region "Buttons Events"

    Private Sub btnDeleteBenchmark1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteBenchmark1.Click
        DeleteBenchmark1()
    End Sub

    Private Sub btnDeleteBenchmark2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteBenchmark2.Click
        DeleteBenchmark2()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub btnResultMatrixBenchmark1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResultMatrixBenchmark1.Click
        ' In this dialog the button is enabled only by SetBenchmark1Controls, after a successful
        ' load, so SelectedItem is set and its DataValue is the XML path.
        DisplayResultMatrixDialog(cboSelectBenchmark1.SelectedItem.DataValue.ToString(), ClickedResultMatrixButton.Benchmark1)
    End Sub

    Private Sub btnResultMatrixBenchmark2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResultMatrixBenchmark2.Click
        ' Same as side 1: the button is enabled only by SetBenchmark2Controls after a successful
        ' load.
        DisplayResultMatrixDialog(cboSelectBenchmark2.SelectedItem.DataValue.ToString(), ClickedResultMatrixButton.Benchmark2)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub

#End Region

#Region "check boxes events"
    Private Sub chkIsMasterBenchmark1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIsMasterBenchmark1.Click
        ' The box is set to whatever SetNewMasterBenchmark returns for the requested state and
        ' this benchmark's XML path, not left in the clicked state.
        chkIsMasterBenchmark1.Checked = m_commonBenchmarkClass.SetNewMasterBenchmark(chkIsMasterBenchmark1.Checked, cboSelectBenchmark1.SelectedItem.DataValue.ToString())
    End Sub

#End Region

End Class
