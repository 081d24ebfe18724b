' Builds a per-class precision and recall table from an error matrix and the project's classes,
' shows it in a modal form, and lets the user export it or per-document classification details to
' delimited text files. DisplayPrecision keeps the project and root document node in fields,
' resets the grid through InitTree, adds one row per class plus a separator row and a project
' total row, and then blocks in ShowDialog. While the dialog is open, the save handlers read those
' fields and the grid back: the statistics export copies grid cells, and the details export walks
' the document tree recursively. Load and Closing restore and store the window position and size
' in user settings.
#Region "Imports"

Imports System.IO
Imports System.Text
Imports System.Math
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Imports Galtarix.Shared
Imports Galtarix.Cascade.Stat
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.ImageClassifier

Imports Galtarix.OEM


Imports Galtarix.Memphis
Imports Galtarix.Memphis.TreeGrid

Imports Galtarix.Locator.modInfo

#End Region

Friend Class frmPrecisionRecall
    Inherits System.Windows.Forms.Form

#Region "Private Constants"
    ' Constants
    Private Const nCONTEXTID As Integer = 6
#End Region

#Region "Constructor"
    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Load the resource manager
        m_oResMgr = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.frmPrecisionRecall_lng", GetType(frmMain).Module.Assembly)
    End Sub
#End Region

#Region "Private variables"    
    Private m_oResMgr As Resources.ResourceManager
    ''' <summary>
    ''' Set by DisplayPrecision and read later by mnSaveDetails_Click as the start of the recursive
    ''' details export.
    ''' </summary>
    Private m_RootNode As CscDocNode
    ''' <summary>
    ''' Set by DisplayPrecision; class names, result matrix exceptions and the result tag used in
    ''' the details export all come from it.
    ''' </summary>
    Private m_Project As CscProject

#End Region

