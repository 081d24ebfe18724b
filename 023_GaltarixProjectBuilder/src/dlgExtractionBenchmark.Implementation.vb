' This partial class holds the working logic of the extraction benchmark dialog. It labels and
' colours the result legends, runs the benchmark through the clsBenchmarkExtraction engine with
' timing, saves the results and exports them as semicolon-separated CSV. It also drives the grid
' tooltips and highlighting. Showing a tooltip sets its content on the grid, highlights the
' element and starts TimerShowTooltip with the grid stored in the timer's Tag. Hiding clears the
' content, stops the timer, empties the Tag and removes the highlight. Summary grids underline the
' entered element, field grids make it bold.
#Region "Imports"
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Galtarix.Cascade.Project
Imports Infragistics.Win
Imports Galtarix.ProjectBuilder.clsBenchmarkCommon
Imports System.Threading
Imports Infragistics.Win.UltraWinGrid
Imports System.Runtime.InteropServices
Imports Galtarix.Memphis
Imports Galtarix.Shared
Imports Infragistics.Win.UltraWinToolTip

#End Region

Partial Friend Class dlgExtractionBenchmark
  Inherits System.Windows.Forms.Form

#Region "Controls"
  Friend WithEvents BenchLabelCText As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents BenchLabelDText As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents CompLabelDText As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents CompLabelCText As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents CompLabelBText As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents CompLabelAText As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents btnStart As Infragistics.Win.Misc.UltraButton
  Friend WithEvents UltraToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
  Friend WithEvents TimerShowTooltip As System.Windows.Forms.Timer
#End Region

#Region "Member variables"
  ''' <summary>
  ''' Shared by all instances of the dialog; every user-visible text in this class is looked up by
  ''' key in the dlgExtractionBenchmark_lng resources of this form's assembly.
  ''' </summary>
  Private Shared m_ResMgr As New System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgExtractionBenchmark_lng", GetType(dlgExtractionBenchmark).Module.Assembly)
  ''' <summary>
  ''' Declared WithEvents so handlers in this class can receive events raised by the benchmark
  ''' engine.
  ''' </summary>
  Private WithEvents m_clsBenchmarkExt As clsBenchmarkExtraction

  ''' <summary>
  ''' Header buttons on the summary grid's column header and on the fields grid's row selector;
  ''' their tooltip text comes from GetHeaderButtonTooltipText.
  ''' </summary>
  Private WithEvents m_gridSumColumnHeaderButton As clsBenchmarkExtraction.ColumnHeaderButton
  Private WithEvents m_gridFieldsRowSelectorHeaderButton As clsBenchmarkExtraction.RowSelectorHeaderButton

#End Region

