' Drives two Infragistics grids on the benchmark dialog that show the results of two extraction
' benchmarks, m_Benchmark1 and m_Benchmark2, side by side. The summary grid's row handler labels
' each row and then hands each data cell to SetSumCompGridCell. That routine looks up both
' benchmarks' summaries by result type, passes the two percentages to
' SetCompGridPercentageCellColor and builds a tooltip from them. The fields grid's column setup
' runs once per binding: setting GridFieldsCompDataSource clears m_bInitializedFieldsCompGrid so
' InitFieldsCompGrid runs its setup again, and its row handler sends every cell to
' SetFieldsCompGridCell, which matches documents by the text of the row's first cell. Both cell
' routines return without changes until both benchmarks are set.
Option Explicit On
Option Strict On

Imports System.Data
Imports System.IO
Imports System.Math
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports System.Text

Partial Friend Class dlgExtractionBenchmark
    Inherits System.Windows.Forms.Form

#Region "Member Variables"
    Private Const tabComparisonCONTEXTID As Integer = 59

    'Flags for the conditions required before we can run
    Private m_bInitializedFieldsCompGrid As Boolean

    Private m_currectBenchmarkOption As clsBenchmarkCommon.BenchmarkType
    'the benchmarks to be compared
    Private m_Benchmark1 As clsBenchmarkExtraction
    ''' <summary>
    ''' Both benchmarks must be set before any comparison cell is filled. In the fields grid, the
    ''' file name tooltip and the original text come from this second benchmark.
    ''' </summary>
    Private m_Benchmark2 As clsBenchmarkExtraction

    Public Delegate Sub DisplayDocumentViewerEventHandler(ByVal DocIndex As Integer)
    Public Delegate Sub DisplaySelectionListEventHandler()
    Public Delegate Sub DocumentSelectedEventHandler(ByVal DocIndex As Integer)
    Public Delegate Sub HiddenEventHandler()
    Public Delegate Sub HideSelectionListEventHandler()

    ''' <summary>
    ''' Captions for the summary grid's row headers. InitSumCompRow gives rows 0 to 3 the captions A
    ''' to D by index and hides row 4, so E is never shown. The fields grid's columns A to D reuse
    ''' the same names as header captions.
    ''' </summary>
    Private Enum SummaryRow
        A = 0
        B = 1
        C = 2
        D = 3
        E = 4
    End Enum

#End Region

    ''' <summary>
    ''' Matches the literal column indexes SetSumCompGridCell checks. Column 0 holds the row
    ''' captions, column 1 the all-fields percentage, and each higher column a single field named by
    ''' its header caption.
    ''' </summary>
    Friend Enum SummaryColumns
        ExtractionStatus = 0
        AllFields = 1
    End Enum

    ''' <summary>
    ''' Fixed positions of the first six columns of the fields grid. Every column after D is a
    ''' per-field column, found by its header caption.
    ''' </summary>
    Friend Enum FieldsColumns
        FileName = 0
        DocClass = 1
        A = 2
        B = 3
        C = 4
        D = 5
    End Enum

#Region "Panel Events"