#Region "Public Form Methods"
    ''' <summary>
    ''' Fills the grid and then shows the form modally, so the call returns only after the user
    ''' closes the dialog. For each class, Correct starts from the diagonal cell. Each off-diagonal
    ''' cell taken with the other class first is added to Correct if it has an exception entry with
    ''' status NotException, is added to Exported if it has no entry, and is left out if it has an
    ''' entry with any other status. Imported sums cells taken with this class first that have no
    ''' exception entry.
    ''' </summary>
    Public Sub DisplayPrecision(ByRef ErrMatrix As AxCscErrorMatrix, ByRef Proj As CscProject, ByRef RootNode As CscDocNode)
        Dim row As Integer
        Dim nClassCount As Integer
        Dim nAllDocumentsCount As Integer
        Dim nCorrectCount As Integer
        Dim nImportedCount As Integer
        Dim nExportedCount As Integer
        Dim nColumn As Integer
        Dim nClassId As Integer
        Dim nOtherClassId As Integer
        Dim nCellIndex As Integer
        Dim sName As String
        Dim nRejectedCount As Integer
        Dim nTotalCorrectCount As Integer
        Dim nTotalAllDocumentsCount As Integer
        Dim nTotalImportedCount As Integer
        Dim nTotalExportedCount As Integer
        Dim nTotalRejectedCount As Integer
        Dim dPrecision As Double
        Dim dRecall As Double
        Dim oClass As CscClass
        Dim nCount As Integer
        Dim oException As CscResultMatrixException = Nothing
        Dim nTotalColumnWidth As Integer

        m_RootNode = RootNode
        m_Project = Proj

        ' Clearing first means a repeated call rebuilds the table instead of appending rows to the
        ' old one.
        InitTree()

        nClassCount = Proj.ClassCount

        ' loop through the classes to get the reference total
        For nColumn = 0 To nClassCount - 1

            ' Per-class counters are reset for each class, while the project totals declared above
            ' keep accumulating across iterations.
            nAllDocumentsCount = 0
            nCorrectCount = 0
            nExportedCount = 0
            nImportedCount = 0
            nRejectedCount = 0

            ' Classes are read by index position but the matrix and the exception collection are
            ' keyed by ClassID, so each index is translated before any lookup.
            nClassId = m_Project.ClassByIndex(nColumn).ClassID

            ' First the correct ones
            nCorrectCount = ErrMatrix.GetDocumentCount(nClassId, nClassId)

            ' Now get the total recognized
            nAllDocumentsCount = ErrMatrix.RefDocCount(nClassId)

            ' loop through all the classes to see how many documents of other classes were 
            ' erroneusly classified as this class.
            For nCellIndex = 0 To nClassCount - 1

                nOtherClassId = m_Project.ClassByIndex(nCellIndex).ClassID

                ' The diagonal is skipped here because it was already counted as correct above.
                If nOtherClassId <> nClassId Then
                    nCount = ErrMatrix.GetDocumentCount(nOtherClassId, nClassId)

                    ' Worked case: all docs 50 and diagonal 35. A cell of 5 with a NotException
                    ' entry raises Correct to 40, a cell of 6 with no entry makes Exported 6, and
                    ' a cell of 3 with another status is dropped, so Rejected later becomes 50 -
                    ' 40 - 6 = 4.
                    oException = m_Project.ResultMatrixExceptions.Item(nOtherClassId, nClassId)
                    If Not oException Is Nothing Then
                        ' exception counts as correct
                        If oException.ExceptionStatus = CscResultMatrixExceptionStatus.tmxExceptionStatusNotException Then
                            nCorrectCount = nCorrectCount + nCount
                        End If
                    Else
                        nExportedCount = nExportedCount + nCount
                    End If
                End If

            Next nCellIndex

            ' now the imported docs
            For nCellIndex = 0 To nClassCount - 1

                ' This loop reads the matrix the other way round, with this class as the first
                ' argument, and counts only cells that have no exception entry at all, whatever
                ' their status.
                nOtherClassId = m_Project.ClassByIndex(nCellIndex).ClassID

                If nOtherClassId <> nClassId Then

                    nCount = ErrMatrix.GetDocumentCount(nClassId, nOtherClassId)

                    oException = m_Project.ResultMatrixExceptions.Item(nClassId, nOtherClassId)
                    ' count only documents without exceptions
                    If oException Is Nothing Then
                        nImportedCount = nImportedCount + nCount
                    End If

                End If
            Next nCellIndex

            ' Rejected is not read from the matrix; it is whatever part of the reference count is
            ' neither correct nor exported.
            nRejectedCount = nAllDocumentsCount - nCorrectCount - nExportedCount

            ' From here to the end of the method, a runtime error moves on to the next statement
            ' instead of aborting the dialog. This stays in force for every later iteration and
            ' for the totals section.
            On Error Resume Next
            oClass = Proj.ClassByID(nClassId)
            If Not oClass Is Nothing Then
                sName = oClass.Name
            Else
                ' Fallback caption for a class that cannot be resolved, made from the localized
                ' word plus the numeric id.
                sName = m_oResMgr.GetString("Class") & " " & CStr(nClassId)
            End If

            row = PrecisionTree.AddItem(sName)

            ' Precision is correct over correct plus imported, for example 40 / (40 + 10) = 0.8,
            ' shown as "80.00 %". The guard gives 0 when both counts are zero.
            If (nCorrectCount + nImportedCount) > 0 Then
                dPrecision = nCorrectCount / (nCorrectCount + nImportedCount)
            Else
                dPrecision = 0
            End If

            If nAllDocumentsCount > 0 Then
                ' Recall is correct over all reference docs, for example 40 / 50 = 0.8. A class
                ' with no reference documents shows 0 instead of dividing by zero.
                dRecall = nCorrectCount / nAllDocumentsCount
            Else
                dRecall = 0
            End If

            ' Columns 1 to 7 follow the caption order set in InitTree and the header written by
            ' mnSave_Click, so all three must change together.
            PrecisionTree.CellText(row, 1) = nAllDocumentsCount
            PrecisionTree.CellText(row, 2) = nCorrectCount
            PrecisionTree.CellText(row, 3) = nExportedCount
            PrecisionTree.CellText(row, 4) = nImportedCount
            PrecisionTree.CellText(row, 5) = nRejectedCount

            ' Should have Recall and precision.
            PrecisionTree.CellText(row, 6) = VB6.Format(dPrecision, "0.00 %")
            ' The "0.00 %" pattern multiplies by 100, so a ratio of 0.8 is displayed as "80.00 %".
            PrecisionTree.CellText(row, 7) = VB6.Format(dRecall, "0.00 %")

            ' Totals add raw counts, so the project row is computed from summed counts rather than
            ' by averaging the per-class percentages.
            nTotalAllDocumentsCount = nTotalAllDocumentsCount + nAllDocumentsCount
            nTotalCorrectCount = nTotalCorrectCount + nCorrectCount
            nTotalExportedCount = nTotalExportedCount + nExportedCount
            nTotalImportedCount = nTotalImportedCount + nImportedCount
            nTotalRejectedCount = nTotalRejectedCount + nRejectedCount

        Next nColumn

        ' display the total line
        row = PrecisionTree.AddItem("--------------")
        ' Project precision uses the summed counts, for example 120 / (120 + 30) = 80.00 %.
        If nTotalCorrectCount + nTotalImportedCount > 0 Then
            dPrecision = nTotalCorrectCount / (nTotalCorrectCount + nTotalImportedCount)
        Else
            dPrecision = 0
        End If

        ' Project recall divides summed correct by summed all docs. It is 0 when summed correct
        ' and summed exported are both zero.
        If (nTotalCorrectCount + nTotalExportedCount) > 0 Then
            dRecall = nTotalCorrectCount / nTotalAllDocumentsCount
        Else
            dRecall = 0
        End If

        ' The separator row added just before this is an ordinary grid row, so mnSave_Click writes
        ' it to the file like any other row.
        row = PrecisionTree.AddItem(m_oResMgr.GetString("Project"))
        PrecisionTree.CellText(row, 1) = nTotalAllDocumentsCount
        PrecisionTree.CellText(row, 2) = nTotalCorrectCount
        PrecisionTree.CellText(row, 3) = nTotalExportedCount
        PrecisionTree.CellText(row, 4) = nTotalImportedCount
        PrecisionTree.CellText(row, 5) = nTotalRejectedCount

        ' Should have Recall and precision.
        PrecisionTree.CellText(row, 6) = VB6.Format(dPrecision, "0.00 %")
        PrecisionTree.CellText(row, 7) = VB6.Format(dRecall, "0.00 %")

        nTotalColumnWidth = 0

        ' Change the horizontalextent, enabling the
        ' horizontal scroll bar.
        For nColumn = 0 To PrecisionTree.Columns - 1
            ' The extent is the sum of all column widths, so the horizontal scroll range covers
            ' every column.
            nTotalColumnWidth = nTotalColumnWidth + PrecisionTree.ColumnWidth(nColumn)
        Next

        ' Have to reset to 0 the offset, dont know why??

        PrecisionTree.HorizontalExtent = nTotalColumnWidth
        ' The offset is reset after the extent is set so the view opens at the first column.
        PrecisionTree.HorizontalOffset = 0

        ' Modal display keeps m_Project and m_RootNode valid for the save handlers until the form
        ' closes.
        ShowDialog()
    End Sub

    ''' <summary>
    ''' Sets up eight columns, indexed 0 to 7, and localized captions. The index order here is the
    ''' contract used by DisplayPrecision when it writes cells and by mnSave_Click when it writes
    ''' the header.
    ''' </summary>
    Private Sub InitTree()

        PrecisionTree.Clear()
        PrecisionTree.Columns = 8
        PrecisionTree.ColumnText(0) = m_oResMgr.GetString("Class name")
        PrecisionTree.ColumnText(1) = m_oResMgr.GetString("All docs")
        PrecisionTree.ColumnText(2) = m_oResMgr.GetString("Correct")
        PrecisionTree.ColumnText(3) = m_oResMgr.GetString("Exported")
        PrecisionTree.ColumnText(4) = m_oResMgr.GetString("Imported")
        PrecisionTree.ColumnText(5) = m_oResMgr.GetString("Rejected")
        PrecisionTree.ColumnText(6) = m_oResMgr.GetString("Precision")
        PrecisionTree.ColumnText(7) = m_oResMgr.GetString("Recall")

        PrecisionTree.OpenEnded = True
        PrecisionTree.RowHeaderAppearance = RowHeaderAppearanceConstants.AlwaysHide
    End Sub
#End Region

#Region "Event Handlers and Non-Generated Methods"
#Region "Form Level Event Handlers"

    ' Event Handler for resizing the
    ' form.
    Private Sub frmPrecisionRecall_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        ' Keeps the grid filling the whole client area at every size.
        PrecisionTree.Left = 0
        PrecisionTree.Width = Me.ClientRectangle.Width
        PrecisionTree.Top = 0
        PrecisionTree.Height = Me.ClientRectangle.Height
    End Sub
    ''' <summary>
    ''' Opening this menu item runs the same code as clicking it, so the form closes.
    ''' </summary>
    Public Sub mnClose_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnClose.Popup
        mnClose_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opening this menu item runs the same code as clicking it, so the save dialog appears.
    ''' </summary>
    Public Sub mnSave_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnSave.Popup
        mnSave_Click(eventSender, eventArgs)
    End Sub
    '****************************************************************************
    ' This handles saving off the precision recall statistic for the project.
    ' It will save a text file with columes separated by either semicolons or tabs.
    '****************************************************************************
    Public Sub mnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnSave.Click
        ' The whole grid is written as it is currently shown, including the separator and project
        ' rows, after a header built from the same resource keys as the captions.
        Dim sDelimiter As String
        Dim nColumn As Integer
        Dim nRow As Integer
        Dim sText As String
        Dim ts As StreamWriter
        Dim ex As Exception
        Dim ex2 As Exception

        Try

            ' Any exception while the dialog is set up or shown ends the handler silently, before
            ' any file is opened.
            With SaveFileDialog1
                .Title = m_oResMgr.GetString("Save Precision/Recall Statistic")
                .FileName = "*.txt"
                .Filter = m_oResMgr.GetString("FileFilter")
                .FilterIndex = 1
                If .ShowDialog() = DialogResult.Cancel Then
                    Exit Sub    'canceled dialog
                End If
                ' The delimiter depends only on the filter position the user picked: position 1
                ' gives tab, and any other gives semicolon.
                If .FilterIndex = 1 Then    'if first file filter item is selected use tab as delimiter
                    sDelimiter = ControlChars.Tab
                Else                        'otherwise use semicolon
                    sDelimiter = ";"
                End If

            End With

        Catch ex
            Exit Sub
        End Try

        Try
            ' Append is False, so an existing file is overwritten. Encoding.Unicode writes UTF-16
            ' text with a byte order mark.
            ts = New StreamWriter(SaveFileDialog1.FileName, False, System.Text.Encoding.Unicode)

            sText = m_oResMgr.GetString("Class name") + sDelimiter + _
                    m_oResMgr.GetString("All docs") + sDelimiter + _
                    m_oResMgr.GetString("Correct") + sDelimiter + _
                    m_oResMgr.GetString("Exported") + sDelimiter + _
                    m_oResMgr.GetString("Imported") + sDelimiter + _
                    m_oResMgr.GetString("Rejected") + sDelimiter + _
                    m_oResMgr.GetString("Precision") + sDelimiter + _
                    m_oResMgr.GetString("Recall")

            ' Write out the header.
            ts.WriteLine(sText)

            ' The delimiter goes before every column except the first, so each line has exactly
            ' Columns - 1 separators and no trailing one.
            For nRow = 0 To PrecisionTree.ListCount - 1

                sText = ""
                For nColumn = 0 To PrecisionTree.Columns - 1

                    If nColumn > 0 Then
                        sText = sText & sDelimiter
                    End If

                    ' The column index is converted to Short for the CellText call.
                    sText = sText & PrecisionTree.CellText(nRow, CShort(nColumn))

                Next nColumn

                ts.WriteLine(sText)

            Next nRow

            ts.Close()

        Catch ex2
            ' The writer is still Nothing if its constructor failed, hence the check. A failing
            ' Close is ignored so that the original error is the one reported.
            If Not ts Is Nothing Then
                Try
                    ts.Close()
                Catch
                End Try
            End If
            Me.Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex2, "", "", False)
        End Try
    End Sub

    Public Sub mnSaveDetails_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnSaveDetails.Popup
        mnSaveDetails_Click(eventSender, eventArgs)
    End Sub
    '****************************************************************************
    ' This handles saving off the classification results in a text file.
    '****************************************************************************
    Public Sub mnSaveDetails_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnSaveDetails.Click
        ' Writes one line per document node that has a file name, starting from the node stored by
        ' DisplayPrecision, under a header of file name followed by three class and confidence
        ' pairs.
        Dim sDelimiter As String
        Dim sText As String
        Dim ts As StreamWriter
        Dim ex As Exception
        Dim ex2 As Exception

        Try

            With SaveFileDialog1
                .Title = m_oResMgr.GetString("Save classification details")
                .FileName = "*.txt"
                .Filter = m_oResMgr.GetString("FileFilter")
                .FilterIndex = 1
                If .ShowDialog() = DialogResult.Cancel Then
                    Exit Sub    'canceled dialog
                End If
                If .FilterIndex = 1 Then    'if first file filter item is selected use tab as delimiter
                    sDelimiter = ControlChars.Tab
                Else                        'otherwise use semicolon
                    sDelimiter = ";"
                End If

            End With

        Catch ex
            Exit Sub
        End Try

        Try
            ' Same overwrite and UTF-16 behavior as the statistics export.
            ts = New StreamWriter(SaveFileDialog1.FileName, False, System.Text.Encoding.Unicode)

            sText = m_oResMgr.GetString("Filename") + sDelimiter + m_oResMgr.GetString("Classname") _
                    + sDelimiter + m_oResMgr.GetString("Confidence") + sDelimiter + m_oResMgr.GetString("Classname") _
                    + sDelimiter + m_oResMgr.GetString("Confidence") + sDelimiter + m_oResMgr.GetString("Classname") + sDelimiter + m_oResMgr.GetString("Confidence")

            ' Write out the header.
            ts.WriteLine(sText)

            ' Save Classification Results.
            SaveClassificationResults(m_RootNode, ts, sDelimiter)

            ' close the file
            ts.Close()

        Catch ex2
            ' Same cleanup as in mnSave_Click, so a partly written file is closed before the error
            ' is shown.
            If Not ts Is Nothing Then
                Try
                    ts.Close()
                Catch
                End Try
            End If
            Me.Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex2, "", "", False)
        End Try
    End Sub

    '****************************************************************************
    ' Saves the classification results for this document and for its children.
    ' This function is recursive.
    '****************************************************************************
    Private Sub SaveClassificationResults(ByRef RootNode As CscDocNode, ByRef ts As StreamWriter, ByRef Delimiter As String)
        ' Visits the given node first and then each child in index order, so lines appear in
        ' depth-first pre-order. Recursion depth equals tree depth, and one shared writer receives
        ' every line.
        Dim lBestClassId As Integer
        ' Declared with upper bound 3, which gives four slots; only 0 to 2 are filled and written.
        Dim asBestClass(3) As String
        Dim afConfidence(3) As Single
        Dim lNumberOfConfidences As Integer
        Dim lDocument As Integer
        Dim sText As String
        Dim sFileName As String = ""
        Dim oTiffRep As CscTiffRepresentation
        Dim oRes As CscResult
        Dim oChild As CscDocNode
        Dim oXDocRep As CscXDocNode
        Dim oTextRep As CscTextRepresentation

        '****************************************************************************
        ' Check if this document has filename-information. first xdoc, then asci and
        ' last tiff
        '****************************************************************************

        oXDocRep = RootNode.GetRepresentation("XDoc")
        ' The first non-empty file name wins, checked in the order XDoc, Asci, Tiff. A node with
        ' none of them gets no line, but its children are still visited.
        If Not oXDocRep Is Nothing Then
            sFileName = oXDocRep.FileName
        End If

        If Len(sFileName) = 0 Then
            oTextRep = RootNode.GetRepresentation("Asci")
            If Not oTextRep Is Nothing Then
                sFileName = oTextRep.FileName
            End If
        End If

        If Len(sFileName) = 0 Then
            oTiffRep = RootNode.GetRepresentation("Tiff")
            If Not oTiffRep Is Nothing Then
                sFileName = oTiffRep.FileName
            End If
        End If

        '****************************************************************************
        ' Only continue if a document name was found
        '****************************************************************************
        If Len(sFileName) > 0 Then

            ' Retrieve the name of the best class ids for first, second and third
            For lDocument = 0 To 2
                ' Slots are reset so ranks the result does not supply print as an empty class and
                ' "0.00 %". For example, a result with two confidences leaves the third pair
                ' blank.
                afConfidence(lDocument) = 0
                asBestClass(lDocument) = ""
            Next lDocument

            oRes = RootNode.GetResult(m_Project.ClsResultRepTag)

            ' A node with a file name but no result under the project's result tag still gets a
            ' line, with all three pairs empty.
            If Not oRes Is Nothing Then
                lNumberOfConfidences = oRes.NumberOfConfidences   ' Should be 3
                ' Capped at 3 because only three pairs fit the header and the line.
                If lNumberOfConfidences > 3 Then
                    lNumberOfConfidences = 3
                End If

                For lDocument = 0 To lNumberOfConfidences - 1
                    afConfidence(lDocument) = oRes.BestConfidence(lDocument)

                    lBestClassId = oRes.BestClassId(lDocument)

                    ' Determine the name of the best class
                    Try
                        ' If the class lookup throws, the id is written instead, for example
                        ' "ClassId 17", so one missing class does not abort the export.
                        asBestClass(lDocument) = m_Project.ClassByID(lBestClassId).Name
                    Catch ex As Exception
                        ' If the class does not exist any longer, use the class-id instead of the classname
                        asBestClass(lDocument) = String.Format("ClassId {0}", lBestClassId.ToString())
                    End Try
                Next lDocument
            End If

            sText = sFileName + _
                        Delimiter + asBestClass(0) + _
                        Delimiter + VB6.Format(afConfidence(0), "0.00 %") + _
                        Delimiter + asBestClass(1) + _
                        Delimiter + VB6.Format(afConfidence(1), "0.00 %") + _
                        Delimiter + asBestClass(2) + _
                        Delimiter + VB6.Format(afConfidence(2), "0.00 %")

            ts.WriteLine(sText)

        End If

        '****************************************************************************
        ' Process all the child-nodes
        '****************************************************************************
        If RootNode.Subnodes.Count > 0 Then
            ' Children are fetched by index and handled with the same writer and delimiter.
            For lDocument = 0 To RootNode.Subnodes.Count - 1
                oChild = RootNode.Subnodes.ItemByIndex(lDocument)
                Call SaveClassificationResults(oChild, ts, Delimiter)
            Next lDocument
        End If

    End Sub


    Private Sub frmPrecisionRecall_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Stores position and size under the PrecisionRecall keys read back by
        ' frmPrecisionRecall_Load. Any failure is swallowed so that closing is never blocked.
        Try
            ' Save the form position --------------------
            Registry.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "PrecisionRecall.Top", Top)
            Registry.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "PrecisionRecall.Left", Left)

            ' Save the form size -------------------
            Registry.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "PrecisionRecall.Height", Height)
            Registry.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "PrecisionRecall.Width", Width)

        Catch eError As Exception

        End Try
    End Sub

    ''' <summary>
    ''' -1 is the default meaning the key is absent. Any failure is swallowed, and the form keeps
    ''' its designer settings.
    ''' </summary>
    Private Sub frmPrecisionRecall_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim nTop As Integer
            Dim nLeft As Integer
            Dim nValue As Integer

            ' Get the form Top and left position --------------------
            ' Note: An invalid cast error would happen in case you try to move the frmPrecisionRecall via keyboard by pressing ALT-F7 or similar like ALT-SPACE, ALT-TAB
            ' Therefore we do handle the the settings via Try-Catch Block
            ' By doing this we avoid to save the (256;0) location of the form into the regsitry (which is coming in this case from the frmMain.DefWindowProc)
            nTop = Registry.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "PrecisionRecall.Top", -1)
            nLeft = Registry.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "PrecisionRecall.Left", -1)
            ' Both coordinates must be present to restore the position; if either is missing, the
            ' form is centered on screen instead.
            If nTop = -1 Or nLeft = -1 Then
                StartPosition = FormStartPosition.CenterScreen
            Else
                ' Manual start position is needed, or the assigned Top and Left would be replaced
                ' by the default placement.
                StartPosition = FormStartPosition.Manual
                Top = nTop
                Left = nLeft
            End If

            ' Get the form Height ----------------------------------------
            nValue = Registry.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "PrecisionRecall.Height", -1)
            ' Height and width are restored independently of each other and of the position.
            If nValue <> -1 Then
                Height = nValue
            End If

            ' Get the form Width ----------------------------------------
            nValue = Registry.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "PrecisionRecall.Width", -1)
            If nValue <> -1 Then
                Width = nValue
            End If
        Catch eError As Exception

        End Try
    End Sub

    Private Sub mnContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnContents.Click
        InternalShowHelp()
    End Sub

    Private Sub frmPrecisionRecall_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F1 gives the same help as the Contents menu.
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    ' This method is called by the help menu (mnContents_Click) or by the F1 key (frmPrecisionRecall_KeyDown)
    Private Sub InternalShowHelp()
        ' Opens the help topic for this form's context constant, using the executing assembly and
        ' the OEM message box title.
        modHelp.ShowHelp(0, nCONTEXTID, System.Reflection.Assembly.GetExecutingAssembly(), m_IOEM.MsgBoxTitle, "")
    End Sub

#End Region
#End Region

End Class
