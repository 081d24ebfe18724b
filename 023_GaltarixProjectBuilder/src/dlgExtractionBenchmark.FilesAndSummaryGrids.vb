' Drives the benchmark dialog's fields grid and summary grid. On the fields grid, the six keyed
' columns at visible positions 0 to 5 are held in place and left out of custom sorting, empty
' cells get tooltips, and the active row becomes a document index raised through events. Every
' rebind of the summary grid through GridSumDataSource clears m_bInitializedSumGrid, so
' InitSumGrid builds the columns again in the order of the current sort mode, and InitSumRow then
' fills each row's percentages and label. A click in summary column 0 switches the sort mode held
' by m_clsBenchmarkExt, re-sorts that summary's field list and rebinds. FillSelectionList gathers
' the document nodes behind the hovered summary cell and hands them to m_CtlFileLists.
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.Project
Imports Galtarix.Validation.Design
Imports Galtarix.Recognizer

Partial Friend Class dlgExtractionBenchmark
    Inherits System.Windows.Forms.Form

#Region " Private members"
    ''' <summary>
    ''' Keys of the six columns that CancelSwapFixedColumn holds at fixed slots: the file name
    ''' column at visible position 0, the class column at 1, and the four lettered columns at 2
    ''' through 5.
    ''' </summary>
    Private Const FILE_NAME_COLUMN_KEY As String = "b14398c0-64cf-11e0-ae3e-0800200c9a66"
    Private Const BENCHMARK_CLASS_COLUMN_KEY As String = "ef9e9430-64cf-11e0-ae3e-0800200c9a66"
    Private Const A_COLUMN_KEY As String = "21ec8a00-64d0-11e0-ae3e-0800200c9a66"
    Private Const B_COLUMN_KEY As String = "26093e30-64d0-11e0-ae3e-0800200c9a66"
    Private Const C_COLUMN_KEY As String = "29a306c0-64d0-11e0-ae3e-0800200c9a66"
    Private Const D_COLUMN_KEY As String = "2e186240-64d0-11e0-ae3e-0800200c9a66"
    ''' <summary>
    ''' Receives the node array that FillSelectionList builds for the hovered summary cell.
    ''' </summary>
    Private m_CtlFileLists As ctlFileLists
    ''' <summary>
    ''' These four colors fill the column 0 buttons of summary rows 0 to 3 in InitSumRow: green for
    ''' row 0, sky blue for 1, yellow for 2 and red for 3.
    ''' </summary>
    Private m_LightGreen As Color
    Private m_LightYellow As Color
    Private m_LightSkyBlue As Color
    Private m_LightRed As Color
    ''' <summary>
    ''' InitSumGrid returns at once while this is True. GridSumDataSource sets it back to False
    ''' before every bind, so columns are rebuilt for each new bind.
    ''' </summary>
    Private m_bInitializedSumGrid As Boolean
    ''' <summary>
    ''' Set only around the column add in AddGridColumn. InitSumRow returns at once while it is
    ''' True, so no row is filled while a column's key and type are still being assigned.
    ''' </summary>
    Private m_addingColumns As Boolean
    ''' <summary>
    ''' FillSelectionList does nothing while this is True.
    ''' </summary>
    Private m_IsBenchmarkRunning As Boolean
#End Region

#Region "Events"
#End Region

#Region " Form's form members"

#End Region

#Region "Properties"

    Friend WithEvents GridSum As UltraGrid
#End Region

#Region " Files grid methods"

    ''' <summary>
    ''' Works only on columns outside visible positions 0 to 5. In STATUS mode it puts a
    ''' CustomComparerBySingleValue on both the band column and the sorted column, but only when the
    ''' band column has no comparer yet, so repeated sorts keep the first comparer. In TEXT mode it
    ''' removes both comparers, so the grid's default comparison applies again. Any other mode
    ''' leaves the comparers as they are.
    ''' </summary>
    Private Sub ApplyColumnCustomComparer(ByVal grid As UltraGrid, ByVal sortedColumn As UltraGridColumn)
        Dim column As UltraGridColumn = Nothing
        If sortedColumn.Header.VisiblePosition <> 0 AndAlso sortedColumn.Header.VisiblePosition <> 1 AndAlso sortedColumn.Header.VisiblePosition <> 2 AndAlso sortedColumn.Header.VisiblePosition <> 3 AndAlso sortedColumn.Header.VisiblePosition <> 4 AndAlso sortedColumn.Header.VisiblePosition <> 5 Then
            ' The comparer is set on the sorted column itself, whatever its visible position.
            column = grid.DisplayLayout.Bands(0).Columns(sortedColumn.Index)
            If m_clsBenchmarkExt.CurrentSortFieldsMode = clsBenchmarkExtraction.SortFieldsMode.STATUS Then
                If column.SortComparer Is Nothing Then
                    column.SortComparer = New clsBenchmarkExtraction.CustomComparerBySingleValue()
                    sortedColumn.SortComparer = New clsBenchmarkExtraction.CustomComparerBySingleValue()
                End If
            ElseIf m_clsBenchmarkExt.CurrentSortFieldsMode = clsBenchmarkExtraction.SortFieldsMode.TEXT Then
                column.SortComparer = Nothing
                sortedColumn.SortComparer = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sorts again and repaints only when a primary sorted column exists and lies beyond the six
    ''' fixed columns. For example, a sort on the column at visible position 7 is refreshed, while a
    ''' sort on position 3 is left alone.
    ''' </summary>
    Private Sub RefreshSorting(ByVal grid As UltraGrid)
        If grid.DisplayLayout.Bands(0).SortedColumns.Count > 0 AndAlso grid.DisplayLayout.Bands(0).SortedColumns(0).Header.VisiblePosition <> 0 AndAlso grid.DisplayLayout.Bands(0).SortedColumns(0).Header.VisiblePosition <> 1 AndAlso grid.DisplayLayout.Bands(0).SortedColumns(0).Header.VisiblePosition <> 2 AndAlso grid.DisplayLayout.Bands(0).SortedColumns(0).Header.VisiblePosition <> 3 AndAlso grid.DisplayLayout.Bands(0).SortedColumns(0).Header.VisiblePosition <> 4 AndAlso grid.DisplayLayout.Bands(0).SortedColumns(0).Header.VisiblePosition <> 5 Then
            grid.DisplayLayout.Bands(0).SortedColumns.RefreshSort(True)
            grid.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' The two grids mark a missing value in different ways: GridFields uses Nothing and
    ''' gridFieldsComp uses DBNull.Value, so each test matches only its own grid. The tooltip is set
    ''' on the cell object that is passed in, so the change shows on the grid cell.
    ''' </summary>
    Private Sub FillFieldsEmptyCellTooltip(ByVal sender As Object, ByRef currentCell As UltraGridCell)
        Dim className As String
        Dim fieldName As String = String.Empty
        className = String.Empty
        If CType(sender, UltraGrid).Equals(GridFields) AndAlso currentCell IsNot Nothing AndAlso currentCell.Value Is Nothing Then
            ' The field name is the caption of the empty cell's column, and the class name is the
            ' text in cell 1 of the same row.
            fieldName = CType(sender, UltraGrid).Rows(currentCell.Row.Index).Cells(currentCell.Column.Index).Column.Header.Caption
            className = CType(sender, UltraGrid).Rows(currentCell.Row.Index).Cells(1).Text
            currentCell.ToolTipText = String.Format(m_ResMgr.GetString("ClassDoesNotHaveFieldTooltip"), fieldName, className)
        End If
        If CType(sender, UltraGrid).Equals(gridFieldsComp) AndAlso currentCell IsNot Nothing AndAlso currentCell.Value Is DBNull.Value Then
            currentCell.ToolTipText = m_ResMgr.GetString("CompareFieldNotExist")
        End If
    End Sub

    ''' <summary>
    ''' Both this method and DisplayDocInViewer raise an event that carries the index from
    ''' GetSelectedDocIndex.
    ''' </summary>
    Private Sub SelectTestDocument()
        RaiseEvent DocumentSelected(GetSelectedDocIndex())
    End Sub

    Private Sub DisplayDocInViewer()
        RaiseEvent DisplayDocumentViewer(GetSelectedDocIndex())
    End Sub

    ''' <summary>
    ''' Reads the DocIndex of the BenchmarkDocument bound to the active row. It returns 0 when there
    ''' is no active row or when the row's list object is not a BenchmarkDocument.
    ''' </summary>
    Private Function GetSelectedDocIndex() As Integer
        Dim docIndex As Integer = 0
        If GridFields.ActiveRow IsNot Nothing Then
            Dim benchmarkDoc As clsBenchmarkExtraction.BenchmarkDocument = TryCast(GridFields.ActiveRow.ListObject, clsBenchmarkExtraction.BenchmarkDocument)
            If benchmarkDoc IsNot Nothing Then docIndex = benchmarkDoc.DocIndex
        End If
        Return docIndex
    End Function

    ''' <summary>
    ''' Only the first header in the move is checked. The move is cancelled when that header belongs
    ''' to one of the six keyed columns and its VisiblePosition in the event arguments differs from
    ''' the column's slot. For example, the file name column arriving at position 2 is cancelled,
    ''' while the class column staying at 1 is allowed.
    ''' </summary>
    Private Sub CancelSwapFixedColumn(ByVal e As BeforeColPosChangedEventArgs)
        If (e.ColumnHeaders(0).Column.Key = FILE_NAME_COLUMN_KEY AndAlso e.ColumnHeaders(0).VisiblePosition <> 0) Or _
           (e.ColumnHeaders(0).Column.Key = BENCHMARK_CLASS_COLUMN_KEY AndAlso e.ColumnHeaders(0).VisiblePosition <> 1) Or _
           (e.ColumnHeaders(0).Column.Key = A_COLUMN_KEY AndAlso e.ColumnHeaders(0).VisiblePosition <> 2) Or _
           (e.ColumnHeaders(0).Column.Key = B_COLUMN_KEY AndAlso e.ColumnHeaders(0).VisiblePosition <> 3) Or _
           (e.ColumnHeaders(0).Column.Key = C_COLUMN_KEY AndAlso e.ColumnHeaders(0).VisiblePosition <> 4) Or _
           (e.ColumnHeaders(0).Column.Key = D_COLUMN_KEY AndAlso e.ColumnHeaders(0).VisiblePosition <> 5) Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' A click on the row selector header button only hands off to SwitchFieldsGridSortMode.
    ''' </summary>
    Private Sub GridFieldsRowSelectorHeaderButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_gridFieldsRowSelectorHeaderButton.RowSelectorHeaderButtonClicked
        SwitchFieldsGridSortMode(sender)
    End Sub

#End Region

#Region " Summary grid methods"

    ''' <summary>
    ''' Write-only so that every rebind of GridSum goes through the same steps. The flag is cleared
    ''' first so the next layout initialization runs InitSumGrid in full.
    ''' </summary>
    Private WriteOnly Property GridSumDataSource() As Object
        Set(ByVal value As Object)
            m_bInitializedSumGrid = False
            GridSum.SuspendLayout()
            ' The data source is set to Nothing first, so the grid binds again even when value is
            ' the same BenchmarkSummaries list that SetSummarySortMode and RestoreSumGridToDefault
            ' pass on each call.
            GridSum.DataSource = Nothing
            GridSum.DataSource = value
            GridSum.DataBind()
            GridSum.ResumeLayout()
        End Set
    End Property

    ''' <summary>
    ''' Runs once per bind because of m_bInitializedSumGrid. It makes the grid read-only with
    ''' single-cell selection, then adds two fixed columns: index 0 for row buttons and index 1 for
    ''' all fields. After that come the per-field columns. In DEF mode they follow the order of
    ''' MissingSummary; in any other mode SortSummaryGrid adds them in the order of the summary that
    ''' was sorted. AddGridColumn skips keys that already exist, so the first source to add a column
    ''' sets its position.
    ''' </summary>
    Private Sub InitSumGrid(ByVal e As InitializeLayoutEventArgs)
        If m_bInitializedSumGrid Then Return
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.AllowUpdate = DefaultableBoolean.False
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.None
        e.Layout.Override.SelectTypeCell = SelectType.Single
        e.Layout.Override.CellClickAction = CellClickAction.CellSelect
        e.Layout.Override.HeaderClickAction = HeaderClickAction.Select
        e.Layout.Bands(0).Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.None
        e.Layout.Appearance.BorderColor = Color.Black
        e.Layout.Appearance.BorderColor2 = Color.Black
        e.Layout.Appearance.BorderColor3DBase = Color.Black
        e.Layout.Override.SelectedCellAppearance.BackColor = Color.FromArgb(251, 230, 148)
        e.Layout.Override.SelectedCellAppearance.BackColor2 = Color.FromArgb(238, 149, 21)
        e.Layout.Override.SelectedCellAppearance.BackGradientStyle = GradientStyle.Vertical
        e.Layout.Override.TipStyleCell = TipStyle.Hide
        e.Layout.Override.TipStyleHeader = TipStyle.Hide
        e.Layout.Override.ButtonStyle = UIElementButtonStyle.Office2003ToolbarButton
        e.Layout.Override.CellAppearance.Cursor = Cursors.Hand

        ' Column 0 is a 19-pixel button column. InitSumRow gives each button its label and color,
        ' and SetSummarySortMode reacts to clicks in this column.
        Dim column As UltraGridColumn = e.Layout.Bands(0).Columns.Add()
        column.Key = "C1"
        column.Header.Caption = String.Empty
        column.DataType = GetType(String)
        column.Width = 19
        column.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        column.CellClickAction = CellClickAction.CellSelect
        column.Style = ColumnStyle.Button
        column.CellButtonAppearance.ThemedElementAlpha = Alpha.Transparent
        column.Header.Fixed = True

        ' The key of this column is a localized string, so InitSumRow and FillSelectionList find
        ' it by index 1, never by key.
        column = e.Layout.Bands(0).Columns.Add()
        column.Key = m_ResMgr.GetString("AllFields")
        column.Header.Caption = m_ResMgr.GetString("AllFields")
        column.Header.ToolTipText = m_ResMgr.GetString("AllFieldsTooltip")
        column.Header.Appearance.TextTrimming = TextTrimming.EllipsisCharacterWithLineLimit
        column.DataType = GetType(String)
        column.Header.Fixed = True

        ' Only the default mode takes its column order from MissingSummary. A sorted mode gets its
        ' columns from SortSummaryGrid just below.
        If m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.DEF AndAlso m_clsBenchmarkExt.MissingSummary IsNot Nothing Then
            For Each summaryField As clsBenchmarkExtraction.BenchmarkSummary.SummaryField In m_clsBenchmarkExt.MissingSummary.SummaryFields
                AddGridSumColumn(summaryField.Name)
            Next
        End If

        ' The field columns are all added before the header button and separator are set on column
        ' 0.
        SortSummaryGrid()
        SetGridColumnHeaderButton(GridSum)
        SetSumColumnSeparators(GridSum)
        m_bInitializedSumGrid = True
    End Sub

    ''' <summary>
    ''' Puts the sort button on the header of column 0 and installs the shared
    ''' m_gridSumColumnHeaderButton as the grid's creation filter.
    ''' </summary>
    Private Sub SetGridColumnHeaderButton(ByVal grid As UltraGrid)
        m_gridSumColumnHeaderButton.AddButtonToSpecificColumn(0)
        m_gridSumColumnHeaderButton.BackgroundImage = My.Resources.SortData
        grid.CreationFilter = m_gridSumColumnHeaderButton
    End Sub

    ''' <summary>
    ''' Each call creates a new separator after column 0 and assigns it as the draw filter,
    ''' replacing any earlier one.
    ''' </summary>
    Private Sub SetSumColumnSeparators(ByVal grid As UltraGrid)
        Dim separator As New clsBenchmarkExtraction.GridColumnSeparator()
        separator.AddSeparatorToSpecificColumn(0)
        grid.DrawFilter = separator
    End Sub

    ''' <summary>
    ''' Skips rows with no bound object and any row raised while a column is being added. For a
    ''' summary with fields, cell 1 shows AllPercentage and each field cell shows its Percentage in
    ''' the "0.00%" format, so 0.875 reads "87.50%". Each filled cell's Tag gets the summary name,
    ''' which FillSelectionList later reads to filter nodes.
    ''' </summary>
    Private Sub InitSumRow(ByVal e As InitializeRowEventArgs)
        If e.Row.ListObject Is Nothing Then Return
        If m_addingColumns Then Return

        Dim summary As clsBenchmarkExtraction.BenchmarkSummary = TryCast(e.Row.ListObject, clsBenchmarkExtraction.BenchmarkSummary)
        If summary.SummaryFields.Count > 0 Then
            e.Row.Cells(1).Value = summary.AllPercentage.ToString("0.00%")
            e.Row.Cells(1).Tag = summary.Name
            For Each summaryField As clsBenchmarkExtraction.BenchmarkSummary.SummaryField In summary.SummaryFields
                ' Field cells are found by column key, which is the field name that InitSumGrid or
                ' SortSummaryGrid used when adding the column.
                e.Row.Cells(summaryField.Name).Value = summaryField.Percentage.ToString("0.00%")
                e.Row.Cells(summaryField.Name).Tag = summary.Name
            Next
        End If

        e.Row.Cells(0).Appearance.TextHAlign = HAlign.Center
        e.Row.Cells(0).Appearance.FontData.Bold = DefaultableBoolean.True

        ' The row index alone picks the label, tooltip resource and button color.
        ' SetSummarySortMode uses the same mapping of index 0 to 3 to the four summaries, so both
        ' must change together.
        If e.Row.Index = 0 Then
            e.Row.Cells(0).Value = SummaryRow.A.ToString()
            e.Row.Cells(0).Appearance.ForeColor = Color.Black
            e.Row.Cells(0).ToolTipText = m_ResMgr.GetString("TruePositivesSummaryTooltip")
            e.Row.Cells(0).ButtonAppearance.BackColor = m_LightGreen
        ElseIf e.Row.Index = 1 Then
            e.Row.Cells(0).Value = SummaryRow.B.ToString()
            e.Row.Cells(0).Appearance.ForeColor = Color.Black
            e.Row.Cells(0).ButtonAppearance.BackColor = m_LightSkyBlue
            e.Row.Cells(0).ToolTipText = m_ResMgr.GetString("TrueNegativesSummaryTooltip")
        ElseIf e.Row.Index = 2 Then
            e.Row.Cells(0).Value = SummaryRow.C.ToString()
            e.Row.Cells(0).Appearance.ForeColor = Color.Black
            e.Row.Cells(0).ButtonAppearance.BackColor = m_LightYellow
            e.Row.Cells(0).ToolTipText = m_ResMgr.GetString("FalseNegativesSummaryTooltip")
        ElseIf e.Row.Index = 3 Then
            e.Row.Cells(0).Value = SummaryRow.D.ToString()
            e.Row.Cells(0).Appearance.ForeColor = Color.Black
            e.Row.Cells(0).ButtonAppearance.BackColor = m_LightRed
            e.Row.Cells(0).ToolTipText = m_ResMgr.GetString("FalsePositivesSummaryTooltip")
        ElseIf e.Row.Index = 4 Then
            ' The fifth bound row is always hidden. Rows past index 4 keep default formatting.
            e.Row.Hidden = True
        End If
    End Sub

    ''' <summary>
    ''' The field summary tooltip is set only on a newly created column, because AddGridColumn
    ''' returns Nothing for a key that already exists.
    ''' </summary>
    Private Sub AddGridSumColumn(ByVal columnName As String)
        Dim column As UltraGridColumn = AddGridColumn(GridSum, columnName)
        If column IsNot Nothing Then column.Header.ToolTipText = m_ResMgr.GetString("FieldSummaryTooltip")
    End Sub

    ''' <summary>
    ''' Adds a string column whose key and caption are both columnName, or returns Nothing if that
    ''' key is already in band 0. Duplicate names from successive summaries therefore keep their
    ''' first position.
    ''' </summary>
    Private Function AddGridColumn(ByVal grid As UltraGrid, ByVal columnName As String) As UltraGridColumn
        Dim column As UltraGridColumn = Nothing
        If Not grid.DisplayLayout.Bands(0).Columns.Exists(columnName) Then
            m_addingColumns = True
            column = grid.DisplayLayout.Bands(0).Columns.Add()
            column.Key = columnName
            column.Header.Caption = columnName
            column.Header.Appearance.TextTrimming = TextTrimming.EllipsisCharacterWithLineLimit
            column.DataType = GetType(String)
            m_addingColumns = False
        End If
        Return column
    End Function

    ''' <summary>
    ''' At most one branch can match, since the ASC and DESC modes of a category share one summary
    ''' list. SetSummarySortMode sorts that list before rebinding, so the columns come out in
    ''' percentage order. In DEF mode nothing is added here.
    ''' </summary>
    Private Sub SortSummaryGrid()
        If (m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_POSITIVES_ASC Or m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_POSITIVES_DESC) AndAlso m_clsBenchmarkExt.TruePositivesSummary IsNot Nothing Then
            For Each summaryField As clsBenchmarkExtraction.BenchmarkSummary.SummaryField In m_clsBenchmarkExt.TruePositivesSummary.SummaryFields
                AddGridSumColumn(summaryField.Name)
            Next
        End If
        If (m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_NEGATIVES_ASC Or m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_NEGATIVES_DESC) AndAlso m_clsBenchmarkExt.TrueNegativesSummary IsNot Nothing Then
            For Each summaryField As clsBenchmarkExtraction.BenchmarkSummary.SummaryField In m_clsBenchmarkExt.TrueNegativesSummary.SummaryFields
                AddGridSumColumn(summaryField.Name)
            Next
        End If
        If (m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_NEGATIVES_ASC Or m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_NEGATIVES_DESC) AndAlso m_clsBenchmarkExt.FalseNegativesSummary IsNot Nothing Then
            For Each summaryField As clsBenchmarkExtraction.BenchmarkSummary.SummaryField In m_clsBenchmarkExt.FalseNegativesSummary.SummaryFields
                AddGridSumColumn(summaryField.Name)
            Next
        End If
        If (m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_POSITIVES_ASC Or m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_POSITIVES_DESC) AndAlso m_clsBenchmarkExt.FalsePositivesSummary IsNot Nothing Then
            For Each summaryField As clsBenchmarkExtraction.BenchmarkSummary.SummaryField In m_clsBenchmarkExt.FalsePositivesSummary.SummaryFields
                AddGridSumColumn(summaryField.Name)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Acts only on clicks in column 0. The row index picks the summary to sort. If the mode is
    ''' already ascending for that category, the list is sorted descending; from any other mode,
    ''' including DEF, a descending mode or another category, it is sorted ascending. For example,
    ''' in TRUE_POSITIVES_ASC a click on row 0 gives TRUE_POSITIVES_DESC, and a second click returns
    ''' to ASC. A click on row 1 while in TRUE_POSITIVES_DESC gives TRUE_NEGATIVES_ASC. The group
    ''' box caption states which sort is applied.
    ''' </summary>
    Private Sub SetSummarySortMode(ByVal e As CellEventArgs)
        If e.Cell.Column.Index = 0 Then
            If e.Cell.Row.Index = 0 Then
                If m_clsBenchmarkExt.TruePositivesSummary IsNot Nothing Then
                    If m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_POSITIVES_ASC Then
                        m_clsBenchmarkExt.TruePositivesSummary.SummaryFields.Sort(AddressOf clsBenchmarkExtraction.BenchmarkSummary.SummaryField.SortByPercentageDesc)
                        m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_POSITIVES_DESC
                        grpSummary.Text = String.Format(m_ResMgr.GetString("DescSortByXApplied"), SummaryRow.A.ToString())
                    Else
                        m_clsBenchmarkExt.TruePositivesSummary.SummaryFields.Sort(AddressOf clsBenchmarkExtraction.BenchmarkSummary.SummaryField.SortByPercentageAsc)
                        m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_POSITIVES_ASC
                        grpSummary.Text = String.Format(m_ResMgr.GetString("AscSortByXApplied"), SummaryRow.A.ToString())
                    End If
                End If
            ElseIf e.Cell.Row.Index = 1 Then
                If m_clsBenchmarkExt.TrueNegativesSummary IsNot Nothing Then
                    If m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_NEGATIVES_ASC Then
                        m_clsBenchmarkExt.TrueNegativesSummary.SummaryFields.Sort(AddressOf clsBenchmarkExtraction.BenchmarkSummary.SummaryField.SortByPercentageDesc)
                        m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_NEGATIVES_DESC
                        grpSummary.Text = String.Format(m_ResMgr.GetString("DescSortByXApplied"), SummaryRow.B.ToString())
                    Else
                        m_clsBenchmarkExt.TrueNegativesSummary.SummaryFields.Sort(AddressOf clsBenchmarkExtraction.BenchmarkSummary.SummaryField.SortByPercentageAsc)
                        m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_NEGATIVES_ASC
                        grpSummary.Text = String.Format(m_ResMgr.GetString("AscSortByXApplied"), SummaryRow.B.ToString())
                    End If
                End If
            ElseIf e.Cell.Row.Index = 2 Then
                If m_clsBenchmarkExt.FalseNegativesSummary IsNot Nothing Then
                    If m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_NEGATIVES_ASC Then
                        m_clsBenchmarkExt.FalseNegativesSummary.SummaryFields.Sort(AddressOf clsBenchmarkExtraction.BenchmarkSummary.SummaryField.SortByPercentageDesc)
                        m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_NEGATIVES_DESC
                        grpSummary.Text = String.Format(m_ResMgr.GetString("DescSortByXApplied"), SummaryRow.C.ToString())
                    Else
                        m_clsBenchmarkExt.FalseNegativesSummary.SummaryFields.Sort(AddressOf clsBenchmarkExtraction.BenchmarkSummary.SummaryField.SortByPercentageAsc)
                        m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_NEGATIVES_ASC
                        grpSummary.Text = String.Format(m_ResMgr.GetString("AscSortByXApplied"), SummaryRow.C.ToString())
                    End If
                End If
            ElseIf e.Cell.Row.Index = 3 AndAlso m_clsBenchmarkExt.FalsePositivesSummary IsNot Nothing Then
                If m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_POSITIVES_ASC Then
                    m_clsBenchmarkExt.FalsePositivesSummary.SummaryFields.Sort(AddressOf clsBenchmarkExtraction.BenchmarkSummary.SummaryField.SortByPercentageDesc)
                    m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_POSITIVES_DESC
                    grpSummary.Text = String.Format(m_ResMgr.GetString("DescSortByXApplied"), SummaryRow.D.ToString())
                Else
                    m_clsBenchmarkExt.FalsePositivesSummary.SummaryFields.Sort(AddressOf clsBenchmarkExtraction.BenchmarkSummary.SummaryField.SortByPercentageAsc)
                    m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_POSITIVES_ASC
                    grpSummary.Text = String.Format(m_ResMgr.GetString("AscSortByXApplied"), SummaryRow.D.ToString())
                End If
            End If

            ' Runs for any click in column 0, even when no summary was sorted. Rebinding makes
            ' InitSumGrid rebuild the columns, which is how the new field order reaches the
            ' screen.
            RaiseEvent HideSelectionList()
            GridSumDataSource = m_clsBenchmarkExt.BenchmarkSummaries
            PerformGridAutoResize(GridSum)
        End If
    End Sub

    ''' <summary>
    ''' Acts only for GridSum. It sets DEF mode and rebinds, so InitSumGrid takes the column order
    ''' from MissingSummary again.
    ''' </summary>
    Private Sub RestoreSumGridToDefault(ByVal sender As Object)
        If CType(sender, UltraGrid) Is GridSum Then
            m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.DEF
            grpSummary.Text = m_ResMgr.GetString("SortedByDefault")
            GridSumDataSource = m_clsBenchmarkExt.BenchmarkSummaries
            PerformGridAutoResize(GridSum)
        End If
    End Sub

    ''' <summary>
    ''' Uses the element the mouse last entered, not the selected cell. Blank cells and the button
    ''' column are ignored. The summary name comes from the Tag that InitSumRow set.
    ''' </summary>
    Private Sub FillSelectionList(ByVal grid As UltraGrid)
        If m_IsBenchmarkRunning Then Return

        Dim lastElement As UIElement = grid.DisplayLayout.UIElement.LastElementEntered
        If lastElement Is Nothing Then Return

        Dim cell As UltraGridCell
        Dim summaryName As String
        Dim selectedNodes() As CscDocNode
        Dim docField As clsBenchmarkExtraction.BenchmarkDocument.DocumentField

        If TypeOf lastElement.GetContext(GetType(UltraGridCell)) Is UltraGridCell Then
            cell = TryCast(lastElement.GetContext(GetType(UltraGridCell)), UltraGridCell)
            If cell IsNot Nothing AndAlso Not cell.Text.Equals(String.Empty) AndAlso cell.Column.Index > 0 Then
                ' Both values are reset on every hover, so each call builds its node list from
                ' nothing before handing it to m_CtlFileLists.
                selectedNodes = Nothing
                docField = Nothing
                summaryName = cell.Tag.ToString()
                For Each benchmarkDoc As clsBenchmarkExtraction.BenchmarkDocument In m_clsBenchmarkExt.BenchmarkDocuments
                    ' For the all-fields column, each document stops at the first field for which
                    ' AddNodeToFilteredList returns True. For any other column, only the field
                    ' whose name matches the column key is tried, and a document without that
                    ' field is skipped.
                    If cell.Column.Index = 1 Then
                        For Each docField In benchmarkDoc.DocumentFields
                            If AddNodeToFilteredList(selectedNodes, benchmarkDoc, docField, summaryName) Then
                                Exit For
                            End If
                        Next
                    Else
                        docField = benchmarkDoc.GetField(cell.Column.Key)
                        If docField IsNot Nothing Then AddNodeToFilteredList(selectedNodes, benchmarkDoc, docField, summaryName)
                    End If
                Next
                ' Every document has been visited by this point. The collected nodes are passed on
                ' with False, and then the selection list is shown.
                m_CtlFileLists.CopySelNodesFromExtraction(selectedNodes, False)
                RaiseEvent DisplaySelectionList()
            End If
        End If
    End Sub

#End Region

End Class
