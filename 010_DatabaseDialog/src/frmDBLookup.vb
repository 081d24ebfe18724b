' Shows a modal lookup dialog over a CscDatabase and returns the chosen record's field values.
' ShowSearchDialog validates the database, maps fields to grid columns and can run a search before
' the form opens. If that early search finds exactly one record, it returns that record without
' showing the form. Inside the dialog, grid row 0 is an editable query row, and rows from 1 onward
' hold search results. Keyboard, click and edit handlers share m_StartColumn (the highlighted
' query cell) and the typing state. The Closing handler turns the selected row into m_Results,
' which ShowSearchDialog returns after ShowDialog.
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared

Partial Friend Class frmDBLookup

#Region "Constants and Private Variables"
    ''' <summary>
    ''' Set by KeyPressEvent when a key must start or refresh an edit of the query cell; the next
    ''' KeyUp clears it and opens the editor.
    ''' </summary>
    Private m_bEdit As Boolean = False
    Private m_oResMgr As System.Resources.ResourceManager
    ''' <summary>
    ''' Section and subsection keys that ApplicationSettings uses to restore form settings on open
    ''' and save them on close.
    ''' </summary>
    Private m_sSection As String = "SOFTWARE\Galtarix\Transformation\4.0\DatabaseDialogs\"
    Private m_sSubSection As String = "DBLookup"
    Private m_Caption As String
    Private m_CaptionGroupBox As String
    Private m_FieldValues() As String
    Private m_oDB As CscDatabase
    Private m_SelectedAlternative As Integer
    ''' <summary>
    ''' Passed unchanged to CscDatabase.Search in both the initial query and Search.
    ''' </summary>
    Private m_QueryEvalMode As CscQueryEvalMode = 1
    ''' <summary>
    ''' Current header-sort direction; each left click on a column header flips it between ascending
    ''' and descending before sorting.
    ''' </summary>
    Private m_SortTypeConstants As Galtarix.Memphis.TreeGrid.SortTypeConstants = Galtarix.Memphis.TreeGrid.SortTypeConstants.invStringAsc
    Private m_SearchImmediately As Boolean = False
    ''' <summary>
    ''' Upper bound on hits requested from CscDatabase.Search.
    ''' </summary>
    Private m_MaxResults As Integer = 1000
    ''' <summary>
    ''' Set by callers as a field index, but ShowSearchDialog converts it to a grid column index
    ''' (fields start at column 2); from then on it names the highlighted query-row cell.
    ''' </summary>
    Private m_StartColumn As Integer = 0
    ''' <summary>
    ''' Query-cell text saved just before typed text overwrites it, so PostEdit can put it back if
    ''' the edit is cancelled.
    ''' </summary>
    Private m_sOrgValue As String = ""
    ''' <summary>
    ''' Characters typed while the cell editor is closed, collected by KeyPressEvent and written
    ''' into the cell on KeyUp; PostEdit clears it.
    ''' </summary>
    Private m_sTypedText As String = ""
    ''' <summary>
    ''' Defaults to True; only AfterEdit clears it, so PostEdit treats an edit as cancelled unless
    ''' AfterEdit ran first.
    ''' </summary>
    Private m_bEditCanceled As Boolean = True
    Private m_MinColumnWidth As Integer = 80
    ''' <summary>
    ''' Number of fields with FieldType 0; the grid has this many field columns after the RecID and
    ''' Confidence columns.
    ''' </summary>
    Private m_VisibleDBFieldCount As Integer = 0
    Private m_DefStartColumn As Integer
    ''' <summary>
    ''' Per field index: the grid column of a non-internal field, or -1 for an internal field
    ''' (FieldType 2).
    ''' </summary>
    Private m_IndexMapping() As Integer
    ''' <summary>
    ''' Record data returned to the caller; it is filled from the selected row in Closing or from
    ''' the single hit of an immediate search.
    ''' </summary>
    Private m_Results() As String

    ''' <summary>
    ''' Used as the help context and, as nCONTEXTID * 2 + 40 = 42, as the ItemData tag that marks
    ''' the query row so it can be found again after sorting.
    ''' </summary>
    Private Const nCONTEXTID As Integer = 1
#End Region

