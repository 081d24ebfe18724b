Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectBuilder
Imports Xunit

''' <summary>
''' The document viewer and the result window of the Project Builder (023), opened from the main
''' window behind its licence check (created directly with the branding object).
''' </summary>
Public Class DocViewTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a new instance and therefore its own temporary folder, holding the project,
    ''' the documents and a pages subfolder.
    ''' </summary>
    Private ReadOnly m_sFolder As String = MakeTempFolder("dv")
    Private ReadOnly m_sProject As String = Path.Combine(m_sFolder, "p.fpr")
    Private ReadOnly m_Main As frmMain
    ''' <summary>
    ''' Titles and texts of the message boxes closed during the test are collected here. Dispose
    ''' asserts that the list is empty.
    ''' </summary>
    Private ReadOnly m_Messages As New List(Of (Title As String, Text As String))
    Private ReadOnly m_Closer As Timer

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(m_sFolder, "pages"))
        ' Invoice has a Total field with a locator of the same name. Letter has no fields.
        File.WriteAllText(m_sProject, "<Project><Class ID=""1"" Name=""Invoice""><Field Name=""Total"" /><Locator Name=""Total"" /></Class><Class ID=""2"" Name=""Letter"" /></Project>")
        m_Main = StartProjectBuilder()
        ' pfrmMain is the program-wide reference to the main window. It is set here and cleared in
        ' Dispose.
        pfrmMain = m_Main
        ' A message box of the program is closed and fails the test.
        m_Closer = StartMessageBoxCloser(m_Messages)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Closer.Dispose()
        ' The other forms (viewer, result) are disposed before the main window. ToList copies the
        ' list first, because disposing a form changes OpenForms.
        For Each oForm As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot m_Main).ToList()
            oForm.Dispose()
        Next
        m_Main.Dispose()
        pfrmMain = Nothing
        Directory.Delete(m_sFolder, True)
        ' The assertion comes last so that the folder and the forms are cleaned up even when a
        ' message box appeared.
        Assert.Empty(m_Messages)
    End Sub

    ''' <summary>
    ''' A document of the project's folder whose pages are white images with the text of each
    ''' beside it, read by the program's OCR.
    ''' </summary>
    Private Sub MakeDocument(ByVal sName As String, ByVal ParamArray Pages() As String)
        Dim oXDoc As New Galtarix.Cascade.XDoc.CscXDocument
        For i As Integer = 0 To Pages.Length - 1
            Dim sImage As String = Path.Combine(m_sFolder, "pages", sName & i & ".png")
            ' Page i is 400 + 100·i pixels wide (400, 500, …), so the pages of one document differ
            ' in size.
            Using oImage As New Bitmap(400 + 100 * i, 300)
                Graphics.FromImage(oImage).Clear(Color.White)
                oImage.Save(sImage, Imaging.ImageFormat.Png)
            End Using
            File.WriteAllText(Path.ChangeExtension(sImage, ".txt"), Pages(i))
            oXDoc.CDoc.SourceFiles.AppendFile(sImage, "")
        Next
        oXDoc.Save(Path.Combine(m_sFolder, sName & ".xdc"))
        Dim oProfiles = m_Main.Project.RecogProfiles
        ' OCR runs with the project's default recognition profile and must report success.
        Assert.True(OCRXdoc(oXDoc, CType(oProfiles.ItemById(oProfiles.DefaultProfileIdPr), Galtarix.Memphis.Forms.IMpsPageRecogProfile), oProfiles))
    End Sub

    ''' <summary>
    ''' Starts the main window with the project and opens its first document from the document list, as a double click does.
    ''' </summary>
    Private Function OpenFirstDocument() As frmDocView
        ' Setting ProjectFilename before Show makes the window load this project when it opens.
        m_Main.ProjectFilename = m_sProject
        m_Main.Show()
        Dim oList As ctlFileLists = Find(Of ctlFileLists)(m_Main)
        Find(Of ListView)(oList).Items(0).Selected = True
        ' SelectNext(0) acts on the selected item, and exactly one document viewer must open.
        oList.SelectNext(0)
        Return Application.OpenForms.OfType(Of frmDocView).Single()
    End Function

    ''' <summary>
    ''' A click on the toolbar button of the tool.
    ''' </summary>
    Private Shared Sub Click(ByVal View As frmDocView, ByVal sKey As String)
        Dim oProps = View.UltraToolbarsManager1.Tools(sKey).SharedProps
        ' The tool's SharedProps keeps its ToolStripItems in a non-public field named Items,
        ' reached through reflection. Renaming that field breaks every test that uses Click.
        Dim oItems = CType(oProps.GetType().GetField("Items", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(oProps), List(Of ToolStripItem))
        oItems(0).PerformClick()
    End Sub

    <Fact>
    Public Sub DocView_ShowsTheSecondPageAndItsWords()
        MakeDocument("two", "Invoice number 7", "Total 120 EUR")
        Dim oView As frmDocView = OpenFirstDocument()
        ' The status panel shows the current page and the page count, as current / total.
        Assert.Equal("1 / 2", oView.StatusBarPanel3.Text)
        Click(oView, "NextPage")
        Assert.Equal("2 / 2", oView.StatusBarPanel3.Text)
        Assert.EndsWith("two1.png", CType(oView.MpsViewer1.Document, Galtarix.Cascade.Image.CscImage).Filename)
        Assert.True(oView.MpsViewer1.Visible)
        Assert.Equal("Total 120 EUR", oView.RichTextBox1.Text)
        ' On the last page the NextPage tool is disabled.
        Assert.False(oView.UltraToolbarsManager1.Tools("NextPage").SharedProps.Enabled)
    End Sub

    <Fact>
    Public Sub ExtractCurrentDocument_RaisesOnProcessCurrentDocument_AndTheFieldsComeBack()
        MakeDocument("inv", "Invoice number 7" & vbLf & "Total 120 EUR")
        Dim oView As frmDocView = OpenFirstDocument()
        Dim oRaised As New List(Of String)
        ' Each raised event records its classify and extract flags. Classify raises True/False and
        ' extract raises False/True.
        AddHandler oView.OnProcessCurrentDocument, Sub(bClassify, bExtract) oRaised.Add(bClassify & "/" & bExtract)
        Click(oView, "ClassifyCurrentDocument")
        Click(oView, "ExtractCurrentDocument")
        Assert.Equal({"True/False", "False/True"}, oRaised)
        Assert.Equal("Invoice", oView.ClassName)
        Dim oXDoc As New Galtarix.Cascade.XDoc.CscXDocument
        oXDoc.Load(Path.Combine(m_sFolder, "inv.xdc"))
        ' Extraction is written to the .xdc file, so a fresh load shows Total as 120, without the
        ' currency text.
        Assert.Equal("120", oXDoc.Fields.ItemByName("Total").Text)
    End Sub

    <Fact>
    Public Sub HighlightFields_MarksTheZoneOfTheField()
        MakeDocument("inv", "Invoice number 7" & vbLf & "Total 120 EUR")
        Dim oView As frmDocView = OpenFirstDocument()
        Assert.Equal(0, oView.MpsViewer1.Zones.Count)
        Click(oView, "ProcessCurrentDocument")
        Assert.Equal(1, oView.MpsViewer1.Zones.Count)
        ' The zone's StringTag combines the field name with the quoted value.
        Assert.Equal("Total:""120""", oView.MpsViewer1.Zones(0).StringTag)
    End Sub

    <Fact>
    Public Sub Result_ListsTheClassesWithTheirConfidencesInOrder()
        MakeDocument("doc", "Invoice or Letter" & vbLf & "Letter 2")
        Dim oView As frmDocView = OpenFirstDocument()
        Click(oView, "ClassifyCurrentDocument")
        Dim oMenu As ToolStripMenuItem = m_Main.MainMenuStrip.Items.OfType(Of ToolStripMenuItem).Single(Function(m) m.Text = "&Documents")
        oMenu.DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(m) m.Text = "Classification &result").PerformClick()
        Dim oGrid = Application.OpenForms.OfType(Of frmResult).Single().MpsResults
        Assert.Equal(2, oGrid.ListCount)
        ' The rows are ordered by confidence, highest first: Letter at 66.7 % comes before Invoice
        ' at 33.3 %.
        Assert.Equal({"Letter", "66.7 %", "Invoice", "33.3 %"}, {oGrid.CellText(0, 0), oGrid.CellText(0, 1), oGrid.CellText(1, 0), oGrid.CellText(1, 1)})
    End Sub

    <Fact>
    Public Sub LocatorHighlightMode_MarksTheAlternativeOfTheLocator()
        MakeDocument("inv", "Invoice number 7" & vbLf & "Total 120 EUR" & vbLf & "Total 99")
        Dim oView As frmDocView = OpenFirstDocument()
        Click(oView, "ProcessCurrentDocument")
        Dim oViewer As Galtarix.Locator.IDocumentViewer = oView
        oViewer.LocatorHighlightMode = Galtarix.Locator.eLocatorHighlightMode.lhHighlightAllAlternatives
        oViewer.ShowDocNodePage(0)
        ' With all alternatives highlighted and the page redrawn, a single zone appears, labelled
        ' 50.00 %, although the text holds two Total lines.
        Assert.Equal({"50.00%"}, Enumerable.Range(0, oView.MpsViewer1.Zones.Count).Select(Function(i) oView.MpsViewer1.Zones(i).Text))
    End Sub
End Class
