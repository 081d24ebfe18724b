Imports System.IO
Imports System.Windows.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectBuilder
Imports Xunit

''' <summary>
''' The Project Builder's result matrix, precision and recall and benchmarks, behind the licence
''' check: the main window is created directly with the branding object. The test set holds the
''' class folders Invoice (a, b) and Letter (c, and d, which reads as an invoice).
''' </summary>
Public Class BenchmarkTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own folder from
    ''' MakeTempFolder, which Dispose deletes again.
    ''' </summary>
    Private ReadOnly m_sFolder As String = MakeTempFolder("bm")
    ''' <summary>
    ''' Path of the project file; tests that need other classes, views or exceptions overwrite it
    ''' before it is loaded.
    ''' </summary>
    Private ReadOnly m_sProject As String = Path.Combine(m_sFolder, "p.fpr")
    ''' <summary>
    ''' Texts of the message boxes that the timer has answered, in the order they appeared; tests
    ''' assert on them once the dialogs are gone.
    ''' </summary>
    Private ReadOnly m_Boxes As New List(Of String)
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread through whatever message loop is running, so it
    ''' also fires while a modal box waits inside ShowDialog.
    ''' </summary>
    Private ReadOnly m_BoxCloser As New Timer With {.Interval = 100}

    Public Sub New()
        ' Invoice is ID 1 with the field Total and Letter is ID 2; the result matrix cells and
        ' exception IDs in the tests refer to these numbers.
        File.WriteAllText(m_sProject, "<Project><Class ID=""1"" Name=""Invoice""><Field Name=""Total"" /></Class><Class ID=""2"" Name=""Letter"" /></Project>")
        ' Message boxes are answered Yes (or OK) and their texts kept.
        AddHandler m_BoxCloser.Tick, Sub()
                                         ' At most one box is handled per tick; a second box waits
                                         ' for the next tick, 100 ms later.
                                         For Each oBox As Form In Application.OpenForms
                                             ' An error dialog shows its message in text boxes, so
                                             ' their texts are joined with spaces and the dialog
                                             ' is closed without pressing a button.
                                             If TypeOf oBox Is Galtarix.Shared.dlgErrorMessage Then
                                                 m_Boxes.Add(String.Join(" ", oBox.Controls.OfType(Of TextBox).Select(Function(t) t.Text)))
                                                 oBox.Close()
                                                 Exit For
                                             End If
                                             ' MessageText gives Nothing for a form that is not a
                                             ' message box, such as the main window, which is then
                                             ' left alone.
                                             Dim sText As String = MessageText(oBox)
                                             If sText Is Nothing Then Continue For
                                             m_Boxes.Add(sText)
                                             ' The ampersand is removed because mnemonic buttons
                                             ' read "&Yes"; a box with neither Yes nor OK is
                                             ' simply closed.
                                             Dim oYes As Button = oBox.Controls.OfType(Of Button).FirstOrDefault(Function(b) {"Yes", "OK"}.Contains(b.Text.Replace("&", "")))
                                             If oYes IsNot Nothing Then oYes.PerformClick() Else oBox.Close()
                                             Exit For
                                         Next
                                     End Sub
        ' Started before any test step runs, so no step can block on an unanswered box.
        m_BoxCloser.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_BoxCloser.Dispose()
        ' The extraction benchmark window stays open after ExtractionBenchmark returns, so it is
        ' disposed here; ToList takes a copy because disposing a form removes it from OpenForms
        ' while the loop runs.
        For Each oForm As Form In Application.OpenForms.OfType(Of dlgExtractionBenchmark).ToList()
            oForm.Dispose()
        Next
        ' The recursive delete takes the class folders, OCR results and saved benchmarks with it.
        Directory.Delete(m_sFolder, True)
    End Sub

    Private Shared Sub Menu(ByVal oMain As frmMain, ByVal sText As String)
        ' Only items one level below the menu bar are searched, and the text is compared with its
        ' & mnemonic, so callers pass "&Precision and recall"; First throws when no item matches.
        oMain.MainMenuStrip.Items.OfType(Of ToolStripMenuItem).SelectMany(Function(m) m.DropDownItems.OfType(Of ToolStripMenuItem)).First(Function(i) i.Text = sText).PerformClick()
    End Sub

    ''' <summary>
    ''' Runs Action once on the window of type T when it is open (a modal window runs meanwhile).
    ''' </summary>
    Private Shared Function OnForm(Of T As Form)(ByVal Action As Action(Of T), Optional ByVal Match As Func(Of T, Boolean) = Nothing) As Timer
        ' Polling rather than an event: the caller starts this timer and then opens the window
        ' with a call that may not return until the window closes, and the timer ticks inside that
        ' modal loop.
        Dim oTimer As New Timer With {.Interval = 100}
        AddHandler oTimer.Tick, Sub()
                                    ' With no Match every window of type T qualifies; a window
                                    ' that exists but is not shown yet is skipped until a later
                                    ' tick.
                                    Dim oForm As T = Application.OpenForms.OfType(Of T).FirstOrDefault(If(Match, Function(f) True))
                                    If oForm Is Nothing OrElse Not oForm.Visible Then Exit Sub
                                    ' Stopped before Action runs, because Action may open further
                                    ' modal windows whose loop would otherwise fire this tick
                                    ' again and run Action a second time.
                                    oTimer.Stop()
                                    Action(oForm)
                                End Sub
        oTimer.Start()
        ' Callers wrap the result in Using, so the timer is disposed even if the window never
        ' appears.
        Return oTimer
    End Function

    Private Shared Function FileNames(ByVal Nodes As IEnumerable(Of CscDocNode)) As String()
        ' Each node's XDoc representation holds the document's path; only the file name is kept,
        ' so expected values do not depend on the temporary folder.
        Return Nodes.Select(Function(n) Path.GetFileName(CType(n.GetRepresentation("XDoc"), CscXDocNode).FileName)).ToArray()
    End Function

    ''' <summary>
    ''' Each class folder is read (OCR folder) and the test set classified, as a user does it with
    ''' the test folder setting.
    ''' </summary>
    Private Function ClassifiedTestSet() As frmMain
        ' Each entry is class folder, file name and text; every text goes into its class folder,
        ' which is the reference class the matrix later shows.
        For Each sDoc As String() In {({"Invoice", "a", "Invoice number 7 Total 120"}), ({"Invoice", "b", "Invoice 8 Total 80"}), ({"Letter", "c", "Letter Dear Sir"}), ({"Letter", "d", "Invoice reminder letter invoice"})}
            Directory.CreateDirectory(Path.Combine(m_sFolder, sDoc(0)))
            File.WriteAllText(Path.Combine(m_sFolder, sDoc(0), sDoc(1) & ".txt"), sDoc(2))
        Next
        Dim oMain As frmMain = StartProjectBuilder()
        ' The empty name makes Path.Combine return m_sFolder itself, so the last pass classifies
        ' both class folders at once, after the first two passes have OCR-read each of them.
        For Each sFolder As String In {"Invoice", "Letter", ""}
            ' The key joins "TestFolder " with the project's full path; the project is then
            ' reloaded and the action run, so each pass works with the folder just stored.
            Galtarix.Shared.Registry.SaveUserSettings(frmMain.RegRoot, REG_SEC_PROJECT_BUILDER, "TestFolder " & Path.GetFullPath(m_sProject), Path.Combine(m_sFolder, sFolder))
            oMain.LoadProject(m_sProject)
            oMain.DoAction(If(sFolder = "", modHelpers.eAction.ActionClassify, modHelpers.eAction.ActionOCRFolder))
        Next
        Return oMain
    End Function

    <Fact>
    Public Sub ResultMatrix_ShowsTheMisclassifiedDocumentInItsBox()
        Using oMain As frmMain = ClassifiedTestSet()
            Dim oMatrix As Galtarix.Cascade.Stat.AxCscErrorMatrix = Find(Of ctlResultMatrix)(oMain).CscErrorMatrix1
            ' GetDocumentCount takes the result class first and the reference class second: the
            ' two invoices read as Invoice at (1,1), letter d read as Invoice at (1,2), letter c
            ' read as Letter at (2,2).
            Assert.Equal({2, 1, 1}, {oMatrix.GetDocumentCount(1, 1), oMatrix.GetDocumentCount(1, 2), oMatrix.GetDocumentCount(2, 2)})
            ' A click on the box of reference class Letter (second row) and result class Invoice.
            GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oMatrix, {New MouseEventArgs(MouseButtons.Left, 1, 61, 61 + Math.Max(16, (oMatrix.Height - 60) \ 2), 0)})
            ' The click fills the file list with the documents of that one cell, which holds only
            ' d.
            Assert.Equal({"d.xdc"}, FileNames(Find(Of ctlFileLists)(oMain).AllDocNodes()))
        End Using
    End Sub

    <Fact>
    Public Sub ResultMatrix_RefreshRecountsAndAViewShowsItsOwnResults()
        ' The view Rules has no instructions, so it gives no document a class.
        File.WriteAllText(m_sProject, "<Project><Class ID=""1"" Name=""Invoice"" /><Class ID=""2"" Name=""Letter"" /><View Name=""Rules"" Type=""InstructionClassifier"" /></Project>")
        Using oMain As frmMain = ClassifiedTestSet()
            Dim oMatrix As Galtarix.Cascade.Stat.AxCscErrorMatrix = Find(Of ctlResultMatrix)(oMain).CscErrorMatrix1
            ' The same click as in the previous test, so the file list again holds only d, which
            ' Single on the next line requires.
            GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oMatrix, {New MouseEventArgs(MouseButtons.Left, 1, 61, 61 + Math.Max(16, (oMatrix.Height - 60) \ 2), 0)})
            ' Document d loses its result.
            Find(Of ctlFileLists)(oMain).AllDocNodes().Single().Representations.Remove(oMain.Project.ClsResultRepTag)
            ' OnClick of the first button in the matrix control is invoked by reflection; after
            ' this refresh d, now without a result, moves from (1,2) to (0,2), while a, b and c
            ' keep their cells.
            GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Find(Of Button)(Find(Of ctlResultMatrixControl)(oMain)), {EventArgs.Empty})
            Assert.Equal({2, 0, 1, 1}, {oMatrix.GetDocumentCount(1, 1), oMatrix.GetDocumentCount(1, 2), oMatrix.GetDocumentCount(0, 2), oMatrix.GetDocumentCount(2, 2)})
            ' Index 1 selects the Rules view; with no instructions it gives no document a result,
            ' so both invoices and both letters land under result 0: (0,1) = 2, (0,2) = 2 and
            ' (1,1) = 0.
            Find(Of ComboBox)(Find(Of ctlResultMatrixControl)(oMain)).SelectedIndex = 1
            Assert.Equal({0, 2, 2}, {oMatrix.GetDocumentCount(1, 1), oMatrix.GetDocumentCount(0, 1), oMatrix.GetDocumentCount(0, 2)})
        End Using
    End Sub

    Private Shared Function PrecisionRecall(ByVal oMain As frmMain) As String()
        Dim oRows As New List(Of String)
        ' The window is read once it is shown, eight cells per row joined with "|", and then
        ' closed.
        Using OnForm(Of frmPrecisionRecall)(Sub(f)
                                                For nRow As Integer = 0 To f.PrecisionTree.ListCount - 1
                                                    oRows.Add(String.Join("|", Enumerable.Range(0, 8).Select(Function(c) f.PrecisionTree.CellText(nRow, CShort(c)))))
                                                Next
                                                f.Close()
                                            End Sub)
            Menu(oMain, "&Precision and recall")
        End Using
        ' Rows that start with "---" are dropped, leaving the class rows and the Project row.
        Return oRows.Where(Function(r) Not r.StartsWith("---")).ToArray()
    End Function

    <Fact>
    Public Sub PrecisionRecall_OfTheTestSet_ChangesWithAnException()
        Using oMain As frmMain = ClassifiedTestSet()
            ' Invoice: 2 documents, both found, plus d added wrongly, so precision 2 / 3 = 66.67 %
            ' and recall 2 / 2 = 100 %; Letter: 1 of 2 found, recall 50 %; Project: 3 of 4 right,
            ' 75 % for both.
            Assert.Equal({"Invoice|2|2|0|1|0|66.67 %|100.00 %", "Letter|2|1|1|0|0|100.00 %|50.00 %", "Project|4|3|1|1|0|75.00 %|75.00 %"}, PrecisionRecall(oMain))
            ' Letters classified as invoices are no error.
            oMain.Project.ResultMatrixExceptions.Add(New CscResultMatrixExceptionClass With {.DestinationClassID = 1, .SourceClassID = 2, .ExceptionStatus = CscResultMatrixExceptionStatus.tmxExceptionStatusNotException})
            ' With the Letter-to-Invoice pair excepted, d counts as right and every row reaches
            ' 100 % without classifying again.
            Assert.Equal({"Invoice|2|2|0|0|0|100.00 %|100.00 %", "Letter|2|2|0|0|0|100.00 %|100.00 %", "Project|4|4|0|0|0|100.00 %|100.00 %"}, PrecisionRecall(oMain))
        End Using
    End Sub

    Private Shared Sub SaveBenchmark(ByVal oMain As frmMain, ByVal sName As String, ByVal bMaster As Boolean)
        ' Fills the save dialog from the arguments and confirms it; the timer is disposed after
        ' the menu click returns.
        Using OnForm(Of dlgSaveBenchmark)(Sub(f)
                                              f.txtBenchName.Text = sName
                                              f.chkIsMaster.Checked = bMaster
                                              f.btnOK.PerformClick()
                                          End Sub)
            Menu(oMain, "&Save benchmark")
        End Using
    End Sub

    <Fact>
    Public Sub ClassBenchmarks_ReloadWithTheirFigures_AndCompare()
        Using oMain As frmMain = ClassifiedTestSet()
            ' Saved benchmarks are expected below the project folder in Benchmarks\Classification.
            Dim sBenchmarks As String = Path.Combine(m_sFolder, "Benchmarks", "Classification")
            ' Saved as master while d is still wrong, so it holds 75 % precision and recall.
            SaveBenchmark(oMain, "first", True)
            ' Without the letter that reads as an invoice every document is right.
            File.Delete(Path.Combine(m_sFolder, "Letter", "d.xdc"))
            ' Classifying again without d.xdc gives 3 of 3 right, which the second benchmark
            ' stores as 100 %.
            oMain.DoAction(modHelpers.eAction.ActionClassify)
            SaveBenchmark(oMain, "second", False)
            ' Saving a benchmark also writes an image under its name in the same folder as its XML
            ' file.
            Assert.True(File.Exists(Path.Combine(sBenchmarks, "first.jpg")))
            Dim oTexts As New List(Of String)
            Using OnForm(Of dlgCompareClassBenchmarks)(Sub(f)
                                                           ' The overall precision/recall of both benchmarks
                                                           ' and the master flag of the first one.
                                                           oTexts.Add(f.txtPrecisionRecallBenchmark1.Text & " " & f.txtPrecisionRecallBenchmark2.Text & " " & f.chkIsMasterBenchmark1.Checked)
                                                           For Each oRow As Infragistics.Win.UltraWinGrid.UltraGridRow In f.gridProjectLevelResults.Rows
                                                               ' Cells 1 to 3 of each project-level row; cell 0 is
                                                               ' left out.
                                                               oTexts.Add(String.Join("|", Enumerable.Range(0, 3).Select(Function(c) oRow.Cells(c + 1).Text)))
                                                           Next
                                                           For Each oRow As Infragistics.Win.UltraWinGrid.UltraGridRow In f.gridClassLevelResults.Rows
                                                               ' Cell values rather than display texts are joined,
                                                               ' so whole numbers read 100: Invoice precision goes
                                                               ' from 66.67 to 100, a change of 33.33, while its
                                                               ' recall stays 100.
                                                               oTexts.Add(String.Join("|", Enumerable.Range(0, 7).Select(Function(c) oRow.Cells(c).Value)))
                                                           Next
                                                           ' Opens the image viewer for the first benchmark;
                                                           ' its label holds the image file name and is read
                                                           ' while the viewer is open.
                                                           f.btnResultMatrixBenchmark1.PerformClick()
                                                           oTexts.Add(Application.OpenForms.OfType(Of dlgDisplayResultMatrixImage).Single().lblFileName.Text)
                                                           ' Deletes the second benchmark, so only first.xml
                                                           ' remains in the folder afterwards.
                                                           f.btnDeleteBenchmark2.PerformClick()
                                                           f.Close()
                                                       End Sub)
                Menu(oMain, "Co&mpare benchmarks")
            End Using
            ' Both project rows go from 75.0 to 100.0, a difference of 25.0; Letter's recall goes
            ' from 50 to 100, a change of 50.
            Assert.Equal({"75.0/75.0 100.0/100.0 True", "75.0|100.0|25.0", "75.0|100.0|25.0", "0/0|0/0|",
                          "Invoice|66.67|100|33.33|100|100|0", "Letter|100|100|0|50|100|50", "first.jpg"}, oTexts)
            Assert.Equal({"first.xml"}, Directory.GetFiles(sBenchmarks, "*.xml").Select(Function(f) Path.GetFileName(f)))
        End Using
    End Sub

    <Fact>
    Public Sub SaveBenchmark_RefusesACharacterNotAllowedInAFileName()
        Using oMain As frmMain = ClassifiedTestSet()
            Dim sName As String = Nothing
            ' The colon is refused as soon as the text is set: "a:b" reads back as "ab", and the
            ' refusal is a single message box that the timer answers and records.
            Using OnForm(Of dlgSaveBenchmark)(Sub(f)
                                                  f.txtBenchName.Text = "a:b"
                                                  sName = f.txtBenchName.Text
                                                  ' Cancel, so no benchmark is written.
                                                  f.btnCancel.PerformClick()
                                              End Sub)
                Menu(oMain, "&Save benchmark")
            End Using
            Assert.Equal("ab", sName)
            Assert.StartsWith("Chars not allowed: ", m_Boxes.Single())
        End Using
    End Sub

    <Fact>
    Public Sub ClassExceptions_ADeletionIsSavedByClose_NotByCancel()
        ' One stored exception, Letter (2) to Invoice (1), status 1, with a comment; the dialog is
        ' opened twice and its rows are read each time before anything is deleted.
        File.WriteAllText(m_sProject, "<Project><Class ID=""1"" Name=""Invoice"" /><Class ID=""2"" Name=""Letter"" /><ResultMatrixException Source=""2"" Destination=""1"" Status=""1"" Comment=""reminders"" /></Project>")
        Dim oRows As New List(Of String)
        Using oMain As frmMain = StartProjectBuilder()
            oMain.LoadProject(m_sProject)
            ' The first pass deletes the row and cancels, the second deletes and closes; both
            ' passes see the same row, showing Cancel dropped the deletion, and the count of 0
            ' afterwards shows Close kept it.
            For Each sButton As String In {"btnCancel", "btnClose"}
                Using OnForm(Of dlgClassExceptions)(Sub(f)
                                                        ' Columns 0 to 3 are destination class, source
                                                        ' class, status as its display text, and comment.
                                                        oRows.AddRange(f.grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Select(Function(r) String.Join("|", Enumerable.Range(0, 4).Select(Function(c) r.Cells(c).Text))))
                                                        f.grid.Rows(0).Activate()
                                                        f.DeleteExceptionToolStripMenuItem.PerformClick()
                                                        ' Controls.Find searches child controls recursively
                                                        ' by control name, so the button is found by the
                                                        ' name held in sButton.
                                                        CType(f.Controls.Find(sButton, True)(0), Button).PerformClick()
                                                    End Sub)
                    Menu(oMain, "Result matrix e&xceptions")
                End Using
            Next
            Assert.Equal(Enumerable.Repeat("Invoice|Letter|Grid status combo item valid|reminders", 2), oRows)
            Assert.Equal(0, oMain.Project.ResultMatrixExceptions.Count)
        End Using
    End Sub

    ''' <summary>
    ''' Picks the item with the text (Nothing: the first) in the value list of a cell of the last row.
    ''' </summary>
    Private Shared Sub Pick(ByVal oGrid As Infragistics.Win.UltraWinGrid.UltraGrid, ByVal sColumn As String, ByVal sText As String)
        ' The cell's drop-down is opened, then its items are taken from the grid's private field
        ' listMenu; GetField with these flags finds only a field declared on the grid's own
        ' runtime type.
        oGrid.Rows(oGrid.Rows.Count - 1).Cells(sColumn).DroppedDown = True
        Dim oList As ToolStripDropDown = CType(oGrid.GetType().GetField("listMenu", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(oGrid), ToolStripDropDown)
        ' Nothing picks the first item; otherwise First throws when no item carries that text.
        oList.Items.OfType(Of ToolStripMenuItem).First(Function(i) sText Is Nothing OrElse i.Text = sText).PerformClick()
        ' DoEvents lets the grid handle the click before the caller reads the row.
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ClassExceptions_AnAddedPairIsRefusedTwice_AndSavedByClose()
        ' The project holds one exception, Letter (2) to Invoice (1), so adding Invoice with
        ' Letter again repeats that pair.
        File.WriteAllText(m_sProject, "<Project><Class ID=""1"" Name=""Invoice"" /><Class ID=""2"" Name=""Letter"" /><ResultMatrixException Source=""2"" Destination=""1"" Status=""1"" /></Project>")
        Dim oRows As New List(Of String)
        Using oMain As frmMain = StartProjectBuilder()
            oMain.LoadProject(m_sProject)
            Using OnForm(Of dlgClassExceptions)(Sub(f)
                                                    ' The added row becomes the last row, which Pick
                                                    ' always works on and which the test reads as row 1.
                                                    f.AddExceptionToolStripMenuItem.PerformClick()
                                                    Pick(f.grid, "C1", "Invoice")
                                                    ' Invoice and Letter is the pair of the first row.
                                                    For Each sSource As String In {"Letter", "Invoice"}
                                                        ' After Letter the source cell stays empty because
                                                        ' that pair exists; picking Invoice then gives the
                                                        ' new pair Invoice|Invoice.
                                                        Pick(f.grid, "C2", sSource)
                                                        oRows.Add(String.Join("|", Enumerable.Range(0, 2).Select(Function(c) f.grid.Rows(1).Cells(c).Text)))
                                                    Next
                                                    ' Nothing picks the first status item, which is
                                                    ' stored as status 2.
                                                    Pick(f.grid, "C3", Nothing)
                                                    f.btnClose.PerformClick()
                                                End Sub)
                Menu(oMain, "Result matrix e&xceptions")
            End Using
            Assert.Equal({"Invoice|", "Invoice|Invoice"}, oRows)
            ' The refused pick raised exactly one message box.
            Assert.Equal(1, m_Boxes.Count)
            ' Index 1 is the added exception, after the one loaded from the file.
            Dim oAdded As CscResultMatrixException = oMain.Project.ResultMatrixExceptions.ItemByIndex(1)
            ' Destination 1, source 1 and status 2: the refused Letter pick left no trace.
            Assert.Equal({1, 1, 2}, {oAdded.DestinationClassID, oAdded.SourceClassID, CInt(oAdded.ExceptionStatus)})
        End Using
    End Sub

    ''' <summary>
    ''' Saves through the file dialog that the menu item opens, with the file type of the index.
    ''' </summary>
    Private Shared Sub SaveAs(ByVal oDialog As FileDialog, ByVal oItem As MenuItem, ByVal sFile As String, ByVal nType As Integer)
        ' Only forms from the System.Windows.Forms namespace match, so the caller's own window,
        ' also a Form, is not taken for the file dialog.
        Using OnForm(Of Form)(Sub(f)
                                  Dim oFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                                  ' The file type box, file name box and Save button are private
                                  ' fields declared on FileDialog, reached by reflection; nType is
                                  ' the index in the file type list, 0 or 1 in the test below.
                                  CType(GetType(FileDialog).GetField("fileTypeComboBox", oFlags).GetValue(oDialog), ComboBox).SelectedIndex = nType
                                  CType(GetType(FileDialog).GetField("fileNameComboBox", oFlags).GetValue(oDialog), ComboBox).Text = sFile
                                  CType(GetType(FileDialog).GetField("openSaveButton", oFlags).GetValue(oDialog), Button).PerformClick()
                              End Sub, Function(f) f.GetType().Namespace = "System.Windows.Forms")
            ' The timer is already running when the item is clicked, so it can fill the dialog
            ' that the click opens.
            oItem.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub PrecisionRecall_SavesTabsSemicolonsAndDetails_AndKeepsItsPlace()
        Using oMain As frmMain = ClassifiedTestSet()
            Dim oPlaces As New List(Of Drawing.Point)
            ' Two openings of the window: the first saves three files and moves it, the second
            ' only records where it appears.
            For nTurn As Integer = 0 To 1
                Using OnForm(Of frmPrecisionRecall)(Sub(f)
                                                        oPlaces.Add(f.Location)
                                                        If oPlaces.Count = 1 Then
                                                            ' These nested SaveAs calls work because the outer
                                                            ' OnForm timer was stopped before this action ran.
                                                            SaveAs(f.SaveFileDialog1, f.mnSave, Path.Combine(m_sFolder, "s.txt"), 0)
                                                            SaveAs(f.SaveFileDialog1, f.mnSave, Path.Combine(m_sFolder, "s.csv"), 1)
                                                            SaveAs(f.SaveFileDialog1, f.mnSaveDetails, Path.Combine(m_sFolder, "d.csv"), 1)
                                                            ' The second opening must show this same position,
                                                            ' which checks that the window keeps its place
                                                            ' between openings.
                                                            f.Location = New Drawing.Point(91, 73)
                                                        End If
                                                        f.Close()
                                                    End Sub)
                    Menu(oMain, "&Precision and recall")
                End Using
            Next
            Assert.Equal(New Drawing.Point(91, 73), oPlaces(1))
            ' The second line of the text export is the Invoice row separated by tabs; the
            ' semicolon export ends with the Project row.
            Assert.Equal("Invoice" & vbTab & "2" & vbTab & "2" & vbTab & "0" & vbTab & "1" & vbTab & "0" & vbTab & "66.67 %" & vbTab & "100.00 %", File.ReadAllLines(Path.Combine(m_sFolder, "s.txt"))(1))
            Assert.Equal("Project;4;3;1;1;0;75.00 %;75.00 %", File.ReadAllLines(Path.Combine(m_sFolder, "s.csv")).Last())
            Dim oDetails As String() = File.ReadAllLines(Path.Combine(m_sFolder, "d.csv"))
            ' The details file repeats Classname and Confidence three times; d's row lists Invoice
            ' 66.67 %, Letter 33.33 % and an empty third class with 0.00 %.
            Assert.Equal("Filename;Classname;Confidence;Classname;Confidence;Classname;Confidence", oDetails(0))
            Assert.Contains(oDetails, Function(l) l.EndsWith("d.xdc;Invoice;66.67 %;Letter;33.33 %;;0.00 %"))
        End Using
    End Sub

    ''' <summary>
    ''' Two invoices whose field Total was extracted and saved; in b the saved value (the reference)
    ''' is 90 where the document reads 80. The extraction benchmark window runs for Invoice.
    ''' </summary>
    Private Function ExtractionBenchmark(ByVal oMain As frmMain) As dlgExtractionBenchmark
        ' Both invoices lie in the project folder itself, not in class folders.
        File.WriteAllText(Path.Combine(m_sFolder, "a.txt"), "Invoice Total 120")
        File.WriteAllText(Path.Combine(m_sFolder, "b.txt"), "Invoice Total 80")
        pfrmMain = oMain
        oMain.LoadProject(m_sProject)
        ' Read, then classify the documents, then extract the fields, in this order.
        oMain.DoAction(modHelpers.eAction.ActionOCRFolder)
        oMain.DoAction(modHelpers.eAction.ActionClassifyXDocs)
        oMain.DoAction(modHelpers.eAction.ActionExtractFolderRecursive)
        Dim oXDoc As New Galtarix.Cascade.XDoc.CscXDocument
        ' b.xdc is changed on disk after extraction: saving 90 makes its stored value differ from
        ' the 80 the document reads.
        oXDoc.Load(Path.Combine(m_sFolder, "b.xdc"))
        oXDoc.Fields.ItemByName("Total").Text = "90"
        oXDoc.Save()
        oMain.LoadProject(m_sProject)
        Dim tvClasses As TreeView = Find(Of TreeView)(oMain)
        ' Node 0 is Invoice, the first class in the project file, so the benchmark runs for that
        ' class.
        tvClasses.SelectedNode = tvClasses.Nodes(0)
        Menu(oMain, "Extraction: selected &class")
        ' The benchmark window is still open after the menu click returns, so Single finds it; it
        ' stays open for the caller and Dispose closes it if left.
        Dim dlg As dlgExtractionBenchmark = Application.OpenForms.OfType(Of dlgExtractionBenchmark).Single()
        dlg.btnStart.PerformClick()
        Return dlg
    End Function

    Private Shared Function GridText(ByVal oGrid As Infragistics.Win.UltraWinGrid.UltraGrid) As String()
        ' Each row's cells in order, by display text, joined with "|".
        Return oGrid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridCell).Select(Function(c) c.Text))).ToArray()
    End Function

    <Fact>
    Public Sub ExtractionBenchmark_CountsTheWrongField()
        Using oMain As frmMain = StartProjectBuilder()
            Dim dlg As dlgExtractionBenchmark = ExtractionBenchmark(oMain)
            ' Rows A to D: true positives, true negatives, false negatives, false positives (all fields, Total).
            Assert.Equal({"A|50.00%|50.00%", "B|0.00%|0.00%", "C|0.00%|0.00%", "D|50.00%|50.00%"}, GridText(dlg.GridSum).Take(4))
            ' a: extracted 120 equals its stored value, 100 % in A; b: 80 against 90, 100 % in D,
            ' and its cell shows the extracted text, a non-breaking space (ChrW(160)) and the
            ' stored value in brackets; over 2 documents A and D are each 50 %.
            Assert.Equal({"a.xdc|Invoice|100.00%|0.00%|0.00%|0.00%|120", "b.xdc|Invoice|0.00%|0.00%|0.00%|100.00%|80 " & ChrW(160) & " [90]"}, GridText(dlg.GridFields))
        End Using
    End Sub

    <Fact>
    Public Sub ExtractionBenchmark_SavedTwice_ComparesEqual()
        Using oMain As frmMain = StartProjectBuilder()
            Dim dlg As dlgExtractionBenchmark = ExtractionBenchmark(oMain)
            ' Two saves of the same run under different names; btnSave opens the save dialog,
            ' which OnForm fills and confirms.
            For Each sName As String In {"one", "two"}
                Using OnForm(Of dlgSaveBenchmark)(Sub(f)
                                                      f.txtBenchName.Text = sName
                                                      f.btnOK.PerformClick()
                                                  End Sub)
                    dlg.btnSave.PerformClick()
                End Using
            Next
            ' Tab 1 is the comparison page; its summary grid must equal the current summary.
            dlg.utcBenchmark.SelectedTab = dlg.utcBenchmark.Tabs(1)
            Assert.Equal(GridText(dlg.GridSum), GridText(dlg.gridSumComp))
            ' GetFileName cuts any folder part in front of the file name in the joined row; the
            ' comparison shows b's value as 80 without the bracketed stored value.
            Assert.Equal({"a.xdc|Invoice|100.00%|0.00%|0.00%|0.00%|120", "b.xdc|Invoice|0.00%|0.00%|0.00%|100.00%|80"}, GridText(dlg.gridFieldsComp).Select(Function(r) Path.GetFileName(r)))
        End Using
    End Sub

    <Fact>
    Public Sub ExtractionBenchmark_ExportHoldsItsRows()
        Using oMain As frmMain = StartProjectBuilder()
            Dim dlg As dlgExtractionBenchmark = ExtractionBenchmark(oMain)
            Dim sFile As String = Path.Combine(m_sFolder, "export.csv")
            ' The file dialog is matched by namespace, as in SaveAs, and only the file name is set
            ' before Save is pressed.
            Using OnForm(Of Form)(Sub(f)
                                      Dim tDialog As Type = GetType(FileDialog)
                                      Dim oFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                                      CType(tDialog.GetField("fileNameComboBox", oFlags).GetValue(dlg.SaveFileDialog), ComboBox).Text = sFile
                                      CType(tDialog.GetField("openSaveButton", oFlags).GetValue(dlg.SaveFileDialog), Button).PerformClick()
                                  End Sub, Function(f) f.GetType().Namespace = "System.Windows.Forms")
                dlg.btnExport.PerformClick()
            End Using
            Dim oLines As String() = File.ReadAllLines(sFile)
            ' The first six lines are skipped unchecked; each value is quoted and separated by
            ' semicolons, as in "A";"50.00%";"50.00%", and an empty line splits Summary from
            ' Details.
            Assert.Equal({"Summary", """"";""All fields"";""Total""", """A"";""50.00%"";""50.00%""", """B"";""0.00%"";""0.00%""", """C"";""0.00%"";""0.00%""", """D"";""50.00%"";""50.00%""", "",
                          "Details", """Filename"";""Benchmark class"";""A"";""B"";""C"";""D"";""Total""", """a.xdc"";""Invoice"";""100.00%"";""0.00%"";""0.00%"";""0.00%"";""120""",
                          """b.xdc"";""Invoice"";""0.00%"";""0.00%"";""0.00%"";""100.00%"";""80 " & ChrW(160) & " [90]"""}, oLines.Skip(6))
        End Using
    End Sub

    <Fact>
    Public Sub SeparationBenchmark_ReportsTheMissedSplit()
        ' Three documents of one page: two invoices, then a letter; the project joins the invoices.
        For Each sDoc As String() In {({"x1", "Invoice 1"}), ({"x2", "Invoice 2"}), ({"x3", "Letter 3"})}
            ' Each file is one page, written in the project folder itself.
            File.WriteAllText(Path.Combine(m_sFolder, sDoc(0) & ".txt"), sDoc(1))
        Next
        Using oMain As frmMain = StartProjectBuilder()
            oMain.LoadProject(m_sProject)
            ' Read and classified as documents before the separation window is opened.
            oMain.DoAction(modHelpers.eAction.ActionOCRFolder)
            oMain.DoAction(modHelpers.eAction.ActionClassifyXDocs)
            Dim oTexts As New List(Of String)
            Using OnForm(Of frmSeparationBenchmark)(Sub(f)
                                                        ' Only list views placed directly on the window are
                                                        ' read, each item with all its subitems joined by
                                                        ' "|".
                                                        For Each oList As ListView In f.Controls.OfType(Of ListView)
                                                            oTexts.AddRange(oList.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))))
                                                        Next
                                                        f.Close()
                                                    End Sub)
                Menu(oMain, "&Separation")
            End Using
            ' The second column holds 1, 1, 2: the two invoices share one result, so both report a
            ' missed split, while the letter is correct; all three show Unclassified.
            Assert.Equal({"1|1|Invoice|Unclassified|Res doc incorrect|Doc sep error missed split", "2|1|Invoice|Unclassified|Res doc incorrect|Page sep error missed split", "3|2|Letter|Unclassified|Res doc correct|"}, oTexts.Take(3))
            ' The summary lists count one missed split under each of the two labels.
            Assert.Contains("Res inc missed|1", oTexts)
            Assert.Contains("Res page missed|1", oTexts)
        End Using
    End Sub
End Class
