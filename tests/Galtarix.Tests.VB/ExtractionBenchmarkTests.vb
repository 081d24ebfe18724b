Imports System.IO
Imports System.Windows.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectBuilder
Imports Xunit

''' <summary>
''' The extraction benchmark window of the main window, behind the licence check. The test set
''' holds an invoice (fields Total and Date), a credit note (Credit is a subclass of Invoice) and a
''' letter (field Total), each extracted and saved.
''' </summary>
Public Class ExtractionBenchmarkTests
    Implements IDisposable

    Private ReadOnly m_sFolder As String = MakeTempFolder("eb")
    Private ReadOnly m_sProject As String = Path.Combine(m_sFolder, "p.fpr")
    ''' <summary>
    ''' Texts of the message boxes that were answered, checked by tests that expect a box.
    ''' </summary>
    Private ReadOnly m_Boxes As New List(Of String)
    ''' <summary>
    ''' The timer polls every 100 ms on the UI thread. It therefore also fires while a modal message
    ''' box is pumping messages.
    ''' </summary>
    Private ReadOnly m_BoxCloser As New Timer With {.Interval = 100}

    Public Sub New()
        ' Message boxes are answered Yes (or OK) and their texts kept.
        AddHandler m_BoxCloser.Tick, Sub()
                                         Dim oBox As Form = Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(f) MessageText(f) IsNot Nothing)
                                         If oBox Is Nothing Then Exit Sub
                                         m_Boxes.Add(MessageText(oBox))
                                         ' Buttons are matched by their text with the ampersand
                                         ' accelerator removed. A box without Yes or OK is closed
                                         ' instead.
                                         Dim oYes As Button = oBox.Controls.OfType(Of Button).FirstOrDefault(Function(b) {"Yes", "OK"}.Contains(b.Text.Replace("&", "")))
                                         If oYes IsNot Nothing Then oYes.PerformClick() Else oBox.Close()
                                     End Sub
        m_BoxCloser.Start()
        ' Credit is nested inside Invoice as its subclass, and Letter stands apart. Each class has
        ' a Total field; only Invoice also has Date.
        File.WriteAllText(m_sProject, "<Project><Class ID=""1"" Name=""Invoice""><Field Name=""Total"" /><Field Name=""Date"" /><Class ID=""2"" Name=""Credit""><Field Name=""Total"" /></Class></Class><Class ID=""3"" Name=""Letter""><Field Name=""Total"" /></Class></Project>")
        For Each sDoc As String() In {({"a", "Invoice Total 120 Date 3"}), ({"b", "Credit Total 80"}), ({"c", "Letter Total 5"})}
            File.WriteAllText(Path.Combine(m_sFolder, sDoc(0) & ".txt"), sDoc(1))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_BoxCloser.Dispose()
        ' Only the benchmark and viewer windows are disposed here. The main window belongs to the
        ' Using block of each test.
        For Each oForm As Form In Application.OpenForms.OfType(Of Form).Where(Function(f) TypeOf f Is dlgExtractionBenchmark OrElse TypeOf f Is frmDocView).ToList()
            oForm.Dispose()
        Next
        Directory.Delete(m_sFolder, True)
    End Sub

    ''' <summary>
    ''' Loads and extracts the test set, selects Invoice and opens the window through the menu.
    ''' </summary>
    Private Function Benchmark(ByVal oMain As frmMain, ByVal sMenu As String) As dlgExtractionBenchmark
        ' The actions run in this order because each one works on what the one before produced:
        ' OCR, then classification, then extraction.
        pfrmMain = oMain
        oMain.LoadProject(m_sProject)
        oMain.DoAction(modHelpers.eAction.ActionOCRFolder)
        oMain.DoAction(modHelpers.eAction.ActionClassifyXDocs)
        oMain.DoAction(modHelpers.eAction.ActionExtractFolderRecursive)
        oMain.LoadProject(m_sProject)
        Dim tvClasses As TreeView = Find(Of TreeView)(oMain)
        ' Node 0 is Invoice, the first class in the project file.
        tvClasses.SelectedNode = tvClasses.Nodes(0)
        ' Only the items one level below the top menus are searched. The match uses the full text,
        ' including the ampersand.
        oMain.MainMenuStrip.Items.OfType(Of ToolStripMenuItem).SelectMany(Function(m) m.DropDownItems.OfType(Of ToolStripMenuItem)).First(Function(i) i.Text = sMenu).PerformClick()
        Return Application.OpenForms.OfType(Of dlgExtractionBenchmark).Single()
    End Function

    Private Shared Function Documents(ByVal dlg As dlgExtractionBenchmark) As String()
        ' Each row becomes "document|class", taken from the first two cells.
        Return dlg.GridFields.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Select(Function(r) r.Cells(0).Text & "|" & r.Cells(1).Text).ToArray()
    End Function

    <Fact>
    Public Sub Start_TheThreeModesBenchmarkTheirOwnDocuments()
        Dim oSets As New List(Of String())
        Using oMain As frmMain = StartProjectBuilder()
            For Each sMenu As String In {"Extraction: selected &class", "Extraction: class and &subclasses", "Extraction: &all classes"}
                Dim dlg As dlgExtractionBenchmark = Benchmark(oMain, sMenu)
                dlg.btnStart.PerformClick()
                oSets.Add(Documents(dlg))
            Next
        End Using
        ' With the selected class, all three documents are listed under Invoice. With class and
        ' subclasses, only a and b appear, b as Credit. With all classes, each document appears
        ' under its own class.
        Assert.Equal({"a.xdc|Invoice", "b.xdc|Invoice", "c.xdc|Invoice"}, oSets(0))
        Assert.Equal({"a.xdc|Invoice", "b.xdc|Credit"}, oSets(1))
        Assert.Equal({"a.xdc|Invoice", "b.xdc|Credit", "c.xdc|Letter"}, oSets(2))
    End Sub

    ''' <summary>
    ''' The benchmark of all classes where the saved Total of a (the reference) is 90, not 120.
    ''' </summary>
    Private Function WrongTotal(ByVal oMain As frmMain) As dlgExtractionBenchmark
        Dim dlg As dlgExtractionBenchmark = Benchmark(oMain, "Extraction: &all classes")
        Dim oXDoc As New Galtarix.Cascade.XDoc.CscXDocument
        oXDoc.Load(Path.Combine(m_sFolder, "a.xdc"))
        ' Saving 90 into a.xdc after extraction makes the saved reference differ from the 120 that
        ' the next run extracts. This leaves Total with one false positive out of three documents,
        ' 33 %.
        oXDoc.Fields.ItemByName("Total").Text = "90"
        oXDoc.Save()
        dlg.btnStart.PerformClick()
        Return dlg
    End Function

    Private Shared Sub Invoke(ByVal oGrid As DataGridView, ByVal sMethod As String, ByVal oArgs As EventArgs)
        ' The protected event method is looked up by name and by the exact runtime type of the
        ' argument, then called as if the grid had raised it.
        GetType(DataGridView).GetMethod(sMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {oArgs.GetType()}, Nothing).Invoke(oGrid, {oArgs})
    End Sub

    <Fact>
    Public Sub Sorting_SummaryByPercentage_DetailsByTextOrStatus()
        Using oMain As frmMain = StartProjectBuilder()
            Dim dlg As dlgExtractionBenchmark = WrongTotal(oMain)
            Dim oOrders As New List(Of String)
            ' The sort button of row D (false positives: Total 33 %, Date 0 %), clicked twice.
            For i As Integer = 1 To 2
                ' Cell (0, 3) is the sort button of row D. The first click sorts ascending (Date 0
                ' % before Total 33 %) and the second sorts descending. Skip(2) leaves out the
                ' first two visible columns.
                Invoke(dlg.GridSum, "OnCellClick", New DataGridViewCellEventArgs(0, 3))
                oOrders.Add(String.Join("|", dlg.GridSum.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).Skip(2).Select(Function(c) c.HeaderText)))
            Next
            ' The Total column of the details sorted by text, then by status (the sort button above the row selectors).
            Dim nTotal As Integer = dlg.GridFields.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.HeaderText = "Total").Index
            ' Row index -1 means the header. The Total cells are sorted as text ("120" < "5" <
            ' "80"), which gives the order a, c, b.
            Invoke(dlg.GridFields, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(nTotal, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
            oOrders.Add(String.Join("|", Documents(dlg)))
            Dim oFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            ' The row selector header element has a non-public constructor and is built through
            ' reflection. Clicking it sorts by status, which puts a.xdc, the failed document,
            ' last.
            Dim oHeader As Object = Activator.CreateInstance(GetType(Infragistics.Win.UltraWinGrid.RowSelectorHeaderUIElement), oFlags, Nothing, {dlg.GridFields.DisplayLayout.UIElement}, Nothing)
            GetType(Infragistics.Win.UltraWinGrid.UltraGrid).GetMethod("ClickButtonElement", oFlags).Invoke(dlg.GridFields, {oHeader})
            oOrders.Add(Documents(dlg).Last())
            Assert.Equal({"Date|Total", "Total|Date", "a.xdc|Invoice|c.xdc|Letter|b.xdc|Credit", "a.xdc|Invoice"}, oOrders)
        End Using
    End Sub

    <Fact>
    Public Sub SummaryCell_ListsItsDocumentsInTheMainWindow()
        Using oMain As frmMain = StartProjectBuilder()
            Dim dlg As dlgExtractionBenchmark = WrongTotal(oMain)
            ' The mouse is released over the false positives of Total.
            Dim nTotal As Integer = dlg.GridSum.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.HeaderText = "Total").Index
            Dim oRect As Drawing.Rectangle = dlg.GridSum.GetCellDisplayRectangle(nTotal, 3, False)
            Dim oElement As Object = dlg.GridSum.DisplayLayout.UIElement
            ' Setting LastElementEntered to the element under the cell makes the following
            ' mouse-up count as released over the Total false-positive cell.
            oElement.GetType().GetProperty("LastElementEntered").SetValue(oElement, dlg.GridSum.DisplayLayout.UIElement.ElementFromPoint(New Drawing.Point(oRect.X + 2, oRect.Y + 2)))
            GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dlg.GridSum, {New MouseEventArgs(MouseButtons.Left, 1, oRect.X + 2, oRect.Y + 2, 0)})
            ' After the mouse-up, the main window's document list holds only a.xdc, the document
            ' whose Total differs.
            Assert.Equal({"a.xdc"}, Find(Of ctlFileLists)(oMain).AllDocNodes().Select(Function(n) Path.GetFileName(CType(n.GetRepresentation("XDoc"), CscXDocNode).FileName)))
        End Using
    End Sub

    <Fact>
    Public Sub Cancel_StopsTheRunAndOffersNoSave()
        Using oMain As frmMain = StartProjectBuilder()
            Dim dlg As dlgExtractionBenchmark = Benchmark(oMain, "Extraction: &all classes")
            ' Cancel is pressed while the first document is processed.
            AddHandler dlg.lblProgress.TextChanged, Sub() If dlg.lblProgress.Text <> "" Then dlg.btnCancel.PerformClick()
            dlg.btnStart.PerformClick()
            Assert.Equal({"a.xdc|Invoice"}, Documents(dlg))
            ' After a cancelled run, Save and Export stay disabled and Start is enabled again.
            Assert.False(dlg.btnSave.Enabled Or dlg.btnExport.Enabled)
            Assert.True(dlg.btnStart.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickOnADocument_OpensItInTheViewer()
        Using oMain As frmMain = StartProjectBuilder()
            Dim dlg As dlgExtractionBenchmark = Benchmark(oMain, "Extraction: &all classes")
            dlg.btnStart.PerformClick()
            dlg.GridFields.Rows(1).Activate()
            ' Row 1 is b.xdc. The double click makes it the main window's current document, read
            ' through the private field m_CurrentDocNode, and shows the viewer.
            GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dlg.GridFields, {New DataGridViewCellEventArgs(0, 1)})
            Dim oNode As CscDocNode = CType(GetType(frmMain).GetField("m_CurrentDocNode", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(oMain), CscDocNode)
            Assert.Equal("b.xdc", Path.GetFileName(CType(oNode.GetRepresentation("XDoc"), CscXDocNode).FileName))
            Assert.True(Application.OpenForms.OfType(Of frmDocView).Single().Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Comparison_SetsTheMasterAndDeletesABenchmark()
        Using oMain As frmMain = StartProjectBuilder()
            Dim dlg As dlgExtractionBenchmark = Benchmark(oMain, "Extraction: &all classes")
            dlg.btnStart.PerformClick()
            For Each sName As String In {"one", "two"}
                ' btnSave opens the save dialog modally, so PerformClick returns only after the
                ' dialog closes. This timer fills in the name and clicks OK. It stops itself first
                ' so that it fills the dialog only once, and each timer captures the name of its
                ' own loop pass.
                Dim oTimer As New Timer With {.Interval = 100}
                AddHandler oTimer.Tick, Sub()
                                            Dim f As dlgSaveBenchmark = Application.OpenForms.OfType(Of dlgSaveBenchmark).FirstOrDefault()
                                            If f Is Nothing OrElse Not f.Visible Then Exit Sub
                                            oTimer.Stop()
                                            f.txtBenchName.Text = sName
                                            f.btnOK.PerformClick()
                                        End Sub
                oTimer.Start()
                dlg.btnSave.PerformClick()
                oTimer.Dispose()
            Next
            ' Tab 1 holds the comparison. The first box is marked as master, and the benchmark
            ' shown in the second box is deleted.
            dlg.utcBenchmark.SelectedTab = dlg.utcBenchmark.Tabs(1)
            Dim sFirst As String = dlg.cboSelectBenchmark1.Text
            GetType(CheckBox).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dlg.chkIsMasterBenchmark1, {EventArgs.Empty})
            Dim sSecond As String = dlg.cboSelectBenchmark2.Text
            dlg.btnDeleteBenchmark2.PerformClick()
            Dim sPath As String = Path.Combine(m_sFolder, "Benchmarks")
            Dim oFiles As String() = Directory.GetFiles(sPath, "*.xml", SearchOption.AllDirectories)
            ' Only the master's XML file remains, and it is marked with IsMaster="true". Exactly
            ' one message box was answered during the whole run.
            Assert.Equal({sFirst & ".xml"}, oFiles.Select(Function(f) Path.GetFileName(f)))
            Assert.Contains("IsMaster=""true""", File.ReadAllText(oFiles(0)))
            Assert.NotEqual(sFirst, sSecond)
            Assert.Equal(1, m_Boxes.Count)
        End Using
    End Sub
End Class