#Region "Constructor"
    Friend Sub New()
        MyBase.New()

        'This call is required by the Win Form Designer.
        InitializeComponent()

        ' Localised message and header strings are read from this resource set throughout the
        ' form.
        m_oResMgr = New System.Resources.ResourceManager("DatabaseDialog.frmDBLookup_lng", GetType(frmDBLookup).Module.Assembly)

    End Sub
#End Region

#Region "Properties"
    Friend Property Caption() As String
        Get
            Return m_Caption
        End Get
        Set(ByVal Value As String)
            m_Caption = Value
        End Set
    End Property

    Friend Property CaptionGroupBox() As String
        Get
            Return m_CaptionGroupBox
        End Get
        Set(ByVal Value As String)
            m_CaptionGroupBox = Value
        End Set
    End Property

    Friend Property MaxResults() As Integer
        Get
            Return m_MaxResults
        End Get
        Set(ByVal Value As Integer)
            m_MaxResults = Value
        End Set
    End Property

    Friend Property QueryEvalMode() As CscQueryEvalMode
        Get
            Return m_QueryEvalMode
        End Get
        Set(ByVal Value As CscQueryEvalMode)
            m_QueryEvalMode = Value
        End Set
    End Property

    Friend Property FieldValues() As String()
        Get
            Return m_FieldValues
        End Get
        Set(ByVal Values As String())
            m_FieldValues = Values
        End Set
    End Property

    Friend Property SearchImmediately() As Boolean
        Get
            Return m_SearchImmediately
        End Get
        Set(ByVal Value As Boolean)
            m_SearchImmediately = Value
        End Set
    End Property

    Friend Property StartColumn() As Integer
        Get
            Return m_StartColumn
        End Get
        Set(ByVal Value As Integer)
            m_StartColumn = Value
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Returns the chosen record's field values, or a zero-length array when the dialog is
    ''' cancelled or no result row is chosen.
    ''' </summary>
    Friend Function ShowSearchDialog(ByVal oDB As CscDatabase) As String()
        'If the Search Immediate option is on, check to see if FieldValues only contains empty (blank) strings.
        'If so, then we will disregard the search immediately option and simply show the dialog as usual.
        Dim bIsEmpty As Boolean = True
        Dim jj As Integer

        ' Restores saved form settings before the caption and grid are set up.
        ApplicationSettings.RestoreApplicationSettings(Me, m_sSection, m_sSubSection)

        Me.Text = m_Caption
        Me.GroupBox.Text = m_CaptionGroupBox

        ' Minimum column width has to be modified according to screen resolution
        m_MinColumnWidth = CInt(2 * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Size.Width / 30)


        'Save the selected database in the module variable
        'so that we can access it from other functions
        If (oDB Is Nothing) OrElse (oDB.FieldCount = 0) Then
            ' An absent database or one with no fields cannot be searched, so the dialog refuses
            ' to open.
            Throw New Exception(m_oResMgr.GetString("DBEmpty"))
        Else
            m_oDB = oDB
        End If

        ' ReDim takes an upper bound, so this gives FieldCount + 1 elements; only indices 0 to
        ' FieldCount - 1 are written below.
        ReDim m_IndexMapping(m_oDB.FieldCount)

        ' ensure that m_StartColumn is a valid column index
        If (m_StartColumn < 0) Or (m_StartColumn >= m_oDB.FieldCount) Then m_StartColumn = 0

        Dim i As Integer
        ' Grid columns 0 and 1 hold RecID and Confidence, so the first field column is 2.
        Dim iIndex As Integer = 2
        m_DefStartColumn = -1
        ' Example: field types {0, 2, 0} give a mapping of {2, -1, 3} and m_DefStartColumn = 2.
        For i = 0 To m_oDB.FieldCount - 1
            If oDB.FieldType(i) = 2 Then ' internal field
                m_IndexMapping(i) = -1
            Else
                m_IndexMapping(i) = iIndex
                If m_DefStartColumn = -1 Then
                    m_DefStartColumn = iIndex
                End If
                iIndex = iIndex + 1
            End If
        Next i
        ' Every field is internal, so there is no column to query.
        If m_DefStartColumn = -1 Then Throw New Exception(m_oResMgr.GetString("NoField"))

        ' check whether m_StartColumn is valid, i.e. refers to a visible field;
        ' if not, retrieve start column of the first visible field
        If (m_IndexMapping(m_StartColumn) = -1) Then
            m_StartColumn = m_DefStartColumn
        Else
            m_StartColumn = m_IndexMapping(m_StartColumn)
        End If


        ' An immediate search needs at least one non-empty preset value; a null or all-blank
        ' FieldValues falls back to the normal interactive dialog.
        If m_SearchImmediately = True Then
            If m_FieldValues Is Nothing = True Then
                m_SearchImmediately = False
            Else
                For jj = 0 To m_FieldValues.Length - 1
                    If m_FieldValues(jj) <> "" Then
                        bIsEmpty = False
                        Exit For
                    End If
                Next
                If bIsEmpty = True Then
                    m_SearchImmediately = False
                End If
            End If
        End If

        Dim oResItems As CscDatabaseResItems
        If m_SearchImmediately = True Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' The grid must exist before ExecuteInitialQuery writes the preset values into its
            ' query row; Load skips this step when an immediate search already built it.
            InitTreeGrid(m_oDB)
            oResItems = ExecuteInitialQuery()

            ' A single hit is taken as the answer, and the function returns before the form is
            ' shown.
            If Not oResItems Is Nothing AndAlso oResItems.Count = 1 Then
                m_Results = m_oDB.GetRecordData(oResItems.Item(0).RecID)
                ShowSearchDialog = m_Results
                Exit Function
            End If

            DisplaySearchResults(oResItems)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If

        Dim dlgResult As DialogResult = ShowDialog()

        ' m_SelectedAlternative comes from Closing; 0 is the query row, so only a result row
        ' counts as a selection.
        If dlgResult = DialogResult.OK And m_SelectedAlternative > 0 Then
            Return m_Results
        End If

        ' ReDim with an upper bound of -1 gives an empty array, which marks "nothing selected".
        ReDim m_Results(-1)
        Return m_Results
    End Function
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Builds an empty grid: a hidden RecID column, a Confidence column, one column per FieldType 0
    ''' field, and a single tagged query row with blue field cells.
    ''' </summary>
    Private Sub InitTreeGrid(ByVal oDB As CscDatabase)
        Dim iColumn As Integer
        Dim iRow As Integer
        Dim iAdded As Integer
        Dim iHorizontalWidth As Integer

        With Tree_Alternatives
            .CellEventHandling = False
            .SelectStyle = 2
            .RowColText = " "
            .TreeLineStyle = 0
            .ColHeaderAppearance = 1
            .GridStyle = 1
        End With

        ' determine how many subfields the dialog is going to display
        m_VisibleDBFieldCount = 0
        For iColumn = 0 To m_oDB.FieldCount - 1
            ' Only FieldType 0 fields get a column, and DisplaySearchResults uses the same test
            ' when filling rows.
            If m_oDB.FieldType(iColumn) = 0 Then m_VisibleDBFieldCount = m_VisibleDBFieldCount + 1
        Next iColumn

        With Tree_Alternatives
            .Clear()
            .NoFocusStyle = 1
            .Columns = CShort(2 + m_VisibleDBFieldCount)
            iAdded = .AddItem("")
            .ItemData(iAdded) = (nCONTEXTID * 2 + 40)
            .ColumnText(0) = m_oResMgr.GetString("RecID")
            .ColumnText(1) = m_oResMgr.GetString("Confidence")
            iColumn = 2
            For iRow = 0 To oDB.FieldCount - 1
                If oDB.FieldType(iRow) = 0 Then
                    .ColumnText(CShort(iColumn)) = m_oDB.FieldName(iRow)
                    .CellBackColor(iAdded, CShort(iColumn)) = (RGB(195, 220, 240))
                    iColumn += 1
                End If
            Next iRow
            .ListIndex = iAdded
            .Selected(iAdded) = True
            .OpenEnded = True

            iHorizontalWidth = 0
            .MakeRowHeaderOptimal()
            ' Width 0 hides the RecID column, though its text is still read in Closing to load the
            ' record.
            .ColumnWidth(0) = 0

            For iColumn = 1 To .Columns - 1
                .MakeColumnOptimal(CShort(iColumn))
                ' Each column is sized to its content but no narrower than m_MinColumnWidth; the
                ' sum of the widths sets the horizontal scroll extent.
                If .ColumnWidth(CShort(iColumn)) < m_MinColumnWidth Then .ColumnWidth(CShort(iColumn)) = m_MinColumnWidth
                iHorizontalWidth += CInt(.ColumnWidth(CShort(iColumn)))
            Next iColumn

            .HorizontalExtent = iHorizontalWidth
            SetCellSelection(m_StartColumn)

            .BulkUpdate = False
        End With
    End Sub

    ''' <summary>
    ''' Writes FieldValues into the query row and runs the search from them; returns Nothing if the
    ''' search throws.
    ''' </summary>
    Private Function ExecuteInitialQuery() As CscDatabaseResItems
        Dim oResItems As CscDatabaseResItems = Nothing
        Dim i As Integer
        Dim v As Integer
        Dim aStr(m_VisibleDBFieldCount - 1) As String
        Dim aRes(m_VisibleDBFieldCount - 1) As Integer

        ' set value for initial query
        i = 0
        v = 0
        ' Values are placed in visible field columns in order, and v always equals i. With 3
        ' columns and 2 values, the third cell stays blank; values beyond the column count are
        ' ignored.
        For i = 0 To (Tree_Alternatives.Columns - 3)

            If v <= m_FieldValues.Length - 1 Then
                Tree_Alternatives.CellText(0, CShort(i + 2)) = m_FieldValues(v)
            End If
            v = v + 1
        Next i

        ' query DB
        For i = 0 To m_VisibleDBFieldCount - 1
            aStr(i) = Tree_Alternatives.CellText(0, CShort(i + 2))
            aRes(i) = 0 ' i.e. ignore context information
        Next i

        Try
            ' Search errors are shown to the user instead of being passed on, and the caller then
            ' gets Nothing.
            oResItems = m_oDB.Search(aStr, aRes, m_QueryEvalMode, m_MaxResults)
        Catch exp As Exception
            MsgBox(m_oResMgr.GetString("InvalidQuery") + vbCrLf + exp.Message, MsgBoxStyle.Exclamation, Caption)
        End Try

        ExecuteInitialQuery = oResItems
    End Function

    ''' <summary>
    ''' Rebuilds the grid from a result set: the query row texts are kept, and one row per hit is
    ''' added with its score and visible field values.
    ''' </summary>
    Private Sub DisplaySearchResults(ByVal oResItems As CscDatabaseResItems)
        Dim dScore As Double
        Dim iColumn As Integer
        Dim iAddedRow As Integer
        Dim iRow As Integer
        Dim iField As Integer
        Dim sResItem As CscDatabaseResItem
        Dim aFieldValues() As String
        Dim sNoQueryText(Tree_Alternatives.Columns - 3) As String
        Dim nHorizontalWidth As Integer

        Tree_Alternatives.BulkUpdate = True
        ' The query texts are saved first because Clear removes the query row along with the
        ' results.
        For iColumn = 0 To Tree_Alternatives.Columns - 3
            sNoQueryText(iColumn) = Tree_Alternatives.CellText(0, CShort(iColumn + 2))
        Next iColumn

        Tree_Alternatives.Clear()
        iAddedRow = Tree_Alternatives.AddItem("")
        Tree_Alternatives.ItemData(iAddedRow) = (nCONTEXTID * 2 + 40)

        For iColumn = 0 To Tree_Alternatives.Columns - 3
            Tree_Alternatives.CellText(iAddedRow, CShort(iColumn + 2)) = sNoQueryText(iColumn)
            Tree_Alternatives.CellBackColor(iAddedRow, CShort(iColumn + 2)) = (RGB(195, 220, 240))
        Next iColumn

        SetCellSelection(m_StartColumn)
        ' With no result set (after a search error), only the restored query row is left.
        If oResItems Is Nothing = True Then
            Tree_Alternatives.BulkUpdate = False
            Exit Sub
        End If

        For iRow = 0 To oResItems.Count - 1
            sResItem = oResItems(iRow)
            ' Score is scaled to a percentage, so 0.8734 shows as "87.34 %".
            dScore = sResItem.Score * 100
            ' The RecID becomes the row text, which Closing later reads back from column 0.
            iAddedRow = Tree_Alternatives.AddItem(sResItem.RecID)
            Tree_Alternatives.CellText(iAddedRow, 1) = Format$(dScore, "0.00") + " %"
            aFieldValues = m_oDB.GetRecordData(sResItem.RecID)
            iColumn = 2

            For iField = 0 To m_oDB.FieldCount - 1
                If m_oDB.FieldType(iField) = 0 Then
                    Tree_Alternatives.CellText(iAddedRow, CShort(iColumn)) = aFieldValues(iField)
                    ' Even-numbered rows get grey field cells as stripes; ItemClick repaints the
                    ' same pattern after sorting.
                    If (iAddedRow Mod 2) = 0 Then
                        Tree_Alternatives.CellBackColor(iAddedRow, CShort(iColumn)) = (RGB(245, 245, 245))
                    End If
                    iColumn = iColumn + 1
                End If
            Next iField
        Next iRow

        SetCellSelection(m_StartColumn)
        nHorizontalWidth = 0
        Tree_Alternatives.MakeRowHeaderOptimal()
        Tree_Alternatives.ColumnWidth(0) = 0
        For iColumn = 1 To Tree_Alternatives.Columns - 1
            Tree_Alternatives.MakeColumnOptimal(CShort(iColumn))
            If Tree_Alternatives.ColumnWidth(CShort(iColumn)) < m_MinColumnWidth Then Tree_Alternatives.ColumnWidth(CShort(iColumn)) = m_MinColumnWidth
            nHorizontalWidth = nHorizontalWidth + CInt(Tree_Alternatives.ColumnWidth(CShort(iColumn)))
        Next iColumn
        Tree_Alternatives.HorizontalExtent = nHorizontalWidth
        Tree_Alternatives.BulkUpdate = False

        ' The first hit is selected, and SelectionChanged is called directly so the grid switches
        ' from cell selection to row selection.
        If Tree_Alternatives.ListCount > 1 Then
            Tree_Alternatives.ListIndex = 1
            Tree_Alternatives.Selected(1) = True
            Tree_Alternatives_SelectionChanged(Nothing, New System.EventArgs)
        End If

        If oResItems.Count = 0 Then
            UltraStatusBar1.Text = m_oResMgr.GetString("NoMatchesFound")
        ElseIf oResItems.Count > 0 Then
            UltraStatusBar1.Text = m_oResMgr.GetString("SelectRecord")
        Else
            UltraStatusBar1.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Runs a search from the current query row.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSearch.Click
        Search()
    End Sub

    ''' <summary>
    ''' Captures the selected row and saves form settings. On OK, it cancels the close while the
    ''' query row is selected, or loads the chosen record.
    ''' </summary>
    Private Sub frmDBLookup_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        m_SelectedAlternative = Tree_Alternatives.ListIndex

        ApplicationSettings.SaveApplicationSettings(Me, m_sSection, m_sSubSection)

        If DialogResult = Windows.Forms.DialogResult.OK = True Then
            If m_SelectedAlternative = 0 Then
                MsgBox(m_oResMgr.GetString("NoRecordSelected"), MsgBoxStyle.Exclamation, Caption)
                eventArgs.Cancel = True
            Else
                ' Column 0 holds the RecID written by DisplaySearchResults.
                m_Results = m_oDB.GetRecordData(CInt(Tree_Alternatives.CellText(m_SelectedAlternative, 0)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' After KeyPress has set m_bEdit, the key release opens the editor on the highlighted query
    ''' cell.
    ''' </summary>
    Private Sub frmDBLookup_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If m_bEdit = True Then
            m_bEdit = False
            Tree_Alternatives.StartEdit(0, CShort(m_StartColumn))
        End If
    End Sub

    ''' <summary>
    ''' Puts the typed characters into the cell, saves the old value for a possible cancel, places
    ''' the caret after the text and opens the editor.
    ''' </summary>
    Private Sub Tree_Alternatives_KeyUpEvent(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_KeyUpEvent) Handles Tree_Alternatives.KeyUpEvent
        'Transfer typed text to active cell
        If m_bEdit = True Then
            m_bEdit = False
            m_sOrgValue = Tree_Alternatives.CellText(0, CShort(m_StartColumn))
            Tree_Alternatives.CellText(0, CShort(m_StartColumn)) = m_sTypedText
            Tree_Alternatives.SetCellEditSelection(CShort(Len(m_sTypedText)), CShort(Len(m_sTypedText)))
            Tree_Alternatives.StartEdit(0, CShort(m_StartColumn))
        End If
    End Sub

    ''' <summary>
    ''' Form-level keys: Escape closes, F2 edits, Left and Right move the highlighted query cell,
    ''' Enter accepts or searches, and Delete clears the cell.
    ''' </summary>
    Private Sub frmDBLookup_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Select Case eventArgs.KeyCode
            Case Keys.Escape
                Me.Close()
            Case Keys.F2
                Tree_Alternatives.StartEdit(0, CShort(m_StartColumn))

            Case Keys.Left
                If (m_StartColumn > 0) Then SetCellSelection(m_StartColumn - 1)
            Case Keys.Right
                If (m_StartColumn < Tree_Alternatives.Columns - 2) Then SetCellSelection(m_StartColumn + 1)

            Case Keys.Enter
                ' KeyEventArgs.Shift is a Boolean, and True is -1, so "And 2" is non-zero exactly
                ' when Shift is held; Shift+Enter accepts the selected row.
                If (eventArgs.Shift And 2) > 0 Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Close()
                End If
                ' Plain Enter searches only while the query row is selected.
                If (eventArgs.Shift And 3) = 0 AndAlso Tree_Alternatives.Selected(0) = True Then
                    Search()
                End If
            Case Keys.Delete
                Tree_Alternatives.CellText(0, CShort(m_StartColumn)) = ""
        End Select

    End Sub

    ''' <summary>
    ''' Grid-level keys. Unlike the form handler, Left stops at column 2, and moves also scroll the
    ''' new cell into view.
    ''' </summary>
    Private Sub Tree_Alternatives_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_KeyDownEvent) Handles Tree_Alternatives.KeyDownEvent
        If eventArgs.keyCode = Keys.Escape Then
            Me.Close()

        ElseIf eventArgs.keyCode = Keys.F2 Then
            If m_StartColumn > 1 Then Tree_Alternatives.StartEdit(0, CShort(m_StartColumn))

        ElseIf eventArgs.keyCode = Keys.Left Then
            If m_StartColumn > 2 Then
                SetCellSelection(m_StartColumn - 1)
                Tree_Alternatives.MakeCellVisible(0, CShort(m_StartColumn))
            End If

        ElseIf eventArgs.keyCode = Keys.Right Then
            If m_StartColumn < (Tree_Alternatives.Columns - 1) Then
                SetCellSelection(m_StartColumn + 1)
                Tree_Alternatives.MakeCellVisible(0, CShort(m_StartColumn))
            End If

        ElseIf eventArgs.keyCode = Keys.Delete Then
            Tree_Alternatives.CellText(0, CShort(m_StartColumn)) = ""

        End If
    End Sub

    ''' <summary>
    ''' Keys typed in the grid start an edit of the highlighted query cell rather than going to the
    ''' grid.
    ''' </summary>
    Private Sub Tree_Alternatives_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_KeyPressEvent) Handles Tree_Alternatives.KeyPressEvent
        Select Case eventArgs.keyAscii
            Case 8 'backspace
                ' Backspace clears the cell and sets m_bEdit, so KeyUp opens the editor on an
                ' empty cell.
                Tree_Alternatives.CellText(0, CShort(m_StartColumn)) = ""
                Tree_Alternatives.SetCellEditSelection(CShort(1), CShort(1))
                m_bEdit = True
                eventArgs.keyAscii = 0

            ' Tab is swallowed so it does not move focus out of the grid.
            Case 9 'tab
                eventArgs.keyAscii = 0

            ' Key code 10 arrives for Ctrl+Enter, which accepts the selected row.
            Case 10 'ctrl + return
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Close()
            Case 13 'return
                Search()
            Case Else
                ' Each character is buffered and swallowed; KeyUp then writes the whole buffer
                ' into the cell.
                m_sTypedText = m_sTypedText + Chr(eventArgs.keyAscii).ToString
                eventArgs.keyAscii = 0
                m_bEdit = True
        End Select
    End Sub

    Private Sub frmDBLookup_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' With an immediate search, ShowSearchDialog has already built and filled the grid, so it
        ' is left as is.
        If m_SearchImmediately = False Then
            InitTreeGrid(m_oDB)
            UltraStatusBar1.Text = m_oResMgr.GetString("EnterQuery")
        End If

        SetCellSelection(m_StartColumn)

    End Sub

    ''' <summary>
    ''' Moves the highlight in the query row: the old cell goes back to the query blue, and the new
    ''' cell turns yellow. m_StartColumn ends up as ColNum.
    ''' </summary>
    Private Sub SetCellSelection(ByVal ColNum As Integer)
        If m_StartColumn > -1 Then Tree_Alternatives.CellBackColor(0, CShort(m_StartColumn)) = (RGB(195, 220, 240))
        m_StartColumn = ColNum

        If m_StartColumn > -1 Then Tree_Alternatives.CellBackColor(0, CShort(m_StartColumn)) = (RGB(255, 255, 128))

    End Sub

    ''' <summary>
    ''' The query row uses cell selection so one field cell can be highlighted; result rows use
    ''' whole-row selection.
    ''' </summary>
    Private Sub Tree_Alternatives_SelectionChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Tree_Alternatives.SelectionChanged
        If Tree_Alternatives.ListIndex = 0 Then
            Tree_Alternatives.SelectStyle = 2
            SetCellSelection(m_StartColumn)
        Else
            Tree_Alternatives.SelectStyle = 0
        End If
    End Sub

    ''' <summary>
    ''' With no result rows, OK acts as Cancel; Closing still rejects OK while the query row is
    ''' selected.
    ''' </summary>
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        If Tree_Alternatives.ListCount > 1 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    Private Sub Tree_Alternatives_ItemDblClick(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles Tree_Alternatives.ItemDblClick
        'If there was a click in the alternatives grid but not the dblclick,
        'both _ItemClickAgain and _ItemDblClick are triggered.
        If eventArgs.index > 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        ElseIf eventArgs.colNum > 1 Then
            'dbl click in query grid but not on first cell
            'click has already set focus on same cell, so call setfocus directly
            ' set cell selection to clicked cell
            SetCellSelection(eventArgs.colNum)
            Tree_Alternatives.StartEdit(0, CShort(eventArgs.colNum))
        End If
    End Sub

    Private Sub Tree_Alternatives_ItemClickAgain(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles Tree_Alternatives.ItemClickAgain
        'If event triggered by query grid then reset focus to query row
        If eventArgs.index = 0 And eventArgs.colNum > 1 Then
            'start edit
            Tree_Alternatives.StartEdit(0, CShort(eventArgs.colNum))
        End If
    End Sub

    ''' <summary>
    ''' Handles three cases: a click on a query field cell moves the highlight, a left click on a
    ''' column header (index -1) sorts the results, and any other click is ignored.
    ''' </summary>
    Private Sub Tree_Alternatives_ItemClick(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) Handles Tree_Alternatives.ItemClick
        'Check if query grid was clicked.
        'If so, set focus back to query grid and set current cell selection
        Dim iColumn As Integer
        Dim iCurrent As Integer
        Dim iRow As Integer
        Dim i As Integer
        Dim sInputRow(Tree_Alternatives.Columns - 1) As String

        If eventArgs.index = 0 And eventArgs.colNum > 1 Then
            'Click on query grid. Make this the current cell selection
            SetCellSelection(eventArgs.colNum)
            Return
        ElseIf eventArgs.index <> -1 Then
            Return
        ElseIf eventArgs.button <> Galtarix.Memphis.TreeGrid.ButtonConstants.invMpsLeftButton Then
            Return
        End If

        ' Sorting moves every row, so the query row is saved first and put back on top afterwards.
        Tree_Alternatives.BulkUpdate = True
        For iColumn = 0 To Tree_Alternatives.Columns - 1
            sInputRow(iColumn) = Tree_Alternatives.CellText(0, CShort(iColumn))
        Next iColumn
        iCurrent = Tree_Alternatives.ListIndex
        If m_SortTypeConstants = Galtarix.Memphis.TreeGrid.SortTypeConstants.invStringAsc Then
            m_SortTypeConstants = Galtarix.Memphis.TreeGrid.SortTypeConstants.invStringDesc
        ElseIf m_SortTypeConstants = Galtarix.Memphis.TreeGrid.SortTypeConstants.invStringDesc Then
            m_SortTypeConstants = Galtarix.Memphis.TreeGrid.SortTypeConstants.invStringAsc
        End If
        Tree_Alternatives.SortDependents(-1, eventArgs.colNum, m_SortTypeConstants)
        ' The query row is found by its ItemData tag, since sorting may have moved it.
        iRow = Tree_Alternatives.FindItemData(0, CShort((nCONTEXTID * 2) + 40))
        Tree_Alternatives.RemoveItem(iRow)
        Tree_Alternatives.InsertItem(0, "")

        For iColumn = 0 To Tree_Alternatives.Columns - 1
            Tree_Alternatives.CellText(0, CShort(iColumn)) = sInputRow(CShort(iColumn))
            If iColumn > 1 Then
                Tree_Alternatives.CellBackColor(0, CShort(iColumn)) = (RGB(195, 220, 240))
            End If
        Next iColumn

        SetCellSelection(m_StartColumn)
        Tree_Alternatives.ItemData(0) = (nCONTEXTID * 2) + 40

        ' Stripes are repainted because they are tied to row positions, which sorting has changed.
        For i = 1 To Tree_Alternatives.ListCount - 1
            For iColumn = 2 To Tree_Alternatives.Columns - 1
                If (i Mod 2) = 0 Then
                    Tree_Alternatives.CellBackColor(CShort(i), CShort(iColumn)) = (RGB(245, 245, 245))
                Else
                    Tree_Alternatives.CellBackColor(CShort(i), CShort(iColumn)) = (RGB(255, 255, 255))
                End If
            Next iColumn
        Next i

        ' The same row index is restored, which may now show a different record.
        Tree_Alternatives.ListIndex = iCurrent
        Tree_Alternatives.BulkUpdate = False
    End Sub

    Private Sub GroupBox_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles GroupBox.KeyDown

        Select Case eventArgs.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Runs a search from the query row's visible field cells and shows the results; it refuses
    ''' when all of those cells are empty.
    ''' </summary>
    Private Sub Search()
        Dim iCount As Integer
        Dim bHasQuery As Boolean
        Dim oResItems As CscDatabaseResItems = Nothing
        Dim aStr(m_VisibleDBFieldCount - 1) As String
        Dim aRes(m_VisibleDBFieldCount - 1) As Integer
        bHasQuery = False

        ' The search is refused only when every visible query cell is empty.
        For iCount = 0 To m_VisibleDBFieldCount - 1
            ' One non-empty cell is enough to allow the search.
            If Tree_Alternatives.CellText(0, CShort(iCount + 2)) <> "" Then bHasQuery = True
        Next iCount

        If bHasQuery = False Then
            MsgBox(m_oResMgr.GetString("NoQuery"), MsgBoxStyle.Exclamation, Caption)
            Tree_Alternatives.Focus()
            Exit Sub
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Text = m_Caption + " (Searching...)"

        For iCount = 0 To m_VisibleDBFieldCount - 1
            aStr(iCount) = Tree_Alternatives.CellText(0, CShort(iCount + 2))
            ' A 0 for every field means no context information is used in the query.
            aRes(iCount) = 0
        Next iCount

        Try
            oResItems = m_oDB.Search(aStr, aRes, m_QueryEvalMode, m_MaxResults)
        Catch exp As Exception
            MsgBox(m_oResMgr.GetString("InvalidQuery") + vbCrLf + exp.Message, MsgBoxStyle.Exclamation, Caption)
        End Try

        ' Also runs after a failed search, with Nothing, leaving only the query row.
        DisplaySearchResults(oResItems)

        Me.Text = m_Caption
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub Tree_Alternatives_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles Tree_Alternatives.AfterEdit
        ' Marks the edit as committed so PostEdit does not restore the old value.
        m_bEditCanceled = False
    End Sub

    Private Sub Tree_Alternatives_PostEdit(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_PostEditEvent) Handles Tree_Alternatives.PostEdit
        'Also called by Escape
        If m_bEditCanceled And Len(m_sOrgValue) > 0 Then Tree_Alternatives.CellText(0, CShort(m_StartColumn)) = m_sOrgValue
        ' The flag, the saved value and the typing buffer are reset after every edit, so the next
        ' edit starts clean.
        m_bEditCanceled = True

        m_sOrgValue = ""
        m_sTypedText = ""
        UltraStatusBar1.Text = m_oResMgr.GetString("StartSearch")
    End Sub

    Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ' Opens help for this dialog's context id.
        modHelp.ShowHelp(0, nCONTEXTID, System.Reflection.Assembly.GetExecutingAssembly, Caption, "")
    End Sub

#End Region

End Class