#Region "SummaryComp Panel"

    Private Sub InitSumCompRow(ByVal e As InitializeRowEventArgs)
        Dim cell As UltraGridCell

        ' Rows with no bound list object are left untouched.
        If e.Row.ListObject Is Nothing Then Exit Sub

        e.Row.Cells(0).Appearance.FontData.Bold = DefaultableBoolean.True
        e.Row.Cells(0).Appearance.ForeColor = Color.White
        ' RGB packs red into the low byte, which is the Win32 color order, so
        ' ColorTranslator.FromWin32 is needed to turn it into a Color. The caption cell shades
        ' vertically from the lighter to the darker blue.
        e.Row.Cells(0).Appearance.BackColor = ColorTranslator.FromWin32(RGB(89, 135, 214))
        e.Row.Cells(0).Appearance.BackColor2 = ColorTranslator.FromWin32(RGB(7, 59, 150))
        e.Row.Cells(0).Appearance.BackGradientStyle = GradientStyle.Vertical

        ' The caption is chosen by row position and overwrites whatever value is bound in column
        ' 0, so the data source must supply its rows in this order.
        If e.Row.Index = 0 Then
            e.Row.Cells(0).Value = SummaryRow.A.ToString
            e.Row.Cells(0).ToolTipText = m_ResMgr.GetString("CompareTruePositivesSummaryTooltip")
        ElseIf e.Row.Index = 1 Then
            e.Row.Cells(0).Value = SummaryRow.B.ToString
            e.Row.Cells(0).ToolTipText = m_ResMgr.GetString("CompareTrueNegativesSummaryTooltip")
        ElseIf e.Row.Index = 2 Then
            e.Row.Cells(0).Value = SummaryRow.C.ToString
            e.Row.Cells(0).ToolTipText = m_ResMgr.GetString("CompareFalseNegativesSummaryTooltip")
        ElseIf e.Row.Index = 3 Then
            e.Row.Cells(0).Value = SummaryRow.D.ToString
            e.Row.Cells(0).ToolTipText = m_ResMgr.GetString("CompareFalsePositivesSummaryTooltip")
        ElseIf e.Row.Index = 4 Then
            ' Row 4 gets no caption and is hidden, but the loop below still processes its cells.
            e.Row.Hidden = True
        End If

        ' Column 0 holds the caption, so only data columns are compared.
        For Each cell In e.Row.Cells
            If cell.Column.Index > 0 Then SetSumCompGridCell(cell)
        Next

    End Sub

    Private Sub SetSumCompGridCell(ByVal cell As UltraGridCell)

        If m_Benchmark1 Is Nothing Or m_Benchmark2 Is Nothing Then Exit Sub

        Dim summary1 As clsBenchmarkExtraction.BenchmarkSummary = Nothing
        Dim summary2 As clsBenchmarkExtraction.BenchmarkSummary = Nothing
        Dim field1 As clsBenchmarkExtraction.BenchmarkSummary.SummaryField = Nothing
        Dim field2 As clsBenchmarkExtraction.BenchmarkSummary.SummaryField = Nothing
        Dim Row As String = String.Empty, Column As String = String.Empty
        Dim resType As clsBenchmarkExtraction.ResultType = clsBenchmarkExtraction.ResultType.ResultNotExist

        ' DBNull cells get no color and no tooltip.
        If Not cell.Value Is DBNull.Value Then
            ' The row index is read as a ResultType value, and that member's name is the summary
            ' key. The summary rows must therefore follow ResultType's numeric order. If an index
            ' has no named member, ToString returns the number as text.
            resType = CType(cell.Row.Index, clsBenchmarkExtraction.ResultType)
            Row = resType.ToString

            summary1 = m_Benchmark1.GetSummary(Row)
            summary2 = m_Benchmark2.GetSummary(Row)

            If (Not summary1 Is Nothing) AndAlso (Not summary2 Is Nothing) Then
                If cell.Column.Index = 1 Then
                    'All fields column

                    SetCompGridPercentageCellColor(cell, summary1.AllPercentage, summary2.AllPercentage, resType)
                    ' The "0.00%" format multiplies by 100, so 0.8534 shows as "85.34%".
                    ' Environment.NewLine is passed as argument {1}, so the resource template
                    ' decides where the line break falls between the first and second benchmark.
                    cell.ToolTipText = String.Format(m_ResMgr.GetString("CompareCellToolTip"), _
                                                     summary1.AllPercentage.ToString("0.00%"), Environment.NewLine, summary2.AllPercentage.ToString("0.00%"))

                ElseIf cell.Column.Index > 1 Then
                    'else the field column
                    Column = cell.Column.Header.Caption

                    ' Fields are found by header caption, so captions must equal the field names
                    ' the summaries use. If either benchmark lacks the field, the cell keeps no
                    ' color and no tooltip.
                    field1 = summary1.GetField(Column)
                    field2 = summary2.GetField(Column)

                    If Not field1 Is Nothing AndAlso Not field2 Is Nothing Then
                        SetCompGridPercentageCellColor(cell, field1.Percentage, field2.Percentage, resType)
                        cell.ToolTipText = String.Format(m_ResMgr.GetString("CompareCellToolTip"), _
                                                         field1.Percentage.ToString("0.00%"), Environment.NewLine, field2.Percentage.ToString("0.00%"))
                    End If

                End If
            End If
        End If

    End Sub

#End Region

