' Wires the benchmark dialog's form, grid, label, timer and benchmark-engine events to handlers,
' most of which forward to helper routines of the same class. On the Benchmark tab, buttons start,
' cancel, save and export a run, while events raised by m_clsBenchmarkExt during the run refresh
' the fields and summary grids, the progress bar and the labels; cancelling and closing only set
' the engine's CancelPerformBenchmark flag. On the Comparison tab, two combos each pick a saved
' benchmark, which is loaded from XML into m_Benchmark1 or m_Benchmark2, and the two comparison
' grids are then rebound from whichever of them are selected. Cells in those grids are coloured
' green or red by whether true or false positives moved for the better or worse between the two.
' Both load routines return at once while m_commonBenchmarkClass reports a combo reload in
' progress.
Option Strict Off
Option Explicit On

Imports ComLib = Galtarix.ComLib
Imports Union = Galtarix.CaptureSS.Product.Union

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc

Imports Galtarix.ImageProcessing
Imports Galtarix.Cascade.Project
Imports System.ComponentModel
Imports System.Drawing
Imports Galtarix.CaptureSS.Product

Partial Friend Class dlgExtractionBenchmark
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends the doc node for doc to filteredNodeList only when fld's result type matches
    ''' currentSummaryName and a node is stored under doc.Name in AllDocNodeList, and returns True
    ''' only in that case. The array is passed ByRef, so the caller sees the resized array: Nothing
    ''' becomes a one-element array, and a three-element array grows to four with the node at index
    ''' 3.
    ''' </summary>
    Private Function AddNodeToFilteredList(ByRef filteredNodeList() As CscDocNode, ByVal doc As clsBenchmarkExtraction.BenchmarkDocument, ByVal fld As clsBenchmarkExtraction.BenchmarkDocument.DocumentField, ByVal currentSummaryName As String) As Boolean

        Dim added As Boolean = False
        Dim docNodeElem As CscDocNode

        ' The enum is compared by its member name, so currentSummaryName must spell the ResultType
        ' member exactly, such as "ResultTruePositives", or nothing is added.
        If fld.ResType.ToString = currentSummaryName Then

            docNodeElem = CType(m_clsBenchmarkExt.AllDocNodeList.Item(doc.Name), CscDocNode)

            ' No node stored for the document means nothing is appended and False is returned,
            ' even though the result type matched.
            If Not docNodeElem Is Nothing Then
                If filteredNodeList Is Nothing Then
                    ReDim filteredNodeList(0)
                Else
                    ' Preserve keeps the nodes already collected; each call grows the array by
                    ' exactly one slot.
                    ReDim Preserve filteredNodeList(UBound(filteredNodeList, 1) + 1)
                End If
                filteredNodeList(UBound(filteredNodeList, 1)) = docNodeElem
                added = True
            End If

        End If

        Return added

    End Function

#Region "Benchmark Tab"
#Region "Main Form Events"

    ''' <summary>
    ''' The header button only acts when no benchmark is running; it resets the summary grid and
    ''' tells listeners to hide the selection list.
    ''' </summary>
    Private Sub GridSumColumnHeaderButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_gridSumColumnHeaderButton.HeaderButtonClicked
        If Not m_IsBenchmarkRunning Then
            RestoreSumGridToDefault(sender)
            RaiseEvent HideSelectionList()
        End If
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        ' The form is reset before the new run is started, so the reset never touches the state of
        ' the run it precedes.
        ResetForm()
        StartBenchmark()
    End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        ' Cancelling only raises the flag on the engine; nothing in this handler stops work
        ' directly.
        m_clsBenchmarkExt.CancelPerformBenchmark = True
    End Sub

    Private Sub dlgExtractionBenchmark_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SetDialogOnLoad()
    End Sub

    Private Sub dlgExtractionBenchmark_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        ' The dialog is hidden rather than disposed, then any running benchmark is flagged to
        ' stop, the dialog settings are saved and Hidden is raised for listeners.
        Me.Hide()
        m_clsBenchmarkExt.CancelPerformBenchmark = True
        SaveDialogRegSettings()
        RaiseEvent Hidden()
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        ExportBenchmark()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveBenchmark()
    End Sub

    Private Sub dlgExtractionBenchmark_Closing(ByVal sender As System.Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        ' Closing is always cancelled, so the form instance survives and can be shown again; the
        ' remaining steps repeat those of the Close button.
        Me.Hide()
        m_clsBenchmarkExt.CancelPerformBenchmark = True 'stop benchmark on event 'closing selected
        e.Cancel = True
        SaveDialogRegSettings()
        RaiseEvent Hidden()
    End Sub
#End Region

#Region "Fields And Sum Grid Events"
    ''' <summary>
    ''' Only a left-button release over a data cell or a row selector selects the test document;
    ''' releases over headers, empty space or other grid parts are ignored.
    ''' </summary>
    Private Sub GridFields_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridFields.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim objTargetElem As Infragistics.Win.UIElement
            Dim pt As System.Drawing.Point
            Dim rowSelector As RowSelectorUIElement = Nothing
            pt = New Point(e.X, e.Y)

            ' e.X and e.Y are relative to the grid, which is the coordinate space ElementFromPoint
            ' expects for the grid's own UI element.
            objTargetElem = CType(sender, UltraGrid).DisplayLayout.UIElement.ElementFromPoint(pt)
            If Not objTargetElem Is Nothing Then
                Dim cell As UltraGridCell = objTargetElem.GetContext(GetType(UltraGridCell))
                If Not cell Is Nothing Then
                    SelectTestDocument()
                Else
                    ' The element under the mouse may be a child of the row selector, so its
                    ' ancestors are searched rather than the element itself.
                    rowSelector = objTargetElem.GetAncestor(GetType(RowSelectorUIElement))
                    If Not rowSelector Is Nothing Then
                        SelectTestDocument()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub GridFields_BeforeColPosChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeColPosChangedEventArgs) Handles GridFields.BeforeColPosChanged
        CancelSwapFixedColumn(e)
    End Sub

    Private Sub GridFields_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles GridFields.InitializeLayout
        InitFieldsGrid(e)
        InitFieldsGridHeaderColors(sender, e)
    End Sub

    Private Sub GridFields_InitializeRow(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles GridFields.InitializeRow
        InitFieldsRow(e)
    End Sub

    Private Sub GridFields_MouseEnterElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles GridFields.MouseEnterElement
        DisplayGridTooltip(sender, e)
    End Sub

    Private Sub GridFields_MouseLeaveElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles GridFields.MouseLeaveElement
        HideGridTooltip(sender, e)
    End Sub

    Private Sub GridFields_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles GridFields.DoubleClickRow
        DisplayDocInViewer()
    End Sub

    Private Sub GridFields_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles GridFields.BeforeSortChange
        If e.SortedColumns.Count > 0 Then '0=available only if sort is applied to one column
            ApplyColumnCustomComparer(CType(sender, UltraGrid), e.SortedColumns(0))
        End If
    End Sub

    Private Sub GridFields_AfterSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles GridFields.AfterSortChange
        'Resize column on sort data modifications
        If GridFields.DisplayLayout.Bands(0).SortedColumns.Count > 0 Then
            ' Only the first sorted column is resized, and only over the rows currently visible.
            GridFields.DisplayLayout.Bands(0).SortedColumns(0).PerformAutoResize(PerformAutoSizeType.VisibleRows)
        End If
    End Sub

    Private Sub GridSum_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles GridSum.BeforeCellActivate
        ' While a run is in progress, cell activation in the summary grid is handed to
        ' DeactivateSelectedCell so the user cannot act on cells that are still being filled.
        If m_IsBenchmarkRunning Then
            DeactivateSelectedCell(e)
        End If
    End Sub

    Private Sub GridSum_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles GridSum.InitializeLayout
        InitSumGrid(e)
    End Sub

    Private Sub GridSum_InitializeRow(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles GridSum.InitializeRow
        InitSumRow(e)
    End Sub

    Private Sub GridSum_MouseEnterElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles GridSum.MouseEnterElement
        DisplayGridTooltip(sender, e)
    End Sub

    Private Sub GridSum_MouseLeaveElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles GridSum.MouseLeaveElement
        HideGridTooltip(sender, e)
    End Sub

    Private Sub GridSum_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles GridSum.ClickCellButton
        SetSummarySortMode(e)
    End Sub

    Private Sub GridSum_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridSum.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' A left-button release in the summary grid fills the selection list from the grid
            ' that raised the event.
            FillSelectionList(CType(sender, UltraGrid))
        End If
    End Sub

#End Region

#Region "Labels tooltips"

    ''' <summary>
    ''' One handler serves the caption label and its text label on both the Benchmark and Comparison
    ''' tabs; the tooltip body comes from the resource manager and the title is the label's current
    ''' text.
    ''' </summary>
    Private Sub LabelA_MouseHover(sender As Object, e As EventArgs) Handles BenchLabelA.MouseHover, BenchLabelAText.MouseHover, CompLabelA.MouseHover, CompLabelAText.MouseHover
        Dim lbl As UltraLabel = DirectCast(sender, UltraLabel)
        SetTooltip(lbl, lbl.Text, m_ResMgr.GetString("TruePositivesTooltip"))
    End Sub

    Private Sub LabelB_MouseHover(sender As Object, e As EventArgs) Handles BenchLabelB.MouseHover, BenchLabelBText.MouseHover, CompLabelB.MouseHover, CompLabelBText.MouseHover
        Dim lbl As UltraLabel = DirectCast(sender, UltraLabel)
        SetTooltip(lbl, lbl.Text, m_ResMgr.GetString("TrueNegativesTooltip"))
    End Sub

    Private Sub LabelC_MouseHover(sender As Object, e As EventArgs) Handles BenchLabelC.MouseHover, BenchLabelCText.MouseHover, CompLabelC.MouseHover, CompLabelCText.MouseHover
        Dim lbl As UltraLabel = DirectCast(sender, UltraLabel)
        SetTooltip(lbl, lbl.Text, m_ResMgr.GetString("FalseNegativesTooltip"))
    End Sub

    Private Sub LabelD_MouseHover(sender As Object, e As EventArgs) Handles BenchLabelD.MouseHover, BenchLabelDText.MouseHover, CompLabelD.MouseHover, CompLabelDText.MouseHover
        Dim lbl As UltraLabel = DirectCast(sender, UltraLabel)
        SetTooltip(lbl, lbl.Text, m_ResMgr.GetString("FalsePositivesTooltip"))
    End Sub

    ''' <summary>
    ''' Only the four Benchmark-tab text labels hide their tooltip on MouseLeave; the caption labels
    ''' and Comparison-tab labels have no MouseLeave handler here.
    ''' </summary>
    Private Sub Label_MouseLeave(sender As Object, e As EventArgs) Handles BenchLabelAText.MouseLeave, BenchLabelBText.MouseLeave, BenchLabelCText.MouseLeave, BenchLabelDText.MouseLeave
        Dim lbl As UltraLabel = DirectCast(sender, UltraLabel)
        HideTooltip(lbl)
    End Sub

    Private Sub TimerShowTooltip_Tick(sender As Object, e As EventArgs) Handles TimerShowTooltip.Tick
        ' The tick shows the tooltip for whatever control is stored in the timer's Tag; when Tag
        ' is Nothing the tick does nothing.
        If Not DirectCast(sender, System.Windows.Forms.Timer).Tag Is Nothing Then
            UltraToolTipManager.ShowToolTip(DirectCast(DirectCast(sender, System.Windows.Forms.Timer).Tag, System.Windows.Forms.Control))
        End If
    End Sub

