Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Res = Galtarix.ProjectBuilder.My.Resources.frmSeparationBenchmark_lng

''' <summary>
''' The separation benchmark: the documents of a folder, as they are separated (the golden
''' separation), are merged into one, separated and classified by the project again, and each
''' page of the result is compared with the golden one.
''' </summary>
Friend Class frmSeparationBenchmark
    Inherits Form

    ''' <summary>
    ''' Declared WithEvents so the two handlers below fill the grids whenever the benchmark raises
    ''' their events; it is assigned in Start before any benchmark work begins.
    ''' </summary>
    Private WithEvents m_Benchmark As clsBenchmarkSeparation
    ''' <summary>
    ''' Fill grid for one row per page; it is added to Controls first so it sits on top of the
    ''' z-order, is docked last, and takes the space left above the bottom grid.
    ''' </summary>
    Private lvPages As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True}
    Private lvStatistics As New ListView With {.Dock = DockStyle.Bottom, .Height = 150, .View = View.Details}

    Public Sub New()
        Size = New Size(760, 480)
        Text = Res.ResultGroupNameDefault
        ' Column order must match the order in which the page handler adds subitems: page,
        ' document number, result class, golden class, correct or incorrect, error text.
        For Each sColumn As String In New String() {Res.nodePage, Res.columnDocumentNumber, Res.columnClass, Res.columnDesiredResult, Res.columnResult, Res.ErrorDesc}
            lvPages.Columns.Add(sColumn, 120)
        Next
        lvStatistics.Columns.Add(Res.ResultGroupNameDefault, 240)
        ' Unnamed second column holds the numeric value for each label row.
        lvStatistics.Columns.Add("", 80)
        Controls.Add(lvPages)
        Controls.Add(lvStatistics)
    End Sub

    ''' <summary>
    ''' Merges, separates, classifies and compares before the modal dialog opens, so grid rows from
    ''' benchmark events exist before the window appears and the call blocks until it closes.
    ''' </summary>
    Public Sub Start(ByVal Owner As Form, ByVal Project As CscProject, ByVal GoldenFolder As CscXFolder)
        m_Benchmark = New clsBenchmarkSeparation(Project)
        ' The merged document is separated into a new result folder, while the golden folder stays
        ' untouched as the reference for comparison.
        Dim oResultFolder As CscXFolder = m_Benchmark.Separate(m_Benchmark.MergeAll(GoldenFolder))
        m_Benchmark.ClassifyDocuments(oResultFolder)
        m_Benchmark.ProcessBenchmark(oResultFolder, GoldenFolder)
        ShowDialog(Owner)
    End Sub

    Private Sub m_Benchmark_RefreshResultGrid(ByVal pageNr As Integer, ByVal resXDoc As CscXDocument, ByVal goldenXDoc As CscXDocument, ByVal resDocIndex As Integer, ByVal resPageIndex As Integer, ByVal goldenDocIndex As Integer, ByVal goldenPageIndex As Integer, ByRef parentPageIndex As Integer) Handles m_Benchmark.RefreshResultGrid
        Dim oItem As ListViewItem = lvPages.Items.Add(CStr(pageNr))
        ' Document index is zero-based, so 0 shows as 1.
        oItem.SubItems.Add(CStr(resDocIndex + 1))
        oItem.SubItems.Add(m_Benchmark.GetPageClass(resXDoc, resPageIndex))
        oItem.SubItems.Add(m_Benchmark.GetPageClass(goldenXDoc, goldenPageIndex))
        ' Only the document index is passed, so all pages of one result document show the same
        ' verdict.
        oItem.SubItems.Add(If(m_Benchmark.IsDocumentCorrect(resDocIndex), Res.resDocCorrect, Res.resDocIncorrect))
        oItem.SubItems.Add(m_Benchmark.GetErrorDescription(resDocIndex, resPageIndex))
    End Sub

    ''' <summary>
    ''' The document and page figures of the benchmark.
    ''' </summary>
    Private Sub m_Benchmark_RefreshStatisticsGrids() Handles m_Benchmark.RefreshStatisticsGrids
        Dim oData As clsBenchmarkSeparation.clsStatisticsData = m_Benchmark.StatisticsData
        ' Cleared first so a repeated refresh replaces the figures instead of appending
        ' duplicates.
        lvStatistics.Items.Clear()
        For Each oFigure As Object() In New Object()() {New Object() {Res.resDocCount, oData.TotalDocumentsCount}, New Object() {Res.resDocCorrect, oData.CorrectDocumentsCount}, _
                New Object() {Res.resDocIncorrect, oData.IncorrectDocumentsCount}, New Object() {Res.resIncSplits, oData.AdditionalSplitsDocCount}, New Object() {Res.resIncMissed, oData.MissedSplitsDocCount}, _
                New Object() {Res.resIncClass, oData.IncorrectClassificationCount}, New Object() {Res.resDocRejected, oData.RejectedDocumentsCount}, New Object() {Res.resPageCount, oData.TotalPagesCount}, _
                New Object() {Res.resPageCorrect, oData.CorrectPagesCount}, New Object() {Res.resPageSplits, oData.AdditionalSplitsPageCount}, New Object() {Res.resPageMissed, oData.MissedSplitsPageCount}}
            ' Each pair is label then count; the array order sets the row order.
            lvStatistics.Items.Add(CStr(oFigure(0))).SubItems.Add(CStr(oFigure(1)))
        Next
    End Sub

End Class