#Region "FieldsComp panel"

    Private WriteOnly Property GridFieldsCompDataSource() As Object
        Set(ByVal Value As Object)
            ' Clearing the flag lets the InitializeLayout raised by the rebind below run
            ' InitFieldsCompGrid's column setup again for the new columns.
            m_bInitializedFieldsCompGrid = False
            gridFieldsComp.SuspendLayout()

            ' Setting the source to Nothing first forces a full rebind even when the same object
            ' is assigned again.
            gridFieldsComp.DataSource = Nothing
            gridFieldsComp.DataSource = Value
            gridFieldsComp.DataBind()
            gridFieldsComp.ResumeLayout()
        End Set
    End Property

    Private Sub InitFieldsCompGrid(ByVal e As InitializeLayoutEventArgs)
        ' Layout events after the first one for a binding are ignored, so column settings made by
        ' the user are not reset.
        If m_bInitializedFieldsCompGrid Then
            Exit Sub
        End If

        With e.Layout.Override
            ' The grid is read-only; a click selects the whole row while all selection types are
            ' switched off.
            .AllowUpdate = DefaultableBoolean.False
            .CellClickAction = CellClickAction.RowSelect
            .WrapHeaderText = DefaultableBoolean.True

            'Set Grid different props:
            e.Layout.AutoFitStyle = AutoFitStyle.None
            ' The file name, class and A to D columns get fixed headers, so they stay in view
            ' while the per-field columns scroll sideways.
            e.Layout.UseFixedHeaders = True
            e.Layout.Bands(0).Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

            .SelectTypeCol = SelectType.None
            .SelectTypeRow = SelectType.None
            .SelectTypeCell = SelectType.None

            .TipStyleCell = TipStyle.Show
            .TipStyleHeader = TipStyle.Show

            e.Layout.Appearance.BorderColor = Color.Black
            e.Layout.Appearance.BorderColor2 = Color.Black
            e.Layout.Appearance.BorderColor3DBase = Color.Black

            .RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
        End With

        '###################################################
        'Set column props
        '###################################################
        Dim col As UltraGridColumn

        'Col 1: File Name
        col = e.Layout.Bands(0).Columns(CInt(FieldsColumns.FileName))
        With col
            .Header.Caption = m_ResMgr.GetString("CompareFilename")
            .Header.ToolTipText = m_ResMgr.GetString("CompareFilenameToolTip")
            .Header.Appearance.TextTrimming = TextTrimming.EllipsisPath
            ' The per-column loop below auto-resizes every column, this one included, so this
            ' width only holds until then.
            .Width = 80
            .Header.Fixed = True
        End With

        'Col 2: Document Class
        col = e.Layout.Bands(0).Columns(CInt(FieldsColumns.DocClass))
        With col
            .Header.Caption = m_ResMgr.GetString("CompareBenchmarkClass")
            .Header.Appearance.TextTrimming = TextTrimming.EllipsisPath
            .Width = 80
            .Header.Fixed = True
            .Header.ToolTipText = m_ResMgr.GetString("CompareClassToolTip")
            ' In the selected-class-only benchmark mode the class column is hidden.
            If m_currectBenchmarkOption = clsBenchmarkCommon.BenchmarkType.ExtractionOnlySelectedClass Then
                .Hidden = True
            End If

            .CellDisplayStyle = CellDisplayStyle.FormattedText
            .EditorControl = FormatFieldCellsEditor
        End With

        'Col 3: A (TruePositives)
        col = e.Layout.Bands(0).Columns(CInt(FieldsColumns.A))
        With col
            .Header.Caption = SummaryRow.A.ToString
            .Header.Appearance.TextTrimming = TextTrimming.EllipsisPath
            .Header.Fixed = True
            .Header.ToolTipText = m_ResMgr.GetString("CompareTruePositivesPerDocTooltip")
        End With

        'Col 4: B (TrueNegatives)
        col = e.Layout.Bands(0).Columns(CInt(FieldsColumns.B))
        With col
            .Header.Caption = SummaryRow.B.ToString
            .Header.Appearance.TextTrimming = TextTrimming.EllipsisPath
            .Header.Fixed = True
            .Header.ToolTipText = m_ResMgr.GetString("CompareTrueNegativesPerDocTooltip")
        End With

        'Col 5: C (FalseNegatives)
        col = e.Layout.Bands(0).Columns(CInt(FieldsColumns.C))
        With col
            .Header.Caption = SummaryRow.C.ToString
            .Header.Appearance.TextTrimming = TextTrimming.EllipsisPath
            .Header.Fixed = True
            .Header.ToolTipText = m_ResMgr.GetString("CompareFalseNegativesPerDocTooltip")
        End With

        'Col 6: D (FalsePositives)
        col = e.Layout.Bands(0).Columns(CInt(FieldsColumns.D))
        With col
            .Header.Caption = SummaryRow.D.ToString
            .Header.Appearance.TextTrimming = TextTrimming.EllipsisPath
            .Header.Fixed = True
            .Header.ToolTipText = m_ResMgr.GetString("CompareFalsePositivesPerDocTooltip")
        End With

        Call SetFieldsColumnSeparators(gridFieldsComp)

        'All remaining columns are specific field cols
        '------------------------------------------------------------------

        For Each col In e.Layout.Bands(0).Columns
            ' Every column from A onward, A to D included, uses the formatted-text editor.
            If col.Index > CInt(FieldsColumns.DocClass) Then
                col.CellDisplayStyle = CellDisplayStyle.FormattedText
                col.EditorControl = FormatFieldCellsEditor
                ' Only the per-field columns get the generic header tooltip, so A to D keep the
                ' tooltips set above.
                If col.Index > CInt(FieldsColumns.D) Then
                    col.Header.ToolTipText = m_ResMgr.GetString("CompareHeaderToolTip")
                End If
            End If

            ' Widths are fitted to the rows visible at layout time only.
            col.PerformAutoResize(PerformAutoSizeType.VisibleRows)
        Next
        ' The flag is set only after every column is configured. The data source setter clears it
        ' again.
        m_bInitializedFieldsCompGrid = True
    End Sub

    Private Sub InitFieldsCompRow(ByVal e As InitializeRowEventArgs)
        Dim cell As UltraGridCell

        If e.Row.ListObject Is Nothing Then Exit Sub

        'Need to check the content of each cell and  set it's background accordingly
        '(cell.value may depend on content of other cell(s) in the same Row).
        '----------------------------------------------------------------------
        For Each cell In e.Row.Cells
            ' Every cell is passed, including FileName and DocClass, because each column gets its
            ' own tooltip.
            SetFieldsCompGridCell(cell)
        Next

    End Sub

    Private Sub SetFieldsCompGridCell(ByVal cell As UltraGridCell)

        If m_Benchmark1 Is Nothing Or m_Benchmark2 Is Nothing Then Exit Sub

        Dim doc1 As clsBenchmarkExtraction.BenchmarkDocument = Nothing
        Dim doc2 As clsBenchmarkExtraction.BenchmarkDocument = Nothing
        Dim field1 As clsBenchmarkExtraction.BenchmarkDocument.DocumentField = Nothing
        Dim field2 As clsBenchmarkExtraction.BenchmarkDocument.DocumentField = Nothing
        Dim Row As String = String.Empty, Column As String = String.Empty

        If Not cell.Value Is DBNull.Value Then
            ' The document key is the text of the row's first cell, read through gridFieldsComp by
            ' row index. This therefore applies to that grid's top-level rows.
            Row = gridFieldsComp.Rows(cell.Row.Index).Cells(0).Text

            ' A row whose file name is missing from either benchmark gets no tooltips or colors.
            doc1 = m_Benchmark1.GetDocument(Row)
            doc2 = m_Benchmark2.GetDocument(Row)

            If (Not doc1 Is Nothing) AndAlso (Not doc2 Is Nothing) Then
                Select Case CType(cell.Column.Index, FieldsColumns)
                    Case FieldsColumns.FileName
                        ' The file name tooltip shows the second benchmark's document name.
                        cell.ToolTipText = doc2.Name

                    Case FieldsColumns.DocClass
                        cell.ToolTipText = String.Format(m_ResMgr.GetString("CompareCellToolTip"), _
                                                         doc1.className, Environment.NewLine, doc2.className)

                    Case FieldsColumns.A
                        'Fields Tp column
                        SetCompGridPercentageCellColor(cell, doc1.TruePositives, doc2.TruePositives, clsBenchmarkExtraction.ResultType.ResultTruePositives)
                        cell.ToolTipText = String.Format(m_ResMgr.GetString("CompareCellToolTip"), _
                                                         doc1.TruePositives.ToString("0.00%"), Environment.NewLine, doc2.TruePositives.ToString("0.00%"))

                    Case FieldsColumns.B
                        'Fields Tn column
                        SetCompGridPercentageCellColor(cell, doc1.TrueNegatives, doc2.TrueNegatives, clsBenchmarkExtraction.ResultType.ResultTrueNegatives)
                        cell.ToolTipText = String.Format(m_ResMgr.GetString("CompareCellToolTip"), _
                                                         doc1.TrueNegatives.ToString("0.00%"), Environment.NewLine, doc2.TrueNegatives.ToString("0.00%"))

                    Case FieldsColumns.C
                        'Fields Fn column
                        SetCompGridPercentageCellColor(cell, doc1.FalseNegatives, doc2.FalseNegatives, clsBenchmarkExtraction.ResultType.ResultFalseNegatives)
                        cell.ToolTipText = String.Format(m_ResMgr.GetString("CompareCellToolTip"), _
                                                         doc1.FalseNegatives.ToString("0.00%"), Environment.NewLine, doc2.FalseNegatives.ToString("0.00%"))

                    Case FieldsColumns.D
                        'fields Fp column
                        SetCompGridPercentageCellColor(cell, doc1.FalsePositives, doc2.FalsePositives, clsBenchmarkExtraction.ResultType.ResultFalsePositives)
                        cell.ToolTipText = String.Format(m_ResMgr.GetString("CompareCellToolTip"), _
                                                         doc1.FalsePositives.ToString("0.00%"), Environment.NewLine, doc2.FalsePositives.ToString("0.00%"))
                    Case Else
                        ' Any index past D is a field column keyed by its header caption.
                        If cell.Column.Index > CInt(FieldsColumns.D) Then
                            'else we are on a Field column
                            Column = cell.Column.Header.Caption

                            field1 = doc1.GetField(Column)
                            field2 = doc2.GetField(Column)

                            If Not field1 Is Nothing AndAlso Not field2 Is Nothing Then
                                ' Empty texts are shown as EMPTY_VALUE_SIGN. The original text is
                                ' taken from the second benchmark only.
                                Dim orgText1 As String = CStr(IIf(field2.OriginalText.Length > 0, field2.OriginalText, clsBenchmarkExtraction.EMPTY_VALUE_SIGN))
                                Dim extractedText1 As String = CStr(IIf(field2.ExtractedText.Length > 0, field2.ExtractedText, clsBenchmarkExtraction.EMPTY_VALUE_SIGN))
                                Dim extractedText2 As String = CStr(IIf(field1.ExtractedText.Length > 0, field1.ExtractedText, clsBenchmarkExtraction.EMPTY_VALUE_SIGN))

                                SetCompGridFieldCellColor(cell, field1, field2)
                                ' Template arguments are: {0} original text, {1} line break, {2}
                                ' first benchmark's extracted text, {3} second's extracted text,
                                ' {4} and {5} the two result descriptions.
                                cell.ToolTipText = String.Format(m_ResMgr.GetString("CompareFieldsCellToolTip"), orgText1, _
                                                                 Environment.NewLine, extractedText2, extractedText1, GetResTypeDescription(field1.ResType), GetResTypeDescription(field2.ResType))
                            End If
                        End If
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns the four true/false result types into localized labels for field tooltips. Any other
    ''' value, such as ResultNotExist, gives an empty string.
    ''' </summary>
    Private Function GetResTypeDescription(ByVal resType As clsBenchmarkExtraction.ResultType) As String
        Select Case resType
            Case clsBenchmarkExtraction.ResultType.ResultTruePositives
                Return m_ResMgr.GetString("TruePositives")
            Case clsBenchmarkExtraction.ResultType.ResultTrueNegatives
                Return m_ResMgr.GetString("TrueNegatives")
            Case clsBenchmarkExtraction.ResultType.ResultFalseNegatives
                Return m_ResMgr.GetString("FalseNegatives")
            Case clsBenchmarkExtraction.ResultType.ResultFalsePositives
                Return m_ResMgr.GetString("FalsePositives")
            Case Else
                Return String.Empty
        End Select
    End Function

#End Region
#End Region

End Class