#End Region


#Region "Class Events"
    ''' <summary>
    ''' Each new field column is added to both the fields grid and the summary grid, so the two
    ''' grids keep the same field columns.
    ''' </summary>
    Private Sub m_clsBenchmarkExt_AddGridsFieldColumn(ByVal colName As String) Handles m_clsBenchmarkExt.AddGridsFieldColumn
        AddGridFieldsColumn(colName)
        AddGridSumColumn(colName)
    End Sub

    Private Sub m_clsBenchmarkExt_CheckFileListValidity(ByVal currentDocIndex As Integer, ByRef isListValid As Boolean) Handles m_clsBenchmarkExt.CheckFileListValidity
        ' The answer goes back to the engine through the ByRef argument: with 5 document nodes,
        ' index 4 is valid and index 5 is not.
        isListValid = currentDocIndex < m_CtlFileLists.DocNodeCount
    End Sub

    Private Sub m_clsBenchmarkExt_RefreshFieldsGrid(ByVal currentDocIndex As Integer) Handles m_clsBenchmarkExt.RefreshFieldsGrid
        ' FireInitializeRow reruns InitializeRow for every row, so InitFieldsRow re-applies its
        ' formatting to the values the engine just updated.
        GridFields.Rows.Refresh(RefreshRow.FireInitializeRow)
        ' A full column resize runs only at documents 10, 20, 30 and so on, never at index 0, so
        ' it happens once per ten refreshes instead of on each one.
        If currentDocIndex > 0 AndAlso currentDocIndex Mod 10 = 0 Then
            PerformGridAutoResize(GridFields)
        End If
    End Sub

    Private Sub m_clsBenchmarkExt_RefreshSumGrid(ByVal currentDocIndex As Integer) Handles m_clsBenchmarkExt.RefreshSumGrid
        GridSum.Rows.Refresh(RefreshRow.FireInitializeRow)
        ' Same ten-document cadence as the fields grid.
        If currentDocIndex > 0 AndAlso currentDocIndex Mod 10 = 0 Then
            PerformGridAutoResize(GridSum)
        End If
    End Sub

    Private Sub m_clsBenchmarkExt_UpdateClassLabel(ByVal text As String) Handles m_clsBenchmarkExt.UpdateClassLabel
        lblClass.Text = text
    End Sub

    Private Sub m_clsBenchmarkExt_UpdateProgressBar(ByVal currentDocIndex As Integer) Handles m_clsBenchmarkExt.UpdateProgressBar
        ' The index is assigned directly, so it must lie between the progress bar's Minimum and
        ' Maximum; a WinForms ProgressBar throws ArgumentOutOfRangeException otherwise.
        ProgressBar.Value = currentDocIndex
    End Sub
    Private Sub m_clsBenchmarkExt_UpdateProgressLabel(ByVal text As String) Handles m_clsBenchmarkExt.UpdateProgressLabel
        lblProgress.Text = text
    End Sub

    ''' <summary>
    ''' A final resize of both grids covers the documents processed after the last multiple of ten,
    ''' which the per-refresh handlers skip.
    ''' </summary>
    Private Sub m_clsBenchmarkExt_BenchmarkFinished() Handles m_clsBenchmarkExt.BenchmarkFinished
        'Resize column on sort data modifications for benchmark tab
        PerformGridAutoResize(GridSum)  'sum grid
        PerformGridAutoResize(GridFields) 'fields grid
    End Sub
