Imports System.IO
Imports System.Windows.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectBuilder
Imports Xunit

''' <summary>
''' The Project Builder (023) behind its licence check: the tests create the main window directly
''' with the branding object, as clsAppStarter does once the licence is accepted.
''' </summary>
Public Class ProjectBuilderTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance of the class for each test, so every test gets its own
    ''' temporary folder, and Dispose deletes it.
    ''' </summary>
    Private ReadOnly m_sFolder As String = MakeTempFolder("pb")

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The True argument deletes the folder's files and subfolders as well.
        Directory.Delete(m_sFolder, True)
    End Sub

    ''' <summary>
    ''' A project with the classes Invoice (field Total) and Letter, and two text documents.
    ''' </summary>
    Private Function MakeProject(ByVal sName As String) As String
        ' The project file and both documents share one folder, so every project made here sees
        ' a.txt and b.txt; a second call overwrites the same two text files.
        Dim sFile As String = Path.Combine(m_sFolder, sName & ".fpr")
        ' Invoice has ID 1 and Letter has ID 2; ProcessSelection later expects these values as
        ' ClsClassID.
        File.WriteAllText(sFile, "<Project><Class ID=""1"" Name=""Invoice""><Field Name=""Total"" /></Class><Class ID=""2"" Name=""Letter"" /></Project>")
        ' The lines are separated by vbLf only; the OCR test reads them back with CRLF line
        ' breaks.
        File.WriteAllText(Path.Combine(m_sFolder, "a.txt"), "Invoice number 7" & vbLf & "Total 120 EUR")
        File.WriteAllText(Path.Combine(m_sFolder, "b.txt"), "Letter" & vbLf & "Dear Sir, this letter")
        Return sFile
    End Function

    Private Shared Function XDocOf(ByVal Node As CscDocNode) As Galtarix.Cascade.XDoc.CscXDocument
        ' CType gives Nothing when the node has no XDoc representation, and reading .XDoc then
        ' throws.
        Return CType(Node.GetRepresentation("XDoc"), CscXDocNode).XDoc
    End Function

    ''' <summary>
    ''' The recent projects' links of the project explorer bar.
    ''' </summary>
    Private Shared Function RecentLinks(ByVal oMain As frmMain) As IEnumerable(Of LinkLabel)
        ' The search goes exactly three levels below the explorer bar: its children, their
        ' children and the next level; a link at any other depth is not found.
        Return Find(Of ctlProjectExBar)(oMain).Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control)).SelectMany(Function(c) c.Controls.Cast(Of Control)).OfType(Of LinkLabel)()
    End Function

    Private Shared Sub Click(ByVal oLink As LinkLabel)
        ' OnClick is protected on Control, so reflection calls it to raise Click as a mouse click
        ' would, without any window input.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oLink, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub Start_InTheLaunchOrder_ListsTheClassesDocumentsAndRecentProjects()
        Dim sProject As String = MakeProject("start")
        ' This first window only prepares the test: loading records the project as recent, and the
        ' OCR action writes the .xdc files that the second window then lists.
        Using oOCR As frmMain = StartProjectBuilder()
            oOCR.LoadProject(sProject)
            oOCR.DoAction(modHelpers.eAction.ActionOCRFolder)
        End Using
        Using oMain As frmMain = StartProjectBuilder()
            ' The project is given before Show, so the classes and documents checked below come
            ' from the window's start-up, not from LoadProject.
            oMain.ProjectFilename = sProject
            oMain.Show()
            Dim tvClasses As TreeView = Find(Of TreeView)(oMain)
            Assert.Equal({"Invoice", "Letter"}, tvClasses.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            Dim oDocs As List(Of CscDocNode) = Find(Of ctlFileLists)(oMain).AllDocNodes()
            ' Document nodes are named after the file of their XDoc representation; a.txt and
            ' b.txt give a.xdc and b.xdc.
            Assert.Equal({"a.xdc", "b.xdc"}, oDocs.Select(Function(n) Path.GetFileName(CType(n.GetRepresentation("XDoc"), CscXDocNode).FileName)))
            Assert.Contains("start.fpr", RecentLinks(oMain).Select(Function(l) l.Text))
        End Using
    End Sub

    <Fact>
    Public Sub OCRFolder_WritesTheWordsOfEachDocument()
        Dim sProject As String = MakeProject("p")
        Using oMain As frmMain = StartProjectBuilder()
            oMain.LoadProject(sProject)
            oMain.DoAction(modHelpers.eAction.ActionOCRFolder)
            Dim oDocs As List(Of CscDocNode) = Find(Of ctlFileLists)(oMain).AllDocNodes()
            Assert.Equal(2, oDocs.Count)
            ' The words are joined with single spaces, so the line break in a.txt does not show
            ' here; the text file itself is checked next.
            Assert.Equal("Invoice number 7 Total 120 EUR", String.Join(" ", XDocOf(oDocs(0)).Words.Cast(Of Galtarix.Cascade.XDoc.CscXDocWord).Select(Function(w) w.Text)))
            ' After OCR the source text reads back as UTF-16 with CRLF line breaks, so the folder
            ' action rewrites the text files it reads.
            Assert.Equal("Invoice number 7" & vbCrLf & "Total 120 EUR", File.ReadAllText(Path.Combine(m_sFolder, "a.txt"), System.Text.Encoding.Unicode))
            Assert.StartsWith("Letter", File.ReadAllText(Path.Combine(m_sFolder, "b.txt"), System.Text.Encoding.Unicode))
        End Using
    End Sub

    <Fact>
    Public Sub ProcessSelection_ClassifiesAndExtractsEachDocument()
        Dim sProject As String = MakeProject("p")
        Using oMain As frmMain = StartProjectBuilder()
            oMain.LoadProject(sProject)
            oMain.DoAction(modHelpers.eAction.ActionOCRFolder)
            Dim oList As ctlFileLists = Find(Of ctlFileLists)(oMain)
            ' All document nodes are copied into the selection first, because ProcessSelection
            ' works on that selection.
            oList.CopySelNodesFromExtraction(oList.AllDocNodes().ToArray(), False)
            oMain.DoAction(modHelpers.eAction.ActionProcessSelection)
            Dim oDocs As List(Of CscDocNode) = oList.AllDocNodes()
            ' The class IDs follow MakeProject and the document order: a.txt contains "Invoice"
            ' and gets 1, b.txt contains "Letter" and gets 2.
            Assert.Equal({1, 2}, oDocs.Select(Function(n) n.ClsClassID))
            ' The line "Total 120 EUR" gives the Total field the text "120".
            Assert.Equal("120", XDocOf(oDocs(0)).Fields.ItemByName("Total").Text)
            Dim oSaved As New Galtarix.Cascade.XDoc.CscXDocument
            ' b.xdc is loaded from disk to prove that processing saved its result to the file.
            oSaved.Load(Path.Combine(m_sFolder, "b.xdc"))
            Assert.Equal("Letter", oSaved.ExtractionClass)
        End Using
    End Sub

    <Fact>
    Public Sub RecentProject_Reopens()
        Dim sFirst As String = MakeProject("first")
        Dim sSecond As String = MakeProject("second")
        Using oMain As frmMain = StartProjectBuilder()
            oMain.LoadProject(sFirst)
            ' Loading a second project puts both in the recent list, so clicking the first one
            ' must switch back to it.
            oMain.LoadProject(sSecond)
            Click(RecentLinks(oMain).First(Function(l) l.Text = "first.fpr"))
            ' ProjectFilename holds a full path, so the expected value is made full as well before
            ' comparing.
            Assert.Equal(Path.GetFullPath(sFirst), oMain.ProjectFilename)
        End Using
    End Sub

    <Fact>
    Public Sub RecentProject_WhoseFileIsGone_ShowsTheErrorAndKeepsTheLoadedProject()
        Dim sGone As String = MakeProject("gone")
        Dim sKept As String = MakeProject("kept")
        Dim oErrors As New List(Of String)
        ' The timer ticks only while a message loop runs, which happens while the click shows the
        ' modal error box; each tick records the box's text and closes it, so the click can
        ' return.
        Using oMain As frmMain = StartProjectBuilder(), oCloser As New Timer With {.Interval = 100}
            oMain.LoadProject(sGone)
            oMain.LoadProject(sKept)
            ' The file is deleted after both loads, so gone.fpr stays in the recent list while its
            ' file no longer exists.
            File.Delete(sGone)
            AddHandler oCloser.Tick, Sub()
                                         For Each oBox As Galtarix.Shared.dlgErrorMessage In Application.OpenForms.OfType(Of Galtarix.Shared.dlgErrorMessage).ToList()
                                             ' Single throws unless the error dialog holds exactly
                                             ' one TextBox.
                                             oErrors.Add(oBox.Controls.OfType(Of TextBox).Single().Text)
                                             oBox.Close()
                                         Next
                                     End Sub
            oCloser.Start()
            Click(RecentLinks(oMain).First(Function(l) l.Text = "gone.fpr"))
            Assert.Single(oErrors)
            Assert.Contains("gone.fpr", oErrors(0))
            ' The failed reopen leaves kept.fpr loaded with its two classes.
            Assert.Equal(Path.GetFullPath(sKept), oMain.ProjectFilename)
            Assert.Equal(2, oMain.Project.ClassCount)
        End Using
    End Sub

    ''' <summary>
    ''' The link of a task of the invoice explorer bar.
    ''' </summary>
    Private Shared Function TaskLink(ByVal oBar As ctlInvoiceExBar, ByVal sKey As String) As LinkLabel
        ' The task text is looked up by its key, then the LinkLabel with that text is searched two
        ' levels below the bar; task texts must differ from one another.
        Dim sText As String = oBar.uebInvoice.Groups("Tasks").Items(sKey).Text
        Return oBar.uebInvoice.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control)).OfType(Of LinkLabel).First(Function(l) l.Text = sText)
    End Function

    <Fact>
    Public Sub ValidationForm_DefinedAndDeletedThroughTheInvoiceBar_IsSavedWithTheProject()
        Dim sProject As String = Path.Combine(m_sFolder, "invoices.fpr")
        ' A minimal invoice project with one class, written straight to the file that the test
        ' later reloads.
        File.WriteAllText(sProject, "<Project IsInvoiceProject=""True""><Class ID=""1"" Name=""Invoice"" /></Project>")
        Using oMain As frmMain = StartProjectBuilder(), oAnswer As New Timer With {.Interval = 100}
            oMain.LoadProject(sProject)
            Dim oBar As ctlInvoiceExBar = Find(Of ctlInvoiceExBar)(oMain)
            ' The name box of Define gets the form's name.
            AddHandler oAnswer.Tick, Sub()
                                         ' Each open form other than the main window gets "Check"
                                         ' in its first TextBox and has its accept button pressed;
                                         ' a dialog without a TextBox or an AcceptButton throws in
                                         ' the tick.
                                         For Each oBox As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot oMain).ToList()
                                             Find(Of TextBox)(oBox).Text = "Check"
                                             oBox.AcceptButton.PerformClick()
                                         Next
                                     End Sub
            oAnswer.Start()
            ' Delete is disabled while no validation form is defined, and Define enables it.
            Assert.False(TaskLink(oBar, "Delete Validation Form").Enabled)
            Click(TaskLink(oBar, "Define Validation Form"))
            Assert.True(TaskLink(oBar, "Delete Validation Form").Enabled)
            Dim oSaved As New CscProject
            ' A separate CscProject loads the file, which proves that Define saved the project at
            ' once.
            oSaved.Load(sProject)
            Assert.Equal("Check", oSaved.ValidationForm)

            Click(TaskLink(oBar, "Delete Validation Form"))
            Assert.False(TaskLink(oBar, "Delete Validation Form").Enabled)
            oSaved.Load(sProject)
            Assert.Equal("", oSaved.ValidationForm)
        End Using
    End Sub

    <Fact>
    Public Sub Start_WithoutLicence_StopsAtTheLicenceMessage()
        ' Windows that earlier tests left behind would answer the timer or keep pfrmMain set.
        For Each oForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            ' Dispose, unlike Close, also removes forms that are hidden or still in the middle of
            ' closing.
            oForm.Dispose()
        Next
        ' Both shared fields are cleared first, so the Null assertions at the end prove that Main
        ' set neither of them.
        pfrmMain = Nothing
        m_IOEM = Nothing
        Dim oTexts As List(Of String) = Nothing
        Try
            ' Main runs the real start-up with its licence check; the text of each message box
            ' shown while it runs is collected.
            oTexts = CloseMessageBoxes(Sub() clsAppStarter.Main())
        Finally
            ' The AssemblyResolve handler used by start-up is removed in Finally, so it is gone
            ' for later tests even if Main throws.
            RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf clsAppStarter.CurrentDomain_AssemblyResolve
        End Try
        Assert.Single(oTexts)
        ' Exactly one message is expected, and it must begin with the missing licence text.
        Assert.StartsWith("No license file (*.llc) was found", oTexts(0))
        Assert.Null(m_IOEM)
        Assert.Null(pfrmMain)
    End Sub
End Class