#Region "Dialog Implementation"

  ''' <summary>
  ''' Legend colours pair A with green (true positives), B with sky blue (true negatives), C with
  ''' yellow (false negatives) and D with red (false positives); the texts below follow the same A
  ''' to D order.
  ''' </summary>
  Private Sub SetDialogOnLoad()
    BenchLabelA.ForeColor = Color.Black
    BenchLabelB.ForeColor = Color.Black
    BenchLabelC.ForeColor = Color.Black
    BenchLabelD.ForeColor = Color.Black
    BenchLabelA.BackColor = m_LightGreen
    BenchLabelB.BackColor = m_LightSkyBlue
    BenchLabelC.BackColor = m_LightYellow
    BenchLabelD.BackColor = m_LightRed

    BenchLabelAText.Text = m_ResMgr.GetString("TruePositives")
    BenchLabelBText.Text = m_ResMgr.GetString("TrueNegatives")
    BenchLabelCText.Text = m_ResMgr.GetString("FalseNegatives")
    BenchLabelDText.Text = m_ResMgr.GetString("FalsePositives")

    ' The comparison legend reuses the same four resource keys, so both tabs show identical
    ' captions in the same order.
    CompLabelAText.Text = m_ResMgr.GetString("TruePositives")
    CompLabelBText.Text = m_ResMgr.GetString("TrueNegatives")
    CompLabelCText.Text = m_ResMgr.GetString("FalseNegatives")
    CompLabelDText.Text = m_ResMgr.GetString("FalsePositives")

  End Sub

  'Implementation of Perform Benchmark
  Private Function PerformBenchmark() As Integer
    ' The stopwatch spans validation, any message box and the run itself, so the returned time
    ' includes how long an error message stays open.
    Dim objStopwatch As New Stopwatch
    objStopwatch.Start()

    Try

      ' An invalid X root folder sets CancelPerformBenchmark to True so the engine's state shows
      ' no run took place; a valid folder resets the flag first so a previous cancellation does
      ' not carry over.
      If m_clsBenchmarkExt.IsXRootFolderStructureValid(m_CtlFileLists.XRootFolder) = False Then
        MessageBox.Show(m_ResMgr.GetString("XFolderStructureNotValid"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        m_clsBenchmarkExt.CancelPerformBenchmark = True
      Else
        m_clsBenchmarkExt.CancelPerformBenchmark = False

        Call m_clsBenchmarkExt.PerformBenchmark(m_CtlFileLists.XRootFolder, m_CtlFileLists.DocNodeCount)
      End If
    Catch ex As Exception
      ' Exceptions are shown and swallowed; the elapsed time is still returned.
      MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Hand)
    End Try
    objStopwatch.Stop()
    ' CInt rounds to the nearest integer, with halves going to the even neighbour: 2.5 s gives 2,
    ' 3.6 s gives 4.
    Return CInt(objStopwatch.Elapsed.TotalSeconds)
  End Function

  Private Sub SaveBenchmark()

    ' The save dialog gets the engine holding the results, the save folder, the current benchmark
    ' type and the class name.
    Dim objfrmBenchSC As New dlgSaveBenchmark
    objfrmBenchSC.Start(m_clsBenchmarkExt, m_benchmarksSavePath, m_currectBenchmarkOption, frmPrecisionRecall_lng.Classname)

  End Sub

  ''' <summary>
  ''' Builds a file name and class list for the current benchmark type, asks for a target file, then
  ''' writes general info, the summary grid and the details grid as quoted, semicolon-separated
  ''' fields.
  ''' </summary>
  Private Sub ExportBenchmark()
    Dim strFileName As String = String.Empty
    Dim strClasses As String = String.Empty
    Dim strBenchTypeDescrip As String = String.Empty

    Select Case m_currectBenchmarkOption
      Case clsBenchmarkCommon.BenchmarkType.ExtractionOnlySelectedClass
        strClasses = m_SelectedClass.Name()
        strBenchTypeDescrip = m_ResMgr.GetString("DialogTitleOnlySelectedClass")
        ' The name is the localized description, the quoted class name and a twelve-digit
        ' year-to-minute timestamp, plus the .csv extension.
        strFileName = strBenchTypeDescrip & " '" & m_SelectedClass.Name & "' " & Now.ToString("yyyyMMddHHmm") & ".csv"
      Case clsBenchmarkCommon.BenchmarkType.ExtractionClassAndSubclasses
        strClasses = m_SelectedClass.Name()
        ' strClasses already holds the selected class name before FillClassesString is called with
        ' its subclasses.
        m_clsBenchmarkExt.FillClassesString(m_SelectedClass.SubClasses, strClasses)
        strBenchTypeDescrip = m_ResMgr.GetString("DialogTitleSelClassAndSubClasses")
        strFileName = strBenchTypeDescrip & " '" & m_SelectedClass.Name & "' " & Now.ToString("yyyyMMddHHmm") & ".csv"
      Case clsBenchmarkCommon.BenchmarkType.ExtractionAllClasses
        ' For all classes, strClasses starts empty and is filled only from the project's base
        ' classes.
        m_clsBenchmarkExt.FillClassesString(m_Project.BaseClasses, strClasses)
        strBenchTypeDescrip = m_ResMgr.GetString("DialogTitleAllClasses")
        strFileName = strBenchTypeDescrip & " " & Now.ToString("yyyyMMddHHmm") & ".csv"
    End Select

    SaveFileDialog.FileName = strFileName
    SaveFileDialog.Filter = m_ResMgr.GetString("SaveFileFilter")

    ' Cancelling the dialog returns before any file is created.
    If SaveFileDialog.ShowDialog() <> DialogResult.OK Then
      Return
    End If

    ' False overwrites an existing file; Encoding.Unicode writes UTF-16 little-endian with a byte
    ' order mark.
    Dim objWriter As New System.IO.StreamWriter(SaveFileDialog.FileName, False, System.Text.Encoding.Unicode)

    Dim columns As ColumnsCollection
    Dim cells As CellsCollection
    Dim i, j As Integer
    Dim objGridRow As UltraGridRow
    Dim objRows As RowsCollection

    'print general info
    objWriter.WriteLine(strBenchTypeDescrip)
    objWriter.WriteLine(m_ResMgr.GetString("BenchmarkDate") & ": " & Now.ToString)
    objWriter.WriteLine(m_ResMgr.GetString("BenchmarkClass") & ": " & strClasses)
    ' The test folder line is written only when a current test folder exists.
    If m_CtlFileLists.GetCurrentTestFolder() Is Nothing = False Then
      objWriter.WriteLine(m_ResMgr.GetString("TestFolder") & ": " & m_CtlFileLists.GetCurrentTestFolder.Path)
    End If
    ' The ProcessedDocuments3 resource is a format string whose placeholder receives the processed
    ' document count.
    objWriter.WriteLine(String.Format(m_ResMgr.GetString("ProcessedDocuments3"), m_clsBenchmarkExt.ProcessedDocsCount.ToString))
    objWriter.WriteLine()
    'Print the Grid Summary to csv file
    objWriter.WriteLine(m_ResMgr.GetString("Summary"))

    'print Grid Summary Header
    columns = GridSum.DisplayLayout.Bands(0).Columns
    ' Each caption is wrapped in double quotes, and a semicolon goes before every caption except
    ' the first.
    For i = 0 To columns.Count - 1
      If i > 0 Then
        objWriter.Write(";")
      End If
      objWriter.Write("""")
      objWriter.Write(columns(i).Header.Caption)
      objWriter.Write("""")
    Next
    objWriter.WriteLine()

    'Print Grid Summary Data
    objRows = GridSum.Rows
    ' The loop stops at Count - 2, so the last summary row is not exported; with 5 rows, rows 0 to
    ' 3 are written, and with 0 or 1 rows none are.
    For i = 0 To objRows.Count - 2
      objGridRow = objRows(i)

      cells = objGridRow.Cells

      For j = 0 To cells.Count - 1
        If j > 0 Then
          objWriter.Write(";")
        End If
        objWriter.Write("""")
        ' Summary cell text is written as is, without doubling embedded quotes as the details
        ' section does.
        objWriter.Write(cells(j).Text)
        objWriter.Write("""")
      Next
      objWriter.WriteLine()
    Next
    objWriter.WriteLine()

    objWriter.WriteLine(m_ResMgr.GetString("Details"))

    'Print the Grid Fields to csv file
    columns = GridFields.DisplayLayout.Bands(0).Columns
    For i = 0 To columns.Count - 1
      If i > 0 Then
        objWriter.Write(";")
      End If
      objWriter.Write("""")
      objWriter.Write(columns(i).Header.Caption)
      objWriter.Write("""")
    Next
    objWriter.WriteLine()

    objRows = GridFields.Rows
    For i = 0 To objRows.Count - 1
      objGridRow = objRows(i)

      cells = objGridRow.Cells

      For j = 0 To cells.Count - 1
        If j > 0 Then
          objWriter.Write(";")
        End If
        objWriter.Write("""")
        ' Embedded quotes are doubled, so a cell a"b is written as "a""b".
        objWriter.Write(cells(j).Text.Replace("""", """"""))
        objWriter.Write("""")
      Next
      objWriter.WriteLine()
    Next
    objWriter.Close()
  End Sub

  ''' <summary>
  ''' Handles three kinds of element: a data cell, a header button and a column header. A cell
  ''' without tooltip text first gets one from FillFieldsEmptyCellTooltip. Cells and headers are
  ''' highlighted and shown only if they then have tooltip text.
  ''' </summary>
  Private Sub DisplayGridTooltip(ByVal sender As Object, ByVal e As UIElementEventArgs)
    Dim currentCell As UltraGridCell = Nothing
    Dim currentHeader As ColumnHeader = Nothing

    If TypeOf e.Element.GetContext(GetType(UltraGridCell)) Is UltraGridCell Then

      currentCell = e.Element.GetContext(GetType(UltraGridCell))
      If Not currentCell Is Nothing Then
        If currentCell.ToolTipText Is Nothing Then
          FillFieldsEmptyCellTooltip(sender, currentCell)
        End If

        If Not currentCell.ToolTipText Is Nothing Then
          HighlightEnteredElement(sender, currentCell, DefaultableBoolean.True)
          SetTooltip(CType(sender, UltraGrid), currentCell.Column.Header.Caption, currentCell.ToolTipText)
          StartShowTooltipTimer(CType(sender, UltraGrid))
        End If
      End If
    ElseIf TypeOf e.Element Is ButtonUIElement Then
      ' Button elements are checked before column headers, so a button inside a header shows the
      ' button's tooltip rather than the header's.
      SetTooltip(CType(sender, UltraGrid), String.Empty, GetHeaderButtonTooltipText(sender))
      StartShowTooltipTimer(CType(sender, UltraGrid))
    ElseIf TypeOf e.Element.GetContext(GetType(ColumnHeader)) Is ColumnHeader Then
      currentHeader = e.Element.GetContext(GetType(ColumnHeader))
      If Not currentHeader Is Nothing AndAlso currentHeader.ToolTipText Is Nothing = False Then
        HighlightEnteredElement(sender, currentHeader, DefaultableBoolean.True)
        SetTooltip(CType(sender, UltraGrid), currentHeader.Caption, currentHeader.ToolTipText)
        StartShowTooltipTimer(CType(sender, UltraGrid))
      End If
    End If
  End Sub

  ''' <summary>
  ''' Reverses DisplayGridTooltip for cells and headers that carry tooltip text: clears the tooltip,
  ''' stops the timer and removes the highlight; other elements are ignored.
  ''' </summary>
  Private Sub HideGridTooltip(ByVal sender As Object, ByVal e As UIElementEventArgs)
    Dim currentCell As UltraGridCell = Nothing
    Dim currentHeader As ColumnHeader = Nothing
    Dim objTooltipInfo As UltraToolTipInfo = Nothing

    If TypeOf e.Element.GetContext(GetType(UltraGridCell)) Is UltraGridCell Then
      currentCell = e.Element.GetContext(GetType(UltraGridCell))
      If Not currentCell Is Nothing AndAlso currentCell.ToolTipText Is Nothing = False Then
        HideTooltip(CType(sender, UltraGrid))
        StopShowTooltipTimer()
        HighlightEnteredElement(sender, currentCell, DefaultableBoolean.False)
      End If
    ElseIf TypeOf e.Element.GetContext(GetType(ColumnHeader)) Is ColumnHeader Then
      currentHeader = e.Element.GetContext(GetType(ColumnHeader))
      If Not currentHeader Is Nothing AndAlso currentHeader.ToolTipText Is Nothing = False Then
        HideTooltip(CType(sender, UltraGrid))
        StopShowTooltipTimer()
        HighlightEnteredElement(sender, currentHeader, DefaultableBoolean.False)
      End If
    End If
  End Sub

  ''' <summary>
  ''' A new UltraToolTipInfo replaces whatever the control had, so each call sets title, text and
  ''' the info icon from scratch.
  ''' </summary>
  Private Sub SetTooltip(ByVal control As Control, _
                    ByVal toolTipTitle As String, _
                    ByVal tooltipText As String)

    Dim objTooltipInfo As UltraToolTipInfo

    objTooltipInfo = New UltraToolTipInfo
    objTooltipInfo.ToolTipTitle = toolTipTitle
    objTooltipInfo.ToolTipText = tooltipText
    objTooltipInfo.ToolTipImage = Infragistics.Win.ToolTipImage.Info
    UltraToolTipManager.SetUltraToolTip(control, objTooltipInfo)
  End Sub

  ''' <summary>
  ''' Blanks the control's tooltip text and then hides the tooltip currently on screen.
  ''' </summary>
  Private Sub HideTooltip(ByVal control As Control)
    Dim objTooltipInfo As UltraToolTipInfo

    objTooltipInfo = New UltraToolTipInfo
    objTooltipInfo.ToolTipText = String.Empty
    UltraToolTipManager.SetUltraToolTip(control, objTooltipInfo)
    UltraToolTipManager.HideToolTip()
  End Sub


  Private Sub StartShowTooltipTimer(ByVal control As Control)
    TimerShowTooltip.Enabled = True
    TimerShowTooltip.Start()
    ' The Tag carries the grid whose tooltip is pending; StopShowTooltipTimer clears it again.
    TimerShowTooltip.Tag = control
  End Sub

  Private Sub StopShowTooltipTimer()
    TimerShowTooltip.Stop()
    TimerShowTooltip.Enabled = False
    TimerShowTooltip.Tag = Nothing
  End Sub

  Private Sub HighlightEnteredElement(ByVal sender As Object, ByVal currentCell As UltraGridCell, ByVal highlight As DefaultableBoolean)
    HighlightEnteredElement(sender, currentCell, Nothing, highlight)
  End Sub

  Private Sub HighlightEnteredElement(ByVal sender As Object, ByVal currentHeader As ColumnHeader, ByVal highlight As DefaultableBoolean)
    HighlightEnteredElement(sender, Nothing, currentHeader, highlight)
  End Sub

  ''' <summary>
  ''' A cell is checked first and only counts if it has tooltip text; otherwise a header with
  ''' tooltip text is underlined. True sets the style and False removes it.
  ''' </summary>
  Private Sub HighlightEnteredElement(ByVal sender As Object, ByVal currentCell As UltraGridCell, ByVal currentHeader As ColumnHeader, ByVal highlight As DefaultableBoolean)
    If Not currentCell Is Nothing AndAlso currentCell.ToolTipText Is Nothing = False Then
      ' Field grids, including the comparison one, show a highlighted cell in bold; summary grids
      ' underline it instead.
      If CType(sender, UltraGrid).Equals(GridFields) OrElse CType(sender, UltraGrid).Equals(gridFieldsComp) Then
        currentCell.Appearance.FontData.Bold = highlight
      ElseIf CType(sender, UltraGrid).Equals(GridSum) OrElse CType(sender, UltraGrid).Equals(gridSumComp) Then
        currentCell.Appearance.FontData.Underline = highlight
      End If
    ElseIf Not currentHeader Is Nothing AndAlso currentHeader.ToolTipText Is Nothing = False Then
      currentHeader.Appearance.FontData.Underline = highlight
    End If
  End Sub

  ''' <summary>
  ''' Clears activation and selection on both the row and the cell, then cancels the event so the
  ''' cell does not become active.
  ''' </summary>
  Private Sub DeactivateSelectedCell(ByVal e As CancelableCellEventArgs)
    e.Cell.Row.Activated = False
    e.Cell.Row.Selected = False
    e.Cell.Selected = False
    e.Cell.Activated = False
    e.Cancel = True
  End Sub

  Private Sub PerformGridAutoResize(ByVal grid As UltraGrid)
    Dim objColumn As UltraGridColumn
    For Each objColumn In grid.DisplayLayout.Bands(0).Columns
      ' Column 0 keeps its width; every other column is sized to fit the contents of the visible
      ' rows.
      If objColumn.Index > 0 Then
        objColumn.PerformAutoResize(PerformAutoSizeType.VisibleRows)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Returns the summary header button text for GridSum, the row selector text for GridFields, and
  ''' an empty string for any other grid, including the comparison grids.
  ''' </summary>
  Private Function GetHeaderButtonTooltipText(ByVal sender As Object) As String
    Dim tooltipText As String = String.Empty
    If CType(sender, UltraGrid).Equals(GridSum) Then
      tooltipText = m_ResMgr.GetString("HeaderDefaultButtonTooltip")
    ElseIf CType(sender, UltraGrid).Equals(GridFields) Then
      tooltipText = m_ResMgr.GetString("RowSelectorButtonTooltip")
    End If

    Return tooltipText
  End Function

#End Region

#Region "Handle the Help"

  ''' <summary>
  ''' The first tab opens help context 60 and the comparison tab opens tabComparisonCONTEXTID; when
  ''' neither is selected, no help is shown.
  ''' </summary>
  Friend Sub InternalShowHelp()

    If utcBenchmark.Tabs(0).Selected Then
      ShowHelp(0, 60, System.Reflection.Assembly.GetExecutingAssembly, m_IOEM.MsgBoxTitle, "")
    ElseIf utcBenchmark.Tabs(1).Selected Then
      ShowHelp(0, tabComparisonCONTEXTID, System.Reflection.Assembly.GetExecutingAssembly, m_IOEM.MsgBoxTitle, "")

    End If

  End Sub

#End Region

End Class