#End Region
#End Region


#Region "Comparison Tab"
#Region "Main Form events"
    ''' <summary>
    ''' The Comparison fields grid uses the same check as the Benchmark fields grid to keep its
    ''' fixed columns from being swapped.
    ''' </summary>
    Private Sub gridFieldsComp_BeforeColPosChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeColPosChangedEventArgs) Handles gridFieldsComp.BeforeColPosChanged
        CancelSwapFixedColumn(e)
    End Sub

    Private Sub gridFieldsComp_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles gridFieldsComp.InitializeLayout
        InitFieldsCompGrid(e)
    End Sub

    Private Sub gridFieldsCom_InitializeRow(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles gridFieldsComp.InitializeRow
        InitFieldsCompRow(e)
    End Sub


    ''' <summary>
    ''' The active row is deselected when the grid loses focus, so its selection highlight does not
    ''' stay on after the user leaves the grid.
    ''' </summary>
    Private Sub gridFieldsComp_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles gridFieldsComp.LostFocus
        If Not gridFieldsComp.ActiveRow Is Nothing Then
            gridFieldsComp.ActiveRow.Selected = False
        End If
    End Sub

    Private Sub gridFieldsComp_AfterSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles gridFieldsComp.AfterSortChange
        'Resize column on sort data modifications for comp tab
        If gridFieldsComp.DisplayLayout.Bands(0).SortedColumns.Count > 0 Then
            ' Only the first sorted column is resized, over visible rows, as on the Benchmark tab.
            gridFieldsComp.DisplayLayout.Bands(0).SortedColumns(0).PerformAutoResize(PerformAutoSizeType.VisibleRows)
        End If
    End Sub

    Private Sub gridSumComp_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles gridSumComp.InitializeLayout
        InitSumCompGrid(e)
    End Sub

    ''' <summary>
    ''' Any row that becomes active is cleared at once, so the summary comparison grid never keeps
    ''' an active row.
    ''' </summary>
    Private Sub gridSumComp_AfterRowActivate(ByVal sender As Object, ByVal e As EventArgs) Handles gridSumComp.AfterRowActivate
        If Not gridSumComp.ActiveRow Is Nothing Then
            gridSumComp.ActiveRow = Nothing
        End If
    End Sub

    Private Sub GridSumComp_InitializeRow(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles gridSumComp.InitializeRow
        InitSumCompRow(e)
    End Sub

    Private Sub gridComp_MouseEnterElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles gridSumComp.MouseEnterElement, gridFieldsComp.MouseEnterElement
        DisplayGridTooltip(sender, e)
    End Sub

    Private Sub gridComp_MouseLeaveElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles gridSumComp.MouseLeaveElement, gridFieldsComp.MouseLeaveElement
        HideGridTooltip(sender, e)
    End Sub


#End Region

#Region "Benchmark 1 group"
    ''' <summary>
    ''' Both benchmark combos share these two handlers: the master item's font is set with True just
    ''' before the list drops down and with False after it closes.
    ''' </summary>
    Private Sub cboSelectBenchmark_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSelectBenchmark1.AfterCloseUp, cboSelectBenchmark2.AfterCloseUp
        Dim comboControl As UltraComboEditor = DirectCast(sender, UltraComboEditor)
        m_commonBenchmarkClass.SetMasterComboItemFont(comboControl, DefaultableBoolean.[False])
    End Sub
    Private Sub cboSelectBenchmark_BeforeDropDown(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboSelectBenchmark1.BeforeDropDown, cboSelectBenchmark2.BeforeDropDown
        Dim comboControl As UltraComboEditor = DirectCast(sender, UltraComboEditor)
        m_commonBenchmarkClass.SetMasterComboItemFont(comboControl, DefaultableBoolean.[True])
    End Sub
    Private Sub cboSelectBenchmark1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSelectBenchmark1.SelectionChanged
        LoadBenchmark1()

    End Sub
    Private Sub cboSelectBenchmark2_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSelectBenchmark2.SelectionChanged
        LoadBenchmark2()
    End Sub

    Private Sub btnDeleteBenchmark1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteBenchmark1.Click
        DeleteBenchmark1()
    End Sub

    Private Sub btnDeleteBenchmark2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteBenchmark2.Click
        DeleteBenchmark2()
    End Sub

    Private Sub chkIsMasterBenchmark1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIsMasterBenchmark1.Click
        ' The checkbox is overwritten with the value SetNewMasterBenchmark returns, so it shows
        ' whatever that call decided rather than the raw click; the selected item's DataValue
        ' identifies the benchmark.
        chkIsMasterBenchmark1.Checked = m_commonBenchmarkClass.SetNewMasterBenchmark(chkIsMasterBenchmark1.Checked, cboSelectBenchmark1.SelectedItem.DataValue.ToString())
    End Sub

#End Region

#Region "SelectedTabChanged"
    Private Sub utcBenchmark_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles utcBenchmark.SelectedTabChanged
        ' Tab index 1 is the Comparison tab, where Save and Export are disabled; on returning to
        ' the Benchmark tab they are re-enabled only when an engine exists, its run was not
        ' cancelled and it holds at least one document, and otherwise they keep their previous
        ' state.
        If utcBenchmark.SelectedTab.Index = 1 Then
            InitComparisionTab()
            btnSave.Enabled = False
            btnExport.Enabled = False
        ElseIf Not m_clsBenchmarkExt Is Nothing AndAlso Not m_clsBenchmarkExt.CancelPerformBenchmark AndAlso m_clsBenchmarkExt.BenchmarkDocuments.Count > 0 Then
            btnSave.Enabled = True
            btnExport.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Both combos are refilled, then combo 1 selects the master benchmark when one is found,
    ''' falling back to index 1; combo 2 always goes to index 1. Index 0 is treated throughout as
    ''' "no benchmark", since every load and grid reload counts only SelectedIndex &gt; 0 as a
    ''' selection.
    ''' </summary>
    Private Sub InitComparisionTab()
        m_commonBenchmarkClass.LoadBenchmarksCombo(cboSelectBenchmark1)
        m_commonBenchmarkClass.LoadBenchmarksCombo(cboSelectBenchmark2)
        Dim SelItem As Infragistics.Win.ValueListItem = m_commonBenchmarkClass.GetMasterBenchmarkValueItem(cboSelectBenchmark1)
        If Not SelItem Is Nothing Then
            cboSelectBenchmark1.SelectedItem = SelItem
        Else
            cboSelectBenchmark1.SelectedIndex = 1
        End If
        cboSelectBenchmark2.SelectedIndex = 1
    End Sub
#End Region

#Region "Benchmark 1 methods"
    ''' <summary>
    ''' A new clsBenchmarkExtraction replaces the previous one on every call, so data from an
    ''' earlier selection is never kept; if LoadXML fails, m_Benchmark1 stays that empty object.
    ''' After the selected, empty or failed case, the selected items are removed across the two
    ''' combos and the comparison grids are rebuilt.
    ''' </summary>
    Private Sub LoadBenchmark1()
        If Not m_commonBenchmarkClass.ReloadComboInProgress Then
            m_Benchmark1 = New clsBenchmarkExtraction()
            If cboSelectBenchmark1.SelectedIndex > 0 Then
                Dim selItem As Infragistics.Win.ValueListItem = cboSelectBenchmark1.SelectedItem
                Dim benchmarkValue As String = selItem.DataValue.ToString()
                Try
                    m_Benchmark1.LoadXML(benchmarkValue)
                    SetBenchmark1Controls()
                Catch ex As Exception
                    m_commonBenchmarkClass.ReloadCombo(cboSelectBenchmark1)
                    m_commonBenchmarkClass.ReloadCombo(cboSelectBenchmark2)
                    SetBenchmark1ControlsOnCboError()
                    If cboSelectBenchmark2.SelectedIndex <= 0 Then
                        SetBenchmark2ControlsToDefault()
                    End If
                    MessageBox.Show(m_ResMgr.GetString("Message_ErrorLoadingBenchmark"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Else
                ' With no benchmark selected, the group is reset and the other combo is reloaded
                ' before the two combos are reconciled below.
                SetBenchmark1ControlsToDefault()
                m_commonBenchmarkClass.ReloadCombo(cboSelectBenchmark2)
            End If
            m_commonBenchmarkClass.RemoveSelItemsFromCombos(cboSelectBenchmark1, cboSelectBenchmark2)
            ReloadComparisonGrids()
        End If
    End Sub

    ''' <summary>
    ''' A result of 2 from DeleteBenchmark leaves everything unchanged; any other result reloads
    ''' combo 1 and its benchmark, and a result of 0 also reloads benchmark 2.
    ''' </summary>
    Public Sub DeleteBenchmark1()
        Dim result As Integer = m_commonBenchmarkClass.DeleteBenchmark(cboSelectBenchmark1)
        If Not result.Equals(2) Then
            m_commonBenchmarkClass.LoadBenchmarksCombo(cboSelectBenchmark1)
            LoadBenchmark1()
            cboSelectBenchmark1.Focus()
            If result = 0 Then
                LoadBenchmark2()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The group-1 reset also unchecks and disables the master checkbox, which group 2 does not
    ''' have.
    ''' </summary>
    Private Sub SetBenchmark1ControlsToDefault()
        txtDateBenchmark1.Text = String.Empty
        txtCommentBenchmark1.Text = String.Empty
        chkIsMasterBenchmark1.Checked = False
        btnDeleteBenchmark1.Enabled = False
        chkIsMasterBenchmark1.Enabled = False
    End Sub

    Private Sub SetBenchmark1Controls()
        txtDateBenchmark1.Text = m_Benchmark1.CreatedDate
        txtCommentBenchmark1.Text = m_Benchmark1.Comment
        chkIsMasterBenchmark1.Checked = m_Benchmark1.IsMaster
        btnDeleteBenchmark1.Enabled = True
        ' The master checkbox can be changed only while a real entry, index above 0, is selected.
        chkIsMasterBenchmark1.Enabled = cboSelectBenchmark1.SelectedIndex > 0
    End Sub

    Private Sub SetBenchmark1ControlsOnCboError()
        txtDateBenchmark1.Text = String.Empty
        txtCommentBenchmark1.Text = String.Empty
        ' After a failed load the Delete button stays enabled when a real entry is still selected,
        ' which lets the user remove the entry that could not be loaded.
        btnDeleteBenchmark1.Enabled = cboSelectBenchmark1.SelectedIndex > 0
        chkIsMasterBenchmark1.Enabled = False
    End Sub
#End Region

#Region "Benchmark 2 group"
    ''' <summary>
    ''' Mirrors LoadBenchmark1 with the roles swapped: on failure combo 2 is reloaded first, and
    ''' combo 2 is passed first to RemoveSelItemsFromCombos. Group 2 has no master checkbox to
    ''' update.
    ''' </summary>
    Private Sub LoadBenchmark2()
        If Not m_commonBenchmarkClass.ReloadComboInProgress Then
            m_Benchmark2 = New clsBenchmarkExtraction()
            If cboSelectBenchmark2.SelectedIndex > 0 Then
                Dim selItem As Infragistics.Win.ValueListItem = cboSelectBenchmark2.SelectedItem
                Dim benchmarkValue As String = selItem.DataValue.ToString()
                Try
                    m_Benchmark2.LoadXML(benchmarkValue)
                    SetBenchmark2Controls()
                Catch ex As Exception
                    m_commonBenchmarkClass.ReloadCombo(cboSelectBenchmark2)
                    m_commonBenchmarkClass.ReloadCombo(cboSelectBenchmark1)
                    SetBenchmark2ControlsOnCboError()
                    If cboSelectBenchmark1.SelectedIndex <= 0 Then
                        SetBenchmark1ControlsToDefault()
                    End If
                    MessageBox.Show(m_ResMgr.GetString("Message_ErrorLoadingBenchmark"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Else
                SetBenchmark2ControlsToDefault()
                m_commonBenchmarkClass.ReloadCombo(cboSelectBenchmark1)
            End If
            m_commonBenchmarkClass.RemoveSelItemsFromCombos(cboSelectBenchmark2, cboSelectBenchmark1)
            ReloadComparisonGrids()
        End If
    End Sub

    Public Sub DeleteBenchmark2()
        Dim result As Integer = m_commonBenchmarkClass.DeleteBenchmark(cboSelectBenchmark2)
        ' A result of 2 leaves everything unchanged; a result of 0 also reloads benchmark 1,
        ' mirroring DeleteBenchmark1.
        If Not result.Equals(2) Then
            m_commonBenchmarkClass.LoadBenchmarksCombo(cboSelectBenchmark2)
            LoadBenchmark2()
            cboSelectBenchmark2.Focus()
            If result = 0 Then
                LoadBenchmark1()
            End If
        End If
    End Sub

    Private Sub SetBenchmark2ControlsToDefault()
        txtDateBenchmark2.Text = String.Empty
        txtCommentBenchmark2.Text = String.Empty
        btnDeleteBenchmark2.Enabled = False
    End Sub

    Private Sub SetBenchmark2Controls()
        txtDateBenchmark2.Text = m_Benchmark2.CreatedDate
        txtCommentBenchmark2.Text = m_Benchmark2.Comment
        btnDeleteBenchmark2.Enabled = True
    End Sub

    Private Sub SetBenchmark2ControlsOnCboError()
        txtDateBenchmark2.Text = String.Empty
        txtCommentBenchmark2.Text = String.Empty
        btnDeleteBenchmark2.Enabled = cboSelectBenchmark2.SelectedIndex > 0
    End Sub

#End Region

#Region "Comparison grids"
    ''' <summary>
    ''' Colours a summary percentage cell by the change from benchmark 1 to benchmark 2, diff =
    ''' value2 - value1. For true positives, 80 to 75 gives diff -5 and light red, while any rise is
    ''' light green; for false positives the colours are reversed, so 10 to 12 gives diff 2 and
    ''' light red. Equal values and all other result types leave the cell's colour as it is.
    ''' </summary>
    Private Sub SetCompGridPercentageCellColor(ByVal cell As UltraGridCell, ByVal value1 As Single, ByVal value2 As Single, ByVal extractionStatus As clsBenchmarkExtraction.ResultType)
        Dim diff As Single = value2 - value1
        ' Exact Single equality is used, so even a tiny difference counts as a change and gets
        ' coloured.
        If Not value1.Equals(value2) Then
            If extractionStatus = clsBenchmarkExtraction.ResultType.ResultTruePositives Then
                If diff < 0 Then
                    cell.Appearance.BackColor = m_LightRed
                Else
                    cell.Appearance.BackColor = m_LightGreen
                End If
            ElseIf extractionStatus = clsBenchmarkExtraction.ResultType.ResultFalsePositives Then
                If diff < 0 Then
                    cell.Appearance.BackColor = m_LightGreen
                Else
                    cell.Appearance.BackColor = m_LightRed
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Colours a field cell green when benchmark 2 gained a true positive or dropped benchmark 1's
    ''' false positive, and red when benchmark 2 gained a false positive or lost benchmark 1's true
    ''' positive. For example, FalseNegatives in 1 and TruePositives in 2 gives green, while
    ''' TruePositives in 1 and FalsePositives in 2 gives red. The same result type on both sides
    ''' leaves the colour unchanged.
    ''' </summary>
    Private Sub SetCompGridFieldCellColor(ByVal cell As UltraGridCell, ByVal benchmark1Field As clsBenchmarkExtraction.BenchmarkDocument.DocumentField, ByVal benchmark2Field As clsBenchmarkExtraction.BenchmarkDocument.DocumentField)
        If (benchmark2Field.ResType = clsBenchmarkExtraction.ResultType.ResultTruePositives And Not benchmark1Field.ResType = clsBenchmarkExtraction.ResultType.ResultTruePositives) OrElse _
           (benchmark1Field.ResType = clsBenchmarkExtraction.ResultType.ResultFalsePositives And Not benchmark2Field.ResType = clsBenchmarkExtraction.ResultType.ResultFalsePositives) Then
            cell.Appearance.BackColor = m_LightGreen
        ElseIf (benchmark2Field.ResType = clsBenchmarkExtraction.ResultType.ResultFalsePositives And Not benchmark1Field.ResType = clsBenchmarkExtraction.ResultType.ResultFalsePositives) OrElse _
               (benchmark1Field.ResType = clsBenchmarkExtraction.ResultType.ResultTruePositives And Not benchmark2Field.ResType = clsBenchmarkExtraction.ResultType.ResultTruePositives) Then
            cell.Appearance.BackColor = m_LightRed
        End If
    End Sub

    ''' <summary>
    ''' With both combos on a real entry the grids show a side-by-side comparison; with only one
    ''' selected they show that benchmark alone; with neither they are unbound.
    ''' </summary>
    Private Sub ReloadComparisonGrids()
        If cboSelectBenchmark1.SelectedIndex > 0 AndAlso cboSelectBenchmark2.SelectedIndex > 0 Then
            GridSumCompDataSource = clsBenchmarkExtraction.GetSumCompGridDt(m_Benchmark1, m_Benchmark2)
            GridFieldsCompDataSource = clsBenchmarkExtraction.GetFieldsCompGridDt(m_Benchmark1, m_Benchmark2)
        ElseIf cboSelectBenchmark1.SelectedIndex > 0 Then
            GridSumCompDataSource = clsBenchmarkExtraction.GetSumCompGridDtBySpecificBenchmark(m_Benchmark1)
            GridFieldsCompDataSource = clsBenchmarkExtraction.GetFieldsCompGridDtBySpecificBenchmark(m_Benchmark1)
        ElseIf cboSelectBenchmark2.SelectedIndex > 0 Then
            GridSumCompDataSource = clsBenchmarkExtraction.GetSumCompGridDtBySpecificBenchmark(m_Benchmark2)
            GridFieldsCompDataSource = clsBenchmarkExtraction.GetFieldsCompGridDtBySpecificBenchmark(m_Benchmark2)
        Else
            GridSumCompDataSource = Nothing
            GridFieldsCompDataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Clears the init flag so InitSumCompGrid runs again for the new data. Setting DataSource to
    ''' Nothing first forces a full rebind even when the same object is assigned again, and the
    ''' layout is suspended while the grid rebinds.
    ''' </summary>
    Private WriteOnly Property GridSumCompDataSource() As Object
        Set(ByVal value As Object)
            m_bInitializedSumCompGrid = False
            gridSumComp.SuspendLayout()
            gridSumComp.DataSource = Nothing
            gridSumComp.DataSource = value
            gridSumComp.DataBind()
            gridSumComp.ResumeLayout()
        End Set
    End Property

    ''' <summary>
    ''' The flag, cleared by GridSumCompDataSource and set at the end here, makes this layout setup
    ''' run only once for each data source assigned.
    ''' </summary>
    Private Sub InitSumCompGrid(ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
        If m_bInitializedSumCompGrid Then
            Return
        End If

        ' Fixed headers let columns 0 and 1 stay in place while the other columns scroll
        ' horizontally.
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.AllowUpdate = DefaultableBoolean.[False]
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
        e.Layout.Override.CellAppearance.Cursor = Cursors.Hand

        ' Column 0 becomes a narrow, fixed, captionless column 19 pixels wide.
        Dim col As UltraGridColumn = e.Layout.Bands(0).Columns(0)
        col.Header.Caption = String.Empty
        col.Width = 19
        col.CellClickAction = CellClickAction.CellSelect
        col.Header.Fixed = True

        ' Column 1 is the fixed "compare all fields" column and is drawn with the shared
        ' FormatFieldCellsEditor.
        col = e.Layout.Bands(0).Columns(1)
        col.Header.Caption = m_ResMgr.GetString("CompareAllFields")
        col.Header.ToolTipText = m_ResMgr.GetString("CompareAllFieldsTooltip")
        col.Header.Appearance.TextTrimming = CType(8, TextTrimming)
        col.CellDisplayStyle = CellDisplayStyle.FullEditorDisplay
        col.EditorControl = FormatFieldCellsEditor
        col.Header.Fixed = True

        ' Column 0 is skipped, so it keeps its fixed width; column 1 gets the editor again but
        ' keeps its own tooltip, because only columns from index 2 on get the per-field summary
        ' tooltip. Every column from index 1 on is resized to its visible rows.
        For Each col In e.Layout.Bands(0).Columns
            If col.Index > 0 Then
                col.CellDisplayStyle = CellDisplayStyle.FullEditorDisplay
                col.EditorControl = FormatFieldCellsEditor
                If col.Index > 1 Then
                    col.Header.ToolTipText = m_ResMgr.GetString("CompareFieldSummaryTooltip")
                End If
                col.PerformAutoResize(PerformAutoSizeType.VisibleRows)
            End If
        Next

        m_bInitializedSumCompGrid = True
    End Sub
#End Region
#End Region

End Class
