' Shows a locator field's alternatives in a tree grid as a modal pick list and returns the
' zero-based index of the one chosen. ShowSelectionDialog checks that alternatives exist, restores
' saved window settings, applies the captions, builds the columns and rows, then blocks in
' ShowDialog. The columns come from the first alternative's subfields. Each row shows the
' confidence as a percentage plus either the text or the subfield texts. When the form closes, its
' settings are saved and the grid's current row is stored. That row is returned only if the dialog
' result is OK, and -1 otherwise.
Option Explicit On 

Imports System.Windows.Forms
Imports Infragistics.Win
Imports Galtarix.Cascade.XDoc
Imports System.Reflection
Imports System.Resources
Imports Galtarix.Shared

Friend Class frmLocAlternatives
    Inherits System.Windows.Forms.Form
    Private m_oResMgr As System.Resources.ResourceManager
    ''' <summary>
    ''' Section and subsection together name the key that ApplicationSettings uses to restore the
    ''' window layout in ShowSelectionDialog and save it on Closing, so both calls read and write
    ''' the same place.
    ''' </summary>
    Private m_sSection As String = "SOFTWARE\Galtarix\Transformation\4.0\DatabaseDialogs\"
    Private m_sSubSection As String = "LocAlternatives"

    Private m_Caption As String
    Private m_CaptionGroupBox As String
    Private m_oField As CscXDocField
    ''' <summary>
    ''' Zero-based grid row of the chosen alternative; it is reset to 0 when rows are filled and
    ''' overwritten with ListIndex when the form closes.
    ''' </summary>
    Private m_SelectedAlternative As Integer
    ''' <summary>
    ''' Help context id passed to modHelp.ShowHelp by the Help button.
    ''' </summary>
    Private Const nCONTEXTID As Integer = 3

    Friend Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_oResMgr = New System.Resources.ResourceManager("DatabaseDialog.frmLocAlternatives_lng", GetType(frmLocAlternatives).Module.Assembly)
    End Sub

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

    ''' <summary>
    ''' Returns the chosen row index, or -1 when the field has no alternatives (after a warning box
    ''' titled with Caption) or when the dialog closes without OK. Set Caption and CaptionGroupBox
    ''' before calling, since both are applied here.
    ''' </summary>
    Friend Function ShowSelectionDialog(ByVal oLocatorField As CscXDocField) As Integer
        Dim nReturnValue As Integer

        ' This guard must come before DisplayAlternatives, because InitTreeGrid reads alternative
        ' 0 without checking for it.
        If oLocatorField.Alternatives Is Nothing OrElse oLocatorField.Alternatives.Count <= 0 Then
            MsgBox(m_oResMgr.GetString("NoAlternatives"), MsgBoxStyle.Exclamation, Caption)
            Return -1
        End If

        ApplicationSettings.RestoreApplicationSettings(Me, m_sSection, m_sSubSection)
        Text = m_Caption
        GroupBox.Text = m_CaptionGroupBox

        DisplayAlternatives(oLocatorField)

        Dim nResult As DialogResult
        ' ShowDialog returns only after the Closing handler has copied ListIndex into
        ' m_SelectedAlternative.
        nResult = ShowDialog()
        If nResult = DialogResult.OK Then
            nReturnValue = m_SelectedAlternative
        Else
            nReturnValue = -1
        End If
        ShowSelectionDialog = nReturnValue
    End Function

    ''' <summary>
    ''' With Nothing, the grid gets the two default headers. Otherwise the first alternative's
    ''' subfields decide the layout. For example, 3 subfields give 4 columns: Confidence in column 0
    ''' and the three subfield names in columns 1 to 3. Without subfields it uses Confidence and
    ''' Text.
    ''' </summary>
    Private Sub InitTreeGrid(ByVal oLocatorField As CscXDocField)
        Me.Tree_Alternatives.Clear()
        Me.Tree_Alternatives.GridStyle = 1
        Me.Tree_Alternatives.RowColText = " "

        If oLocatorField Is Nothing Then
            Tree_Alternatives.Columns = 2
            Me.Tree_Alternatives.ColumnText(0) = m_oResMgr.GetString("Confidence")
            Me.Tree_Alternatives.ColumnText(1) = m_oResMgr.GetString("Text")
        Else
            Tree_Alternatives.NoFocusStyle = 1
            Dim i As Integer
            If oLocatorField.Alternatives.ItemByIndex(0).SubFields.Count > 0 Then
                Tree_Alternatives.Columns = 1 + oLocatorField.Alternatives.ItemByIndex(0).SubFields.Count
                Dim nCount As Integer = oLocatorField.Alternatives.ItemByIndex(0).SubFields.Count
                For i = 0 To nCount - 1
                    Tree_Alternatives.ColumnText(i + 1) = oLocatorField.Alternatives.ItemByIndex(0).SubFields.ItemByIndex(i).Name
                Next
            Else
                Tree_Alternatives.Columns = 2
                Me.Tree_Alternatives.ColumnText(1) = m_oResMgr.GetString("Text")
            End If

            Me.Tree_Alternatives.ColumnText(0) = m_oResMgr.GetString("Confidence")
            Tree_Alternatives.OpenEnded = True

            ' handle the columns
            Dim nOverallWidth As Integer = 0
            Dim nColWidth As Integer

            ' Each column is sized to its content, and the widths are summed so the horizontal
            ' scroll extent covers every column.
            For i = 0 To Tree_Alternatives.Columns - 1
                Tree_Alternatives.MakeColumnOptimal(i)
                nColWidth = CLng(Tree_Alternatives.ColumnWidth(i))
                nOverallWidth = nOverallWidth + nColWidth
            Next i

            Tree_Alternatives.HorizontalExtent = nOverallWidth
        End If
    End Sub

    ''' <summary>
    ''' Adds one row per alternative, with confidence scaled to a percentage: 0.8765 becomes "87.65
    ''' %". The grid must already have its columns from InitTreeGrid.
    ''' </summary>
    Private Sub FillAlternatives(ByVal oLocatorField As CscXDocField)
        ' handle the items
        Dim nCount As Integer = oLocatorField.Alternatives.Count
        Dim i As Integer
        Dim oAlt As CscXDocFieldAlternative
        Dim nSubFieldCount As Integer
        Dim j As Integer
        Dim nRowIndex As Integer

        For i = 0 To nCount - 1
            oAlt = oLocatorField.Alternatives.ItemByIndex(i)
            nRowIndex = Tree_Alternatives.AddItem((oAlt.Confidence * 100).ToString("0.00") & " %")
            nSubFieldCount = oAlt.SubFields.Count
            If nSubFieldCount = 0 Then
                Tree_Alternatives.CellText(nRowIndex, 1) = oAlt.Text
            Else
                ' Subfield cells are capped at the first alternative's subfield count so they
                ' never pass the last column. If the first alternative has 2 subfields and this
                ' one has 3, only 2 cells are written.
                If (nSubFieldCount > oLocatorField.Alternatives.ItemByIndex(0).SubFields.Count) Then
                    nSubFieldCount = oLocatorField.Alternatives.ItemByIndex(0).SubFields.Count
                End If
                For j = 0 To nSubFieldCount - 1
                    Tree_Alternatives.CellText(nRowIndex, j + 1) = oAlt.SubFields.ItemByIndex(j).Text
                Next j
            End If

            ' Keeps each alternative's StringTag as the row's data string.
            Tree_Alternatives.ItemDataString(nRowIndex) = oAlt.StringTag
        Next i

        m_SelectedAlternative = 0

        ' set-up the first alternative
        If nCount > 0 Then
            Tree_Alternatives.ListIndex = 0
            Tree_Alternatives.Selected(0) = True
        End If

        ' Sizing is repeated after filling, because the optimal widths now depend on the cell
        ' texts and not only on the headers.
        Tree_Alternatives.MakeRowHeaderOptimal()
        Dim nOverallWidth As Integer = 0
        Dim nColWidth As Integer

        For i = 0 To Tree_Alternatives.Columns - 1
            Tree_Alternatives.MakeColumnOptimal(i)
            nColWidth = CLng(Tree_Alternatives.ColumnWidth(i))
            nOverallWidth = nOverallWidth + nColWidth
        Next i

        Tree_Alternatives.HorizontalExtent = nOverallWidth

    End Sub

    Private Sub Clear(ByVal oLocatorField As CscXDocField)
        m_oField = Nothing
        Me.InitTreeGrid(oLocatorField)
    End Sub
    Private Sub DisplayAlternatives(ByVal oLocatorField As CscXDocField)
        m_oField = oLocatorField
        Me.InitTreeGrid(oLocatorField)
        Me.FillAlternatives(oLocatorField)

    End Sub

    ''' <summary>
    ''' Runs on every way of closing, so ListIndex is captured even on Escape. ShowSelectionDialog
    ''' discards it unless the result is OK.
    ''' </summary>
    Private Sub frmLocAlternatives_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ApplicationSettings.SaveApplicationSettings(Me, m_sSection, m_sSubSection)
        m_SelectedAlternative = Tree_Alternatives.ListIndex

    End Sub

    ''' <summary>
    ''' Enter sets OK before closing and so accepts the current row. Escape closes without a result
    ''' and so cancels.
    ''' </summary>
    Private Sub Tree_Alternatives_KeyDownEvent(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_KeyDownEvent) Handles Tree_Alternatives.KeyDownEvent
        If (e.keyCode = System.Windows.Forms.Keys.Escape) Then
            Me.Close()
        ElseIf (e.keyCode = System.Windows.Forms.Keys.Enter) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' A double-click accepts the row under the current ListIndex.
    ''' </summary>
    Private Sub Tree_Alternatives_ItemDblClick(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles Tree_Alternatives.ItemDblClick
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Mirrors the grid's key handling for when the form itself receives the keys.
    ''' </summary>
    Private Sub frmLocAlternatives_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = System.Windows.Forms.Keys.Escape) Then
            Me.Close()
        ElseIf (e.KeyCode = System.Windows.Forms.Keys.Enter) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Only Escape is handled here, so Enter on the group box does not accept a row.
    ''' </summary>
    Private Sub GroupBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GroupBox.KeyDown
        If (e.KeyCode = System.Windows.Forms.Keys.Escape) Then
            Me.Close()
        End If

    End Sub
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Help is opened for this assembly with the fixed context id and the dialog's caption.
    ''' </summary>
    Private Sub InternalShowHelp()
        modHelp.ShowHelp(0, nCONTEXTID, System.Reflection.Assembly.GetExecutingAssembly(), Caption, "")
    End Sub

End Class
