' Edits a project's class-level result matrix exceptions in a grid, where each row pairs a
' destination class with a source class and carries a status and a comment. On load, the project's
' exceptions are copied into a local list of ResultMatrixException objects that is bound to the
' grid, and the whole class hierarchy is flattened into one sorted master drop-down list. Grid
' events write edits into that list, then refresh the row so InitializeRow rebuilds its
' drop-downs, cell locks and the enabled state of the Add, Delete and Close commands. Any edit
' raises ClassExceptionChanged, which marks the dialog modified. The project's collection is
' rewritten from the local list only when Close is pressed after a modification.
Option Strict On
Option Explicit On
Imports System.Windows.Forms
Imports System.Resources
Imports System.Drawing.SystemIcons
Imports System.Drawing
Imports Galtarix.OEM
Imports Galtarix.Shared
Imports Galtarix.ProjectBuilder.clsBenchmarkCommon
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Cascade.Project

Partial Public Class dlgClassExceptions

    ''' <summary>
    ''' Data value of the "[All derived classes]" entry that goes at the top of a source drop-down;
    ''' it is kept apart from -1, which marks an unset field in a row.
    ''' </summary>
    Friend Shared ALL_DERIVED_CLASSES_ITEM As Integer = -2

    ''' <summary>
    ''' Keys of the four unbound columns added in InitializeGridLayout; InitializeGridRow copies
    ''' each row's list-object values into these cells, and the bound property columns stay hidden.
    ''' </summary>
    Private Const COL_DESTINATION_CLASS As String = "C1"
    Private Const COL_SOURCE_CLASS As String = "C2"
    Private Const COL_EXCEPTION_STATUS As String = "C3"
    Private Const COL_COMMENT As String = "C4"

    ''' <summary>
    ''' Help context identifier passed to ShowHelp for both F1 and the Help button.
    ''' </summary>
    Private Const CONTEXTID_CLASS_LEVEL_EXCEPTION As Integer = 6500

    ''' <summary>
    ''' Integer codes stored in ResultMatrixException.ExceptionStatus and offered in the status
    ''' drop-down; a row holds -1 until a status is chosen.
    ''' </summary>
    Friend Enum ResultMatrixExceptionStatus
        Valid = 1
        Unclassified = 2
    End Enum

    ''' <summary>
    ''' Stops InitializeGridLayout from adding the unbound columns twice; the GridDataSource setter
    ''' clears it so that a rebind builds the layout again.
    ''' </summary>
    Private m_bInitialized As Boolean = False
    ''' <summary>
    ''' Set once by the ClassExceptionChanged handler; btnClose_Click uses it to decide whether to
    ''' write the local list back into the project.
    ''' </summary>
    Private m_bModified As Boolean = False
    Private m_Project As CscProject
    Private m_oResMgr As ResourceManager = New ResourceManager("Galtarix.ProjectBuilder.dlgClassExceptions_lng", GetType(dlgClassExceptions).Module.Assembly)
    ''' <summary>
    ''' Working copy bound to the grid; the project's own collection is not touched until
    ''' SaveClassesExceptionsChanges runs.
    ''' </summary>
    Private m_ResultMatrixExceptionsList As List(Of ResultMatrixException) = Nothing
    ''' <summary>
    ''' Master list of every class, built once at load; each cell gets a clone, so removing or
    ''' inserting items for one row never changes this list.
    ''' </summary>
    Private m_allClassesValueList As New ValueList
    ''' <summary>
    ''' Active row index captured in BeforeToolActivate, so a toolbar Delete acts on the row that
    ''' was active when the tool was pressed.
    ''' </summary>
    Private m_currentGridRowIndex As Integer = 0

    Private Event ClassExceptionChanged()

    Public Sub New(ByVal project As CscProject)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        m_Project = project
    End Sub

    ''' <summary>
    ''' Rebinding goes through this setter so the layout flag is reset before the grid fires
    ''' InitializeLayout again.
    ''' </summary>
    Private Property GridDataSource() As Object
        Get
            Return grid.DataSource
        End Get
        Set(ByVal value As Object)
            m_bInitialized = False
            grid.SuspendLayout()

            ' Clearing the source first makes the grid drop its old binding even when the same
            ' list instance is assigned again.
            grid.DataSource = Nothing
            grid.DataSource = value
            grid.DataBind()

            grid.ResumeLayout()
        End Set
    End Property

    ''' <summary>
    ''' The master class list must be filled before binding, because binding fires InitializeRow,
    ''' which clones that list for every row.
    ''' </summary>
    Private Sub InitializeClassExceptionsDialog()
        ' Starts from the project's base classes; the level argument is only passed down the
        ' recursion.
        SetClassValueList(m_Project.BaseClasses, 1)

        SetClassExceptionsList()

        Me.GridDataSource = m_ResultMatrixExceptionsList

        grid.Focus()
    End Sub

    ''' <summary>
    ''' Converts each project exception into a ResultMatrixException, turning the status enum into
    ''' an integer; the project collection is walked by 0-based index from 0 to Count - 1.
    ''' </summary>
    Private Sub SetClassExceptionsList()
        Dim resultMatrixException As ResultMatrixException
        Dim cscResultMatrixException As CscResultMatrixException = Nothing
        resultMatrixException = Nothing

        m_ResultMatrixExceptionsList = New List(Of ResultMatrixException)
        For i As Integer = 0 To m_Project.ResultMatrixExceptions.Count - 1
            cscResultMatrixException = m_Project.ResultMatrixExceptions.ItemByIndex(i)

            resultMatrixException = New ResultMatrixException(cscResultMatrixException.DestinationClassID, _
                                                              cscResultMatrixException.SourceClassID, _
                                                              CInt(cscResultMatrixException.ExceptionStatus), _
                                                              cscResultMatrixException.Comment)

            With resultMatrixException
                .DestinationClassId = cscResultMatrixException.DestinationClassID
                .SourceClassId = cscResultMatrixException.SourceClassID
                .ExceptionStatus = CInt(cscResultMatrixException.ExceptionStatus)
                .Comment = cscResultMatrixException.Comment
            End With

            m_ResultMatrixExceptionsList.Add(resultMatrixException)
        Next
    End Sub

    ''' <summary>
    ''' Replaces the project's collection wholesale: it is cleared, then one new
    ''' CscResultMatrixExceptionClass is added per list entry, in grid order.
    ''' </summary>
    Private Sub SaveClassesExceptionsChanges()
        'Clear all the record in result Matrix Exception
        m_Project.ResultMatrixExceptions.Clear()

        For Each resultMatrixException As ResultMatrixException In m_ResultMatrixExceptionsList
            Dim cscResultMatrixException As New CscResultMatrixExceptionClass

            With cscResultMatrixException
                .DestinationClassID = resultMatrixException.DestinationClassId
                .SourceClassID = resultMatrixException.SourceClassId
                ' The integer status goes back to the project's enum type, which mirrors the CInt
                ' conversion done at load.
                .ExceptionStatus = CType(resultMatrixException.ExceptionStatus, CscResultMatrixExceptionStatus)
                .Comment = resultMatrixException.Comment

                'Recreate new Result Matrix Exception
                m_Project.ResultMatrixExceptions.Add(cscResultMatrixException)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Builds the master list depth-first, with the siblings at each level sorted by name and each
    ''' class followed at once by its own subclasses. Example: base classes B and A, where A has
    ''' child A2, give the order A, A2, B. SubClasses is read from index 1 to Count.
    ''' </summary>
    Private Sub SetClassValueList(ByVal SubClasses As CscClasses, ByVal Level As Integer)
        Dim i As Integer
        Dim cscClass As CscClass
        Dim classCollection As New ArrayList

        For i = 1 To SubClasses.Count
            ' The classes are copied into an ArrayList so they can be sorted without changing the
            ' project's collection.
            classCollection.Add(SubClasses(i))
        Next

        'Sort the classes alphabetically
        classCollection.Sort(New SortCscClassesAlphabetically)

        For i = 0 To classCollection.Count - 1
            cscClass = CType(classCollection.Item(i), CscClass)

            ' The item's data value is the class ID and its display text is the class name, so the
            ' grid cells store IDs but show names.
            m_allClassesValueList.ValueListItems.Add(New ValueListItem(cscClass.ClassID, cscClass.Name))
            SetClassValueList(cscClass.SubClasses, Level + 1)
        Next
    End Sub

    ''' <summary>
    ''' Runs from the grid's InitializeLayout event. It hides every bound column and adds four
    ''' unbound columns that the row initialisation fills in.
    ''' </summary>
    Private Sub InitializeGridLayout(ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
        If m_bInitialized Then Exit Sub

        Dim column As UltraGridColumn
        For Each column In e.Layout.Bands(0).Columns
            '' Hides all the column
            column.Hidden = True
        Next

        'Grid column/layout properties
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        e.Layout.Override.AllowGroupBy = DefaultableBoolean.False
        e.Layout.Override.AllowGroupMoving = AllowGroupMoving.NotAllowed
        e.Layout.Override.AllowGroupSwapping = AllowGroupSwapping.NotAllowed
        e.Layout.Override.AllowColMoving = AllowColMoving.NotAllowed
        e.Layout.Override.AllowColSwapping = AllowColSwapping.NotAllowed
        e.Layout.Override.WrapHeaderText = DefaultableBoolean.True

        ' Row and column selection are disabled, so the user works only with cell activation and
        ' drop-downs.
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.None

        ' With ResizeAllColumns, the equal widths of 50 given below act as equal shares of the
        ' grid width.
        e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

        'Create 1st column child - Destination Class
        column = e.Layout.Bands(0).Columns.Add()
        column.Key = COL_DESTINATION_CLASS

        column.Header.Caption = m_oResMgr.GetString("ColumnDestinationClassHeader")

        column.Header.ToolTipText = m_oResMgr.GetString("ColumnDestinationClassTooltip")
        column.Header.Appearance.TextTrimming = TextTrimming.EllipsisCharacter
        column.Width = 50
        ' The drop-down columns hold integer IDs; the value list attached per cell supplies the
        ' text that is shown.
        column.DataType = GetType(Int32)
        ' DropDownList limits the cell to items in its value list, so no free text can reach the
        ' integer value.
        column.Style = UltraWinGrid.ColumnStyle.DropDownList
        column.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        column.CellClickAction = CellClickAction.Edit

        'Create 2nd column child - Source Class
        column = e.Layout.Bands(0).Columns.Add()
        column.Key = COL_SOURCE_CLASS

        column.Header.Caption = m_oResMgr.GetString("ColumnSourceClassHeader")

        column.Header.ToolTipText = m_oResMgr.GetString("ColumnSourceClassTooltip")
        column.Header.Appearance.TextTrimming = TextTrimming.EllipsisCharacter
        column.Width = 50
        column.DataType = GetType(Int32)
        column.Style = UltraWinGrid.ColumnStyle.DropDownList
        column.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        column.CellClickAction = CellClickAction.Edit

        'Create 3rd column child - Exception Status
        column = e.Layout.Bands(0).Columns.Add()
        column.Key = COL_EXCEPTION_STATUS

        column.Header.Caption = m_oResMgr.GetString("ColumnExceptionStatusHeader")

        column.Header.ToolTipText = m_oResMgr.GetString("ColumnExceptionStatusTooltip")
        column.Header.Appearance.TextTrimming = TextTrimming.EllipsisCharacter
        column.Width = 50
        column.DataType = GetType(Int32)
        column.Style = UltraWinGrid.ColumnStyle.DropDownList
        column.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        column.CellClickAction = CellClickAction.Edit

        'Create 4th column child - Comment
        column = e.Layout.Bands(0).Columns.Add()
        column.Key = COL_COMMENT

        column.Header.Caption = m_oResMgr.GetString("ColumnCommentHeader")

        column.Header.ToolTipText = m_oResMgr.GetString("ColumnCommentTooltip")
        column.Header.Appearance.TextTrimming = TextTrimming.EllipsisCharacter
        column.Width = 50
        column.DataType = GetType(String)
        ' New comment cells start empty rather than null.
        column.DefaultCellValue = String.Empty
        column.CellActivation = Activation.AllowEdit
        column.Style = UltraWinGrid.ColumnStyle.Edit
        column.CellClickAction = CellClickAction.Edit

        ' Set only after all columns exist, so a second InitializeLayout on the same binding
        ' leaves the layout as it is.
        m_bInitialized = True
    End Sub

    ''' <summary>
    ''' Runs for each row on binding and on every refresh. It rebuilds the row's drop-downs, copies
    ''' the list-object values into the unbound cells, locks each cell until the one before it is
    ''' chosen, and updates the Add, Close and context-menu commands.
    ''' </summary>
    Private Sub InitializeGridRow(ByVal e As InitializeRowEventArgs)
        If e.Row.ListObject Is Nothing Then Return

        Dim data As ResultMatrixException = TryCast(e.Row.ListObject, ResultMatrixException)
        e.Row.Cells(COL_DESTINATION_CLASS).ValueList = GetDestClassesValueList()
        ' The source list is not filtered, so the destination class itself stays selectable; the
        ' status list then decides what that pairing allows.
        e.Row.Cells(COL_SOURCE_CLASS).ValueList = GetSourceClassesValueList(data.DestinationClassId, False)

        ' Valid is offered only when source and destination differ. Example: destination 5 with
        ' source 5 offers only Unclassified, while destination 5 with source 8 offers both.
        e.Row.Cells(COL_EXCEPTION_STATUS).ValueList = GetExceptionStatusValueList(Not (data.DestinationClassId.Equals(data.SourceClassId)))

        ' -1 marks an unset destination; while it is unset the source cell is read-only and
        ' greyed.
        If Not data.DestinationClassId.Equals(-1) Then
            e.Row.Cells(COL_DESTINATION_CLASS).Value = data.DestinationClassId
            e.Row.Cells(COL_SOURCE_CLASS).Activation = Activation.AllowEdit
            e.Row.Cells(COL_SOURCE_CLASS).Appearance.BackColor = Color.White
        Else
            ' Nothing leaves the cell blank instead of showing -1.
            e.Row.Cells(COL_DESTINATION_CLASS).Value = Nothing
            e.Row.Cells(COL_SOURCE_CLASS).Activation = Activation.NoEdit
            e.Row.Cells(COL_SOURCE_CLASS).Appearance.BackColor = Color.WhiteSmoke
        End If

        ' The status and comment cells open only once a source is chosen.
        If Not data.SourceClassId.Equals(-1) Then
            e.Row.Cells(COL_SOURCE_CLASS).Value = data.SourceClassId
            e.Row.Cells(COL_EXCEPTION_STATUS).Activation = Activation.AllowEdit
            e.Row.Cells(COL_COMMENT).Activation = Activation.AllowEdit
            e.Row.Cells(COL_EXCEPTION_STATUS).Appearance.BackColor = Color.White
            e.Row.Cells(COL_COMMENT).Appearance.BackColor = Color.White
        Else
            e.Row.Cells(COL_SOURCE_CLASS).Value = Nothing
            e.Row.Cells(COL_EXCEPTION_STATUS).Activation = Activation.NoEdit
            e.Row.Cells(COL_COMMENT).Activation = Activation.NoEdit
            e.Row.Cells(COL_EXCEPTION_STATUS).Appearance.BackColor = Color.WhiteSmoke
            e.Row.Cells(COL_COMMENT).Appearance.BackColor = Color.WhiteSmoke
        End If

        If Not data.ExceptionStatus.Equals(-1) Then
            e.Row.Cells(COL_EXCEPTION_STATUS).Value = data.ExceptionStatus
        Else
            e.Row.Cells(COL_EXCEPTION_STATUS).Value = Nothing
        End If

        e.Row.Cells(COL_COMMENT).Value = data.Comment

        ' Validity covers all rows, not just this one, so a single incomplete row disables Add,
        ' Close and the context Add item.
        Dim blnIsDataValid As Boolean = IsGridDataValid()
        utmColumns.Tools("AddException").SharedProps.Enabled = blnIsDataValid
        AddExceptionToolStripMenuItem.Enabled = blnIsDataValid

        btnClose.Enabled = blnIsDataValid
    End Sub

    ''' <summary>
    ''' Only the comment column is handled here; drop-down columns are written back in
    ''' grid_AfterCellListCloseUp. The text is stored on each change, using the grid row index as
    ''' the list index, so rows must stay in list order.
    ''' </summary>
    Private Sub GridCellChange(ByVal e As CellEventArgs)
        Select Case e.Cell.Column.Key
            Case COL_COMMENT
                DirectCast(GridDataSource, List(Of ResultMatrixException)).Item(e.Cell.Row.Index).Comment = e.Cell.Text
                RaiseEvent ClassExceptionChanged()
                e.Cell.Row.Update()
        End Select
    End Sub

    ''' <summary>
    ''' Returns a clone of the master class list, with "[All derived classes]" inserted first when
    ''' the destination class has subclasses. When asked, it also removes the destination class
    ''' itself.
    ''' </summary>
    Private Function GetSourceClassesValueList(ByVal destinationClsId As Integer, Optional ByVal filterListByDesId As Boolean = False) As ValueList
        Dim valueItem As ValueListItem
        Dim valueList As ValueList = m_allClassesValueList.Clone

        'Add entry for [All derived classes] to the cloned list
        If (m_Project.ClassByID(destinationClsId) IsNot Nothing) AndAlso _
            (m_Project.ClassByID(destinationClsId).SubClasses IsNot Nothing) AndAlso _
            (m_Project.ClassByID(destinationClsId).SubClasses.Count > 0) Then
            valueList.ValueListItems.Insert(0, New ValueListItem(ALL_DERIVED_CLASSES_ITEM, m_oResMgr.GetString("GridStatusComboItemAll")))
        End If

        ' A Select Case on a Boolean; the only case handled is True, which removes the destination
        ' from the list.
        Select Case filterListByDesId
            Case True
                valueItem = valueList.FindByDataValue(destinationClsId)
                If valueItem IsNot Nothing Then valueList.ValueListItems.Remove(valueItem)
        End Select

        Return valueList
    End Function

    ''' <summary>
    ''' Clone of the master list without the project's default class; a DefaultClassId of zero or
    ''' less leaves every class in the list.
    ''' </summary>
    Private Function GetDestClassesValueList() As ValueList
        Dim valueItem As ValueListItem, valueList As ValueList

        valueList = m_allClassesValueList.Clone

        'Filter out the default class
        If m_Project.DefaultClassId > 0 Then
            valueItem = valueList.FindByDataValue(m_Project.DefaultClassId)
            If Not valueItem Is Nothing Then valueList.ValueListItems.Remove(valueItem)
        End If

        Return valueList
    End Function

    ''' <summary>
    ''' Unclassified is always present and comes last; Valid is added first only when the caller
    ''' allows it.
    ''' </summary>
    Private Function GetExceptionStatusValueList(ByVal addValidItem As Boolean) As ValueList
        Dim valueList As New ValueList

        If addValidItem = True Then
            valueList.ValueListItems.Add(dlgClassExceptions.ResultMatrixExceptionStatus.Valid, m_oResMgr.GetString("GridStatusComboItemValid"))
        End If

        valueList.ValueListItems.Add(dlgClassExceptions.ResultMatrixExceptionStatus.Unclassified, m_oResMgr.GetString("GridStatusComboItemUnclassified"))

        Return valueList
    End Function

    ''' <summary>
    ''' Moves to the next cell. If the active column index is the same after the NextCell action,
    ''' the move is taken as having reached the end, and focus goes on to the next control on the
    ''' form.
    ''' </summary>
    Private Function TriggerTabKey() As Boolean
        'The content of this function is based on the recommendation from: Infragistics Newsletter - 1st Quarter 2006
        'It's in section "Theres A TabNavigation Enum in the UltraGridAction..."
        '
        'Http://www.infragistics.com/updates/NET_v2005vol4/win/UGrid_2x.nsf/News-UGridTabNavigationEnum?OpenDocument

        If Not grid.ActiveCell Is Nothing Then
            Dim priorColumn As Integer = grid.ActiveCell.Column.Index
            grid.PerformAction(UltraGridAction.NextCell, False, False)
            '' If we reached the last cell of the row with "Tab" key, move focus to next control
            '' If we are not then we need to stay on the grid and move ActiveCell focus
            '' to the first cell of the next row
            If grid.ActiveCell.Column.Index.Equals(priorColumn) Then
                ActivateNextControl()
            End If
        End If
    End Function

    ''' <summary>
    ''' The active cell is deselected and deactivated first, so the grid keeps no active cell. Focus
    ''' then moves forward through tab stops, including nested controls, and wraps around.
    ''' </summary>
    Private Sub ActivateNextControl()
        If Not grid.ActiveCell Is Nothing Then
            grid.ActiveCell.Selected = False
            grid.ActiveCell.Activated = False
        End If
        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
    End Sub

    ''' <summary>
    ''' Reads the cell values rather than the list, so it depends on InitializeGridRow having copied
    ''' the values across. It returns True for an empty grid and False as soon as any row lacks a
    ''' destination, source or status.
    ''' </summary>
    Private Function IsGridDataValid() As Boolean
        Dim row As UltraGridRow

        'Check if there is data is not valid
        For Each row In grid.Rows
            If ((row.Cells(COL_DESTINATION_CLASS).Value Is Nothing) Or _
                (row.Cells(COL_SOURCE_CLASS).Value Is Nothing)) Or _
                (row.Cells(COL_EXCEPTION_STATUS).Value Is Nothing AndAlso grid.Rows.Count > 0) Then
                Return False    'Data is invalid
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' New rows start with -1 placeholders, which InitializeGridRow shows as blank cells with only
    ''' the destination cell open.
    ''' </summary>
    Private Sub AddRow()
        'Add a new row.
        m_ResultMatrixExceptionsList.Add(New ResultMatrixException(-1, -1, -1, String.Empty))
        ' Firing InitializeRow for every row also recomputes validity, and the blank new row
        ' disables Add and Close until it is complete.
        grid.Rows.Refresh(RefreshRow.FireInitializeRow)

        If grid.Rows.Count > 0 Then
            'Set the activated cell of the just-added row to the destination class cell
            grid.Rows(grid.Rows.Count - 1).Cells(COL_DESTINATION_CLASS).Activate()
            SetCellInEditMode()
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation and then removes the entry at rowIndex from the list. The toolbar
    ''' passes the index captured before the tool activated; the context menu passes the current
    ''' active row.
    ''' </summary>
    Private Sub DeleteRow(ByVal rowIndex As Integer)
        Dim dlgResult As DialogResult

        dlgResult = MessageBox.Show(m_oResMgr.GetString("Message_ConfirmDeleteException"), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo)

        If dlgResult = DialogResult.Yes Then
            'Delete the active row in the grid
            If Not grid.ActiveRow Is Nothing Then
                'Remove the active row in the GridDataSource list
                m_ResultMatrixExceptionsList.RemoveAt(rowIndex)
                ' The refresh re-initialises the rows left after the removal.
                grid.Rows.Refresh(RefreshRow.FireInitializeRow)

                If grid.Rows.Count > 0 Then
                    'Set the activated row to the last row
                    grid.Rows(grid.Rows.Count - 1).Activate()

                    'Enable the delete button
                    utmColumns.Tools("DeleteException").SharedProps.Enabled = True
                    DeleteExceptionToolStripMenuItem.Enabled = True
                Else
                    utmColumns.Tools("DeleteException").SharedProps.Enabled = False
                    DeleteExceptionToolStripMenuItem.Enabled = False
                End If

                ' Add, the context Add item and Close all follow the validity of the remaining
                ' rows; the two command lines below copy the toolbar state.
                utmColumns.Tools("AddException").SharedProps.Enabled = IsGridDataValid()
                AddExceptionToolStripMenuItem.Enabled = utmColumns.Tools("AddException").SharedProps.Enabled

                btnClose.Enabled = utmColumns.Tools("AddException").SharedProps.Enabled

                RaiseEvent ClassExceptionChanged()
            End If
        Else
            ' When the user declines, the row that was targeted is made active again.
            grid.Rows(rowIndex).Activate()
        End If
    End Sub

    ''' <summary>
    ''' Opens the drop-down of an active list cell, or puts the comment cell into edit mode. It
    ''' returns True only if it changed something, which the Space handler uses to decide whether to
    ''' swallow the key.
    ''' </summary>
    Private Function SetCellInEditMode() As Boolean
        Dim retVal As Boolean = False

        If Not grid.ActiveRow Is Nothing Then
            If grid.ActiveRow.Cells(COL_DESTINATION_CLASS).Activated Then
                If Not grid.ActiveRow.Cells(COL_DESTINATION_CLASS).ValueList.IsDroppedDown Then
                    Debug.Print("Set 1st Column in Edit Mode")
                    grid.ActiveRow.Cells(COL_DESTINATION_CLASS).DroppedDown = True
                    retVal = True
                End If
            ElseIf grid.ActiveRow.Cells(COL_SOURCE_CLASS).Activated Then
                If Not grid.ActiveRow.Cells(COL_SOURCE_CLASS).ValueList.IsDroppedDown Then
                    Debug.Print("Set 2nd Column in Edit Mode")
                    grid.ActiveRow.Cells(COL_SOURCE_CLASS).DroppedDown = True
                    retVal = True
                End If
            ElseIf grid.ActiveRow.Cells(COL_EXCEPTION_STATUS).Activated Then
                If Not grid.ActiveRow.Cells(COL_EXCEPTION_STATUS).ValueList.IsDroppedDown Then
                    Debug.Print("Set 3rd Column in Edit Mode ")
                    grid.ActiveRow.Cells(COL_EXCEPTION_STATUS).DroppedDown = True
                    retVal = True
                End If
            ElseIf grid.ActiveRow.Cells(COL_COMMENT).Activated Then
                If Not grid.ActiveRow.Cells(COL_COMMENT).IsInEditMode Then
                    Debug.Print("Set 4th Column in Edit Mode")
                    grid.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    retVal = True
                End If
            End If
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Only the comment cell is taken out of edit mode here; drop-down cells are closed by their
    ''' own list handling.
    ''' </summary>
    Private Sub CancelCellEditMode()
        If Not grid.ActiveRow Is Nothing Then
            If Not grid.ActiveCell Is Nothing Then
                If grid.ActiveRow.Cells(COL_COMMENT).IsInEditMode Then
                    grid.PerformAction(UltraGridAction.ExitEditMode, False, False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' When a drop-down list cell is open, Home selects its first item and End selects its last. It
    ''' returns whether an item was selected, so the caller can suppress the key.
    ''' </summary>
    Private Function SelectActiveCellValueListItemByIndex(ByVal currentKey As Keys) As Boolean
        Dim itemSelected As Boolean

        If (grid.ActiveRow.Cells(COL_DESTINATION_CLASS).Activated Or _
            grid.ActiveRow.Cells(COL_SOURCE_CLASS).Activated Or _
                grid.ActiveRow.Cells(COL_EXCEPTION_STATUS).Activated) AndAlso _
                    grid.ActiveCell.ValueList.IsDroppedDown Then
            ' Example: with 7 items, End gives index 6 and Home gives 0.
            Dim itemIndex As Integer = CInt(IIf(currentKey.Equals(Keys.End), grid.ActiveCell.ValueList.ItemCount - 1, 0))

            Debug.Print("Selecting list item at index: " & CStr(itemIndex))
            grid.ActiveCell.ValueList.SelectedItemIndex = itemIndex

            itemSelected = True
        End If

        Return itemSelected
    End Function

    ''' <summary>
    ''' On a right-click, hit-tests the pointer position and activates the row under it, through a
    ''' cell or through the row selector, so the menu's Delete acts on that row. The menu is shown
    ''' even when no row is hit.
    ''' </summary>
    Private Sub ShowContextMenu(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim r As UltraGridCell
        Dim eMain As UIElement
        Dim pMain As Point
        Dim eRowSelect As RowSelectorUIElement = Nothing

        If e.Button = MouseButtons.Right Then
            pMain = New Point(e.X, e.Y)
            eMain = CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).DisplayLayout.UIElement.ElementFromPoint(pMain)
            r = CType(eMain.GetContext(GetType(UltraGridCell)), Infragistics.Win.UltraWinGrid.UltraGridCell)

            If Not r Is Nothing Then
                r.Row.Activated = True
            Else
                eRowSelect = CType(eMain.GetAncestor(GetType(RowSelectorUIElement)), Infragistics.Win.UltraWinGrid.RowSelectorUIElement)
                If Not eRowSelect Is Nothing Then
                    eRowSelect.Row.Activated = True
                End If
            End If

            ctxGridActions.Show(grid, pMain)
        End If
    End Sub

    Private Sub InternalShowHelp()
        ShowHelp(0, CONTEXTID_CLASS_LEVEL_EXCEPTION, Reflection.Assembly.GetEntryAssembly, m_IOEM.MsgBoxTitle, "")
    End Sub

    ''' <summary>
    ''' Closes with DialogResult.No; the local list is dropped and the project keeps its original
    ''' exceptions.
    ''' </summary>
    Private Sub CancelChanges()
        Me.DialogResult = Windows.Forms.DialogResult.No

        Me.Close()
    End Sub

#Region "Event Handler Private functions"
    ''' <summary>
    ''' Binds the data first, then sets the localised tooltips and menu texts.
    ''' </summary>
    Private Sub dlgClassExceptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Initialize the class level exceptions dialog
        InitializeClassExceptionsDialog()

        ''Set up string for the toolbars
        utmColumns.Tools("AddException").SharedProps.ToolTipText = m_oResMgr.GetString("AddExceptionTooltip")
        utmColumns.Tools("DeleteException").SharedProps.ToolTipText = m_oResMgr.GetString("DeleteExceptionTooltip")

        AddExceptionToolStripMenuItem.Text = m_oResMgr.GetString("CtxMenuItemAddException")
        DeleteExceptionToolStripMenuItem.Text = m_oResMgr.GetString("CtxMenuItemDeleteException")
    End Sub

    ''' <summary>
    ''' F1 opens help. Escape pressed while a cell is in edit mode is swallowed, so it ends the edit
    ''' instead of closing the dialog; otherwise Escape cancels the dialog.
    ''' </summary>
    Private Sub dlgClassExceptions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        ElseIf e.KeyCode = Keys.Escape Then
            If Not grid.ActiveCell Is Nothing AndAlso grid.ActiveCell.IsInEditMode Then
                Debug.Print("Escape key pressed in edit mode")
                e.SuppressKeyPress = True
            Else
                CancelChanges()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Add and Delete are disabled while a list is dropped down and are enabled again in
    ''' AfterCellListCloseUp.
    ''' </summary>
    Private Sub grid_BeforeCellListDropDown(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grid.BeforeCellListDropDown
        utmColumns.Tools("AddException").SharedProps.Enabled = False
        utmColumns.Tools("DeleteException").SharedProps.Enabled = False

        AddExceptionToolStripMenuItem.Enabled = False
        DeleteExceptionToolStripMenuItem.Enabled = False
    End Sub

    'Grid events
    Private Sub grid_AfterCellListCloseUp(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grid.AfterCellListCloseUp
        ' -1 stands for "no value" for both the old and the new value, so closing a list on a
        ' blank cell without choosing anything counts as unchanged.
        Dim blnIsValueChanged As Boolean = True
        Dim newValue As Integer = -1
        Dim oldValue As Integer = -1

        '' Retrieve value of old cell
        If Not e.Cell.Value Is Nothing Then
            oldValue = CType(e.Cell.Value, Int32)
        End If

        '' Retrieve value of new selected cell
        If Not e.Cell.ValueList.GetValue(e.Cell.Text, 0) Is Nothing Then
            newValue = CType(e.Cell.ValueList.GetValue(e.Cell.Text, e.Cell.ValueList.SelectedItemIndex), Int32)
        End If

        Select Case e.Cell.Column.Key
            ' A new destination clears source, status and comment, because the source and status
            ' choices both depend on the destination.
            Case COL_DESTINATION_CLASS
                If Not newValue.Equals(oldValue) Then
                    DirectCast(GridDataSource, List(Of ResultMatrixException)).Item(e.Cell.Row.Index).DestinationClassId = newValue
                    DirectCast(GridDataSource, List(Of ResultMatrixException)).Item(e.Cell.Row.Index).SourceClassId = -1
                    DirectCast(GridDataSource, List(Of ResultMatrixException)).Item(e.Cell.Row.Index).ExceptionStatus = -1
                    DirectCast(GridDataSource, List(Of ResultMatrixException)).Item(e.Cell.Row.Index).Comment = String.Empty
                Else
                    blnIsValueChanged = False
                End If
            Case COL_SOURCE_CLASS
                If Not newValue.Equals(oldValue) Then
                    Dim gridRow As UltraGridRow

                    ' Rejects a source already paired with the same destination in another row.
                    ' Example: with a row (3, 7), choosing source 7 for another row with
                    ' destination 3 shows the message and leaves the list unchanged.
                    For Each gridRow In grid.Rows
                        If Not gridRow.Cells(COL_DESTINATION_CLASS).Value Is Nothing AndAlso _
                            Not gridRow.Cells(COL_SOURCE_CLASS).Value Is Nothing AndAlso _
                                CInt(gridRow.Cells(COL_DESTINATION_CLASS).Value) = CInt(grid.Rows(e.Cell.Row.Index).Cells(COL_DESTINATION_CLASS).Value) Then
                            If CInt(gridRow.Cells(COL_SOURCE_CLASS).Value) = newValue Then
                                If Not gridRow.Index = e.Cell.Row.Index Then
                                    MessageBox.Show(m_oResMgr.GetString("Message_ExceptionAlreadyExist"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    blnIsValueChanged = False
                                    Exit For
                                End If
                            End If
                        End If
                    Next

                    If blnIsValueChanged Then
                        DirectCast(GridDataSource, List(Of ResultMatrixException)).Item(e.Cell.Row.Index).SourceClassId = newValue
                        ' The status is cleared because whether Valid is allowed depends on
                        ' whether source equals destination.
                        DirectCast(GridDataSource, List(Of ResultMatrixException)).Item(e.Cell.Row.Index).ExceptionStatus = -1
                    End If
                Else
                    blnIsValueChanged = False
                End If
            Case COL_EXCEPTION_STATUS
                If Not newValue.Equals(oldValue) Then
                    DirectCast(GridDataSource, List(Of ResultMatrixException)).Item(e.Cell.Row.Index).ExceptionStatus = newValue
                Else
                    blnIsValueChanged = False
                End If
        End Select

        ' The commands are enabled again without a validity check; the row refresh below runs
        ' InitializeGridRow, which sets Add and Close from IsGridDataValid.
        utmColumns.Tools("AddException").SharedProps.Enabled = True
        utmColumns.Tools("DeleteException").SharedProps.Enabled = True
        AddExceptionToolStripMenuItem.Enabled = True
        DeleteExceptionToolStripMenuItem.Enabled = True

        ' Re-initialising the row copies the list values back into the cells, which also puts back
        ' the old value after a rejected duplicate.
        grid.Rows(e.Cell.Row.Index).Refresh(Infragistics.Win.UltraWinGrid.RefreshRow.FireInitializeRow)
        e.Cell.Activate()
        grid.PerformAction(UltraGridAction.ExitEditMode, False, False)

        ' The modified flag is raised only when the list actually changed.
        If blnIsValueChanged = True Then
            RaiseEvent ClassExceptionChanged()
        End If
    End Sub

    Private Sub grid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles grid.InitializeLayout
        InitializeGridLayout(e)
    End Sub

    Private Sub grid_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles grid.InitializeRow
        InitializeGridRow(e)
    End Sub

    Private Sub grid_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grid.CellChange
        GridCellChange(e)
    End Sub

    ''' <summary>
    ''' When the edit is being cancelled, the exit from edit mode is issued again so the cell leaves
    ''' edit mode.
    ''' </summary>
    Private Sub grid_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles grid.BeforeExitEditMode
        ' Check if the CancellingEditOperation property is True
        If e.CancellingEditOperation Then
            grid.PerformAction(UltraGridAction.ExitEditMode, False, False)
        End If
    End Sub

    Private Sub grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grid.KeyDown
        ' The exact Ctrl+Tab combination is tested first, because its KeyCode is also Tab and
        ' would otherwise be taken by the next branch.
        If e.KeyData = (Keys.Control Or Keys.Tab) Then
            '' Need to activate and select the next control when Ctrl + Tab is pressed
            ActivateNextControl()
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Tab Then
            '' Need to check if there's active cell and activate the proper cell on "tab" key press
            TriggerTabKey()
            SetCellInEditMode()
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Space Then
            If SetCellInEditMode() Then
                e.SuppressKeyPress = True
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            '' Need to set Edit Mode to false when "Enter" key is pressed
            CancelCellEditMode()
        ElseIf e.KeyCode = Keys.Home Then
            '' Select first item when the dropdown list is shown
            If Not grid.ActiveCell Is Nothing Then
                If SelectActiveCellValueListItemByIndex(Keys.Home) Then
                    e.SuppressKeyPress = True
                End If
            End If
        ElseIf e.KeyCode = Keys.End Then
            '' Select last item when the dropdown list is shown
            If Not grid.ActiveCell Is Nothing Then
                If SelectActiveCellValueListItemByIndex(Keys.End) Then
                    e.SuppressKeyPress = True
                End If
            End If
        End If
    End Sub

    'Tool events
    Private Sub utmColumns_BeforeToolActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.CancelableToolEventArgs) Handles utmColumns.BeforeToolActivate
        ' The index is saved before the tool runs, while the grid still reports its active row.
        If Not grid.ActiveRow Is Nothing Then
            m_currentGridRowIndex = grid.ActiveRow.Index
        End If
    End Sub

    Private Sub utmColumns_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmColumns.ToolClick
        Select Case e.Tool.Key
            Case "AddException"
                AddRow()
            Case "DeleteException"
                DeleteRow(m_currentGridRowIndex)
        End Select
    End Sub

    ''' <summary>
    ''' Saves only when something changed. Yes tells the caller the project was updated, and No
    ''' means it was left as it was.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If m_bModified Then
            SaveClassesExceptionsChanges()
            Me.DialogResult = Windows.Forms.DialogResult.Yes
        Else
            Me.DialogResult = Windows.Forms.DialogResult.No
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        CancelChanges()
    End Sub

    ''' <summary>
    ''' Marks the first change by adding "*" to the title; later changes leave the title alone.
    ''' </summary>
    Private Sub dlgClassExceptions_ClassExceptionsChanged() Handles Me.ClassExceptionChanged
        If Not m_bModified Then
            m_bModified = True
            Me.Text = Me.Text & "*"
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub
    Private Sub AddExceptionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddExceptionToolStripMenuItem.Click
        AddRow()
    End Sub

    ''' <summary>
    ''' Deletes only when there is an active row, using its current index.
    ''' </summary>
    Private Sub DeleteExceptionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteExceptionToolStripMenuItem.Click
        If Not grid.ActiveRow Is Nothing Then
            Me.DeleteRow(grid.ActiveRow.Index)
        End If
    End Sub
    ''' <summary>
    ''' Delete is enabled whenever rows exist, but Add only when every row is complete; the menu
    ''' items copy the toolbar state.
    ''' </summary>
    Private Sub grid_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid.GotFocus
        utmColumns.Tools("AddException").SharedProps.Enabled = IsGridDataValid()
        utmColumns.Tools("DeleteException").SharedProps.Enabled = (grid.Rows.Count > 0)

        AddExceptionToolStripMenuItem.Enabled = utmColumns.Tools("AddException").SharedProps.Enabled
        DeleteExceptionToolStripMenuItem.Enabled = utmColumns.Tools("DeleteException").SharedProps.Enabled
    End Sub

    ''' <summary>
    ''' Leaving the grid disables both commands, since they act on the grid's rows.
    ''' </summary>
    Private Sub grid_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid.Leave
        utmColumns.Tools("AddException").SharedProps.Enabled = False
        utmColumns.Tools("DeleteException").SharedProps.Enabled = False

        AddExceptionToolStripMenuItem.Enabled = False
        DeleteExceptionToolStripMenuItem.Enabled = False
    End Sub
    Private Sub grid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grid.MouseDown
        ShowContextMenu(sender, e)
    End Sub

#End Region

#Region "Class ResultMatrixException"
    ''' <summary>
    ''' Row object bound to the grid. In each integer field, -1 means not yet chosen, and an
    ''' ExceptionStatus of 1 or 2 matches ResultMatrixExceptionStatus.
    ''' </summary>
    Friend Class ResultMatrixException

        Private m_DestinationClass As Integer
        Private m_SourceClass As Integer
        Private m_ExceptionStatus As Integer
        Private m_Comment As String

        Friend Sub New(ByVal destinationClass As Integer, ByVal sourceClass As Integer, ByVal exceptionStatus As Integer, ByVal comment As String)
            m_DestinationClass = destinationClass
            m_SourceClass = sourceClass
            m_ExceptionStatus = exceptionStatus
            m_Comment = comment
        End Sub

        Friend Property DestinationClassId() As Integer
            Get
                Return m_DestinationClass
            End Get
            Set(ByVal value As Integer)
                m_DestinationClass = value
            End Set
        End Property

        Friend Property SourceClassId() As Integer
            Get
                Return m_SourceClass
            End Get
            Set(ByVal value As Integer)
                m_SourceClass = value
            End Set
        End Property

        Friend Property ExceptionStatus() As Integer
            Get
                Return m_ExceptionStatus
            End Get
            Set(ByVal value As Integer)
                m_ExceptionStatus = value
            End Set
        End Property

        Friend Property Comment() As String
            Get
                Return m_Comment
            End Get
            Set(ByVal value As String)
                m_Comment = value
            End Set
        End Property
    End Class
#End Region
End Class
