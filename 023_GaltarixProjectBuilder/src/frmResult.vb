' Shows per-class classification confidences for one document in a tree-grid control, with class
' names in the first column and one column per confidence source. A caller passes a document and
' project to DisplayResult, which rebuilds the columns from the project's view count and hierarchy
' flag. It then fills rows from the results stored on the document and re-applies the last chosen
' sort. The sort choice lives in a shared field, so a column the user clicks stays the sort key
' for later displays, even after the form is closed. Header clicks re-sort the grid, the custom
' comparer orders percentage cells highest first, and F1 or the Help button opens context help.
Option Strict Off
Option Explicit On

Imports Galtarix.Cascade
Imports Galtarix.Memphis.TreeGrid
Imports Microsoft.VisualBasic.Compatibility

Friend Class frmResult
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Uses the same "frmResult_lng" resource set as the frmResult_lng module. It is queried
    ''' without a culture argument, so strings follow the thread's current UI culture.
    ''' </summary>
    Private m_oResMgr As Resources.ResourceManager

    Const nCONTEXTID As Integer = 7


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Resource Manager
        m_oResMgr = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.frmResult_lng", GetType(frmMain).Module.Assembly)
    End Sub

    ''' <summary>
    ''' Index of the column last used for sorting: 0 sorts names case-insensitively, and higher
    ''' indexes sort numerically through MpsResults_SortCompare. Because the field is Shared, the
    ''' value persists across form instances.
    ''' </summary>
    Private Shared m_SortingColumn As Integer = 1

    Private Sub frmResult_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
            e.Handled = True
        End If
    End Sub

    Private Sub frmResult_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        InitResultGrid(1, False)
    End Sub

    ''' <summary>
    ''' Sets one name column plus one column per confidence source. For example, 1 view without
    ''' hierarchy gives 2 columns, 1 view with hierarchy gives 3, and 3 views give 5 (name,
    ''' combined, one per view). Only the first two headers are written here; DisplayResultDocNode
    ''' writes the view headers.
    ''' </summary>
    Private Sub InitResultGrid(ByRef ViewCount As Integer, ByRef UseHierarchicalRules As Boolean)
        Dim i As Integer

        MpsResults.Clear()
        If ViewCount <= 1 Then
            If UseHierarchicalRules = False Then
                MpsResults.Columns = 2
            Else
                MpsResults.Columns = 3
            End If
        Else
            MpsResults.Columns = 2 + ViewCount
        End If
        MpsResults.ColumnText(0) = m_oResMgr.GetString("Class Name")
        MpsResults.ColumnText(1) = m_oResMgr.GetString("Confidence")
        MpsResults.OpenEnded = True
        MpsResults.ColHeaderAppearance = HeaderAppearanceConstants.mpsHeader3D

    End Sub

    ''' <summary>
    ''' Rebuilds and fills the grid from the results stored on the document under the project's
    ''' tags. BulkUpdate brackets the filling so the control redraws once at the end.
    ''' </summary>
    Private Sub DisplayResultDocNode(ByRef Doc As Cascade.Project.CscDocNode, ByRef Proj As Cascade.Project.CscProject)
        Dim nClassID As Integer
        Dim nClassCount As Integer
        Dim sClassName, tmpstring, sDescription As String
        Dim k, i, nPageCount As Integer
        Dim nItemIndex As Integer
        Dim cView As Cascade.Project.CscView
        Dim nViewCount As Integer
        Dim RSEnumerator As Integer
        Dim res As Cascade.Project.CscResult
        Dim RSTag As String

        nViewCount = Proj.Views.Count
        InitResultGrid(nViewCount, Proj.UseHierarchicalRules)

        ' Without a project-level result, the grid stays empty with its new columns and no sort is
        ' applied.
        res = Doc.GetResult(Proj.ClsResultRepTag)

        If (res Is Nothing) Then
            Exit Sub
        End If

        nPageCount = res.NumberOfConfidences
        MpsResults.BulkUpdate = True

        ' With a single view and no hierarchy, only the ranked best classes are listed, one per
        ' NumberOfConfidences entry. Ranks whose class ID is not positive are skipped.
        If nViewCount = 1 And Not Proj.UseHierarchicalRules Then

            'display only the best and maybe the secodbest result
            For k = 0 To nPageCount - 1
                'get ClassID
                nClassID = res.BestClassId(k)
                If nClassID > 0 Then
                    'get class name for ClassID
                    On Error Resume Next
                    sClassName = Proj.ClassByID(nClassID).Name
                    ' On Error Resume Next keeps the loop running when the ID matches no project
                    ' class. The row then shows the localized "ClassId" text followed by the
                    ' number.
                    If Err.Number Then sClassName = m_oResMgr.GetString("ClassId") & " " & nClassID

                    'insert result node
                    nItemIndex = MpsResults.AddItem(sClassName)
                    MpsResults.ItemData(nItemIndex) = nItemIndex
                    'insert best confidence result
                    MpsResults.CellText(nItemIndex, 1) = VB6.Format(res.BestConfidence(k), "0.0 %")
                End If
            Next k
        Else
            'Show the result for all views
            i = 1
            'display result for all classes
            nClassCount = Proj.ClassCount
            ' Every project class gets a row in index order, so row k here matches row k in the
            ' per-view loop below. That loop writes CellText(k, i) by position rather than by item
            ' index.
            For k = 0 To nClassCount - 1
                'get ClassID
                nClassID = Proj.ClassByIndex(k).ClassID
                'get class name for ClassID
                sClassName = Proj.ClassByID(nClassID).Name
                'insert result node
                nItemIndex = MpsResults.AddItem(sClassName)
                ' Column 1 receives the combined confidence formatted "0.0 %". For example, 0.875
                ' becomes "87.5 %" because the percent sign multiplies by 100.
                MpsResults.ItemData(nItemIndex) = nItemIndex
                'insert confidence result for reading station
                MpsResults.CellText(nItemIndex, i) = VB6.Format(res.Confidence(nClassID), "0.0 %")

            Next k
            MpsResults.ColumnWidth(1) = 50
            ' Moves past the combined column, so view columns start at index 2.
            i = i + 1
            'the second confidence column shows the result of all views (hierarchy result if used)
            If nViewCount > 1 Or Proj.UseHierarchicalRules Then
                ' Views are addressed 1-based: view n fills column n+1 from the result under that
                ' view's own tag. A view with no stored result leaves its column blank except for
                ' the header.
                For RSEnumerator = 1 To nViewCount


                    MpsResults.ColumnText(i) = Proj.Views(RSEnumerator).Name & " (" & Proj.Views(RSEnumerator).TypeDisplayName & ")"
                    RSTag = Proj.Views(RSEnumerator).ClsResultRepTag
                    res = Doc.GetResult(RSTag)
                    If Not res Is Nothing Then
                        For k = 0 To nClassCount - 1
                            'get ClassID
                            nClassID = Proj.ClassByIndex(k).ClassID

                            'get result for reading station
                            On Error Resume Next

                            ' NaN confidences are shown as "0.0 %", so every cell keeps the
                            ' numeric form the comparer parses.
                            If Double.IsNaN(res.Confidence(nClassID)) Then
                                MpsResults.CellText(k, i) = VB6.Format(0, "0.0 %")
                            Else
                                MpsResults.CellText(k, i) = VB6.Format(res.Confidence(nClassID), "0.0 %")

                            End If
                        Next
                    End If
                    MpsResults.ColumnWidth(i) = 50
                    i = i + 1
                Next
            End If
        End If
        ' A saved sort column may not exist in the new layout, such as column 4 after switching to
        ' 2 columns. In that case sorting falls back to the name column.
        If m_SortingColumn >= MpsResults.Columns Then m_SortingColumn = 0
        If m_SortingColumn = 0 Then
            MpsResults.SortDependents(-1, 0, SortTypeConstants.mpsSortCaseInsensitive)
        Else
            MpsResults.SortDependents(-1, m_SortingColumn, SortTypeConstants.mpsSortNumeric)
        End If
        MpsResults.BulkUpdate = False

    End Sub

    Public Sub DisplayResult(ByRef Doc As Cascade.Project.CscDocNode, ByRef Proj As Cascade.Project.CscProject)

        DisplayResultDocNode(Doc, Proj)
    End Sub

    Private Sub MpsResults_ColumnSize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MpsResults.ColumnSize
        Dim i, Width As Integer
        Width = 0
        ' The total column width becomes the horizontal scroll extent, so all columns stay
        ' reachable after any column is resized.
        For i = 0 To MpsResults.Columns - 1
            Width = Width + MpsResults.ColumnWidth(i)
        Next i
        MpsResults.HorizontalExtent = Width
    End Sub

    Private Sub MpsResults_ItemClick(ByVal eventSender As Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) Handles MpsResults.ItemClick
        ' Index -1 with a left click means a header was clicked. The chosen column is stored so
        ' the next DisplayResult re-applies it.
        If eventArgs.index = -1 And eventArgs.button = Galtarix.Memphis.TreeGrid.ButtonConstants.mpsLeftButton Then
            'Click on one of the column headers (Sort the TreeGrid)
            If eventArgs.colNum > 0 Then
                'Sort tree numeric
                MpsResults.SortDependents(-1, eventArgs.colNum, SortTypeConstants.mpsSortNumeric)
                m_SortingColumn = eventArgs.colNum
            ElseIf eventArgs.colNum = 0 Then
                'Sort tree case insensitive
                MpsResults.SortDependents(-1, 0, SortTypeConstants.mpsSortCaseInsensitive)
                m_SortingColumn = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Drops the last two characters (" %") and parses the rest, so "87.5 %" compares as 87.5. Text
    ''' of two characters or fewer counts as 0. The larger value returns -1, so rows sort descending
    ''' with the highest confidence first.
    ''' </summary>
    Private Sub MpsResults_SortCompare(ByVal eventSender As Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_SortCompareEvent) Handles MpsResults.SortCompare
        Dim num1, num2 As Single

        If Len(eventArgs.stringVal1) > 2 Then
            num1 = CSng(Microsoft.VisualBasic.Left(eventArgs.stringVal1, Len(eventArgs.stringVal1) - 2))
        End If
        If Len(eventArgs.stringVal2) > 2 Then
            num2 = CSng(Microsoft.VisualBasic.Left(eventArgs.stringVal2, Len(eventArgs.stringVal2) - 2))
        End If
        If num1 < num2 Then
            eventArgs.retVal = 1
        ElseIf num1 > num2 Then
            eventArgs.retVal = -1
        Else
            eventArgs.retVal = 0
        End If
    End Sub


    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click

        Close()

    End Sub

    Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ' Opens help using nCONTEXTID as the context and the application's message box title.
        Galtarix.Shared.modHelp.ShowHelp(0, nCONTEXTID, Reflection.Assembly.GetExecutingAssembly, modMain.m_IOEM.MsgBoxTitle, "")
    End Sub
End Class
