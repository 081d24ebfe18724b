Imports System.IO
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.Forms

''' <summary>
''' The main window: the project and invoice explorer bars with the class tree, the document list
''' of the test folder, the classification result of the selected document, the result matrix,
''' the document viewer, and a menu with the project's jobs and windows.
''' </summary>
Public Class frmMain
    Inherits Form
    Implements IDisable, Galtarix.ProjectExtension.IApplication

    Private Const FILE_FILTER As String = "Project files (*.fpr)|*.fpr"
    Private Shared ReadOnly DOCUMENT_TYPES() As String = {".tif", ".tiff", ".png", ".jpg", ".bmp", ".pdf", ".txt"}

    ''' <summary>
    ''' Top-level menu strip filled by BuildMenu; Enable and Disable switch it together with both
    ''' explorer bars.
    ''' </summary>
    Private m_Menu As New MenuStrip
    ''' <summary>
    ''' The bar is docked to the top of the left panel. Its events open, create, reload and
    ''' configure the project.
    ''' </summary>
    Private WithEvents ctlProjectExBar1 As New ctlProjectExBar With {.Dock = DockStyle.Top}
    Private WithEvents ctlInvoiceExBar1 As New ctlInvoiceExBar With {.Dock = DockStyle.Top}
    ''' <summary>
    ''' Each node's Tag holds its CscClass, set by AddClassNodes. GetSelectedClass relies on that.
    ''' HideSelection off keeps the chosen class visible while other controls have focus.
    ''' </summary>
    Private WithEvents tvClasses As New TreeView With {.Dock = DockStyle.Fill, .HideSelection = False}
    Private WithEvents ctlFileLists1 As New ctlFileLists With {.Dock = DockStyle.Fill}
    ''' <summary>
    ''' Its BoxClicked event turns one cell of the error matrix into a selection in the file list.
    ''' </summary>
    Private WithEvents ctlResultMatrix1 As New ctlResultMatrix With {.Dock = DockStyle.Fill, .AutoScroll = True}
    ''' <summary>
    ''' Not declared WithEvents: the window only pushes documents into it and handles none of its
    ''' events.
    ''' </summary>
    Private ctlClassificationResults1 As New ctlClassificationResults With {.Dock = DockStyle.Top, .Height = 150}
    ''' <summary>
    ''' Created on first use in ShowDocument and then reused. WithEvents attaches the viewer's
    ''' handlers when the field is assigned.
    ''' </summary>
    Private WithEvents m_DocView As frmDocView
    ''' <summary>
    ''' Created once in ShowExtractionBenchmark and kept, so its events keep reaching this window
    ''' after it is hidden.
    ''' </summary>
    Private WithEvents m_ExtractionBenchmark As dlgExtractionBenchmark

    ''' <summary>
    ''' The same instance stays for the window's lifetime: loading calls Load on it and a new
    ''' invoice project calls Clear on it. Callers that hold the object from the Project property
    ''' therefore see the current project.
    ''' </summary>
    Private m_Project As New CscProject
    ''' <summary>
    ''' Keyed by view name, with one clsViewOptions per view of m_Project. It is rebuilt on load and
    ''' emptied for a new project. Adding a name that is already present raises an error, so view
    ''' names must be unique.
    ''' </summary>
    Private m_ViewOptions As New Collection
    ''' <summary>
    ''' Nothing until ClassifyTestSet runs; replaced on each run. Precision and recall, saving a
    ''' benchmark, auto optimisation and the result matrix's box clicks read it.
    ''' </summary>
    Private m_TestSet As CscFileDocSet
    ''' <summary>
    ''' The document last selected or activated in the file list, or shown from a benchmark.
    ''' Processing, the result window and the table wizard work on it.
    ''' </summary>
    Private m_CurrentDocNode As CscDocNode
    ''' <summary>
    ''' Only frmMain_Load reads this, so the file must be set before the window loads.
    ''' </summary>
    Private m_sStartProject As String

    Public Sub New()
        Icon = m_IOEM.Icon
        Size = New Size(1260, 760)
        ' Puts this window into Galtarix.ProjectExtension.oIApplication, which gives access to the
        ' IApplication members further down.
        Galtarix.ProjectExtension.oIApplication = Me
        Dim pnlLeft As New Panel With {.Dock = DockStyle.Left, .Width = 230}
        ' Docking works from the end of the Controls collection back to the start. The project bar
        ' therefore takes the top, the invoice bar goes below it, and the tree fills what is left.
        pnlLeft.Controls.AddRange(New Control() {tvClasses, ctlInvoiceExBar1, ctlProjectExBar1})
        Dim pnlRight As New Panel With {.Dock = DockStyle.Right, .Width = 510}
        pnlRight.Controls.AddRange(New Control() {ctlResultMatrix1, ctlClassificationResults1})
        ' For the same reason the menu docks first at the top, then the left and right panels, and
        ' the file lists fill the middle.
        Controls.AddRange(New Control() {ctlFileLists1, pnlRight, pnlLeft, m_Menu})
        MainMenuStrip = m_Menu
        ' Runs after the controls exist because the menu lambdas read ctlResultMatrix1 and
        ' ctlFileLists1.
        BuildMenu()
    End Sub

#Region " Members other windows call "

    Public Shared ReadOnly Property RegRoot() As String
        Get
            Return Galtarix.Locator.modInfo.REG_ROOT
        End Get
    End Property

    Public ReadOnly Property Project() As CscProject
        Get
            Return m_Project
        End Get
    End Property

    ''' <summary>
    ''' The project's file; one set before the window opens is loaded when it opens.
    ''' </summary>
    Public Property ProjectFilename() As String
        Get
            ' While no project is loaded (empty FileName), returns the start file still waiting to
            ' be loaded.
            Return If(Len(m_Project.FileName) > 0, m_Project.FileName, m_sStartProject)
        End Get
        Set(ByVal Value As String)
            ' Only stores the name and loads nothing. Once a project is loaded, the getter returns
            ' the project's own file name instead.
            m_sStartProject = Value
        End Set
    End Property

    ''' <summary>
    ''' Case-insensitive linear search over the zero-based ClassByIndex; Nothing when no class
    ''' matches. The copy job uses it to decide which test subfolders are class folders.
    ''' </summary>
    Private Function GetClassByName(ByVal sName As String) As CscClass
        For i As Integer = 0 To m_Project.ClassCount - 1
            If String.Equals(m_Project.ClassByIndex(i).Name, sName, StringComparison.OrdinalIgnoreCase) Then Return m_Project.ClassByIndex(i)
        Next
        Return Nothing
    End Function

    Public Function GetClassNameById(ByVal ClassId As Integer) As String
        ' Any exception from the ID lookup or the name read yields an empty string instead of
        ' being raised.
        Try
            Return m_Project.ClassByID(ClassId).Name
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The class selected in the class tree, Nothing for none.
    ''' </summary>
    Public Function GetSelectedClass() As CscClass
        If tvClasses.SelectedNode Is Nothing Then Return Nothing
        ' Every node's Tag is a CscClass, so the cast cannot meet another type.
        Return CType(tvClasses.SelectedNode.Tag, CscClass)
    End Function

    ''' <summary>
    ''' Adds a view to the project with its learn set: the options of ViewOptions, or those the
    ''' user enters in dlgAddView.
    ''' </summary>
    Public Function InternalAddView(ByVal Owner As Form, ByVal ViewOptions As clsViewOptions, ByVal bShowDialog As Boolean) As Boolean
        ' Without options, a default clsViewOptions is used: either dlgAddView fills it, or it is
        ' added as it is.
        If ViewOptions Is Nothing Then ViewOptions = New clsViewOptions
        ' The dialog opens only when bShowDialog is set. Cancelling returns False before the
        ' project changes.
        If bShowDialog AndAlso Not New dlgAddView().DisplayDialog(ViewOptions, m_Project) Then Return False
        ' The view is created first because the Item(ViewName) lookups below need it to exist.
        m_Project.Views.Add(ViewOptions.ViewName, ViewOptions.ClassifierType)
        ' Default learn set folder. Example: project C:\P\a.fpr and view "Text" give
        ' C:\P\Learnsets\Text. The project must already have a file name.
        Dim sPath As String = Path.Combine(ProjectFolder(), "Learnsets", ViewOptions.ViewName)
        ' Reference uses the existing folder in place, sharing uses the other view's FDSXmlPath,
        ' and copy fills the default folder from the existing one. Any other setting keeps the
        ' default folder.
        Select Case ViewOptions.LearnsetManagement
            Case clsViewOptions.eLSManagement.eLSMReference
                sPath = ViewOptions.ExistingLearnsetPath
            Case clsViewOptions.eLSManagement.eLSMShareWithExView
                sPath = m_Project.Views.Item(ViewOptions.LearnsetSharedView).FDSXmlPath
            Case clsViewOptions.eLSManagement.eLSMCopy
                CopyFolder(ViewOptions.ExistingLearnsetPath, sPath)
        End Select
        ' The folder is created and the path stored on the view only for views with a learn set.
        ' CreateDirectory does nothing when the folder already exists.
        If ViewOptions.bSupportLearnset Then
            Directory.CreateDirectory(sPath)
            m_Project.Views.Item(ViewOptions.ViewName).FDSXmlPath = sPath
        End If
        ' Must come after FDSXmlPath is set, because AddViewOptions reads that path for the learn
        ' set.
        AddViewOptions(ViewOptions)
        Return True
    End Function

    ''' <summary>
    ''' The recognizer found a page turned: the page of the document is turned back.
    ''' </summary>
    Public Sub OnPageRecognizingRotate(ByVal pXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal Index As Integer, ByVal Rotation As MpsRotationType, ByRef bRotated As Boolean, ByRef bCancel As Boolean)
        ' Without a rotation nothing changes and bRotated keeps the caller's value.
        If Rotation = MpsRotationType.mpsRotationNone Then Exit Sub
        ' The rotation is passed through its integer value, so both rotation enumerations must use
        ' the same numbering.
        pXDoc.CDoc.Pages.ItemByIndex(Index).Rotate(CType(CInt(Rotation), CscXDocRotationTypeEnum))
        ' Tells the caller the page has been turned; bCancel is left as it came.
        bRotated = True
    End Sub

    ''' <summary>
    ''' Only the menu and the two explorer bars are switched; the tree, lists and matrix stay
    ''' usable.
    ''' </summary>
    Public Sub Enable() Implements IDisable.Enable
        m_Menu.Enabled = True
        ctlProjectExBar1.Enabled = True
        ctlInvoiceExBar1.Enabled = True
    End Sub

    Public Sub Disable() Implements IDisable.Disable
        m_Menu.Enabled = False
        ctlProjectExBar1.Enabled = False
        ctlInvoiceExBar1.Enabled = False
    End Sub

    Public ReadOnly Property MsgBoxTitle() As String Implements Galtarix.ProjectExtension.IApplication.MsgBoxTitle
        Get
            Return m_IOEM.MsgBoxTitle
        End Get
    End Property

    Public ReadOnly Property PrivateFolder() As String Implements Galtarix.ProjectExtension.IApplication.PrivateFolder
        Get
            ' Always an empty string.
            Return ""
        End Get
    End Property

#End Region

#Region " Project "

    Friend Sub LoadProject(ByVal sFileName As String)
        ' Loads into the existing project instance, then rebuilds the view options from the views
        ' in the file.
        m_Project.Load(sFileName)
        m_ViewOptions = New Collection
        For i As Integer = 1 To m_Project.Views.Count
            ' Views are numbered from 1. A view gets a learn set when its FDSXmlPath is set and is
            ' not just its name plus ".xml". Example: view "Text" with path "Text.xml" has none;
            ' with C:\P\Learnsets\Text it has one.
            Dim oView As CscView = m_Project.Views.Item(i)
            ' ctlView renames only views without a learn set, and gives them the path name & ".xml".
            AddViewOptions(New clsViewOptions With {.ViewName = oView.Name, .ClassifierType = oView.TypeName, _
                .ClassifierDocType = "XDoc", .ExistingLearnsetFilemask = "*.xdc", _
                .bSupportLearnset = Len(oView.FDSXmlPath) > 0 AndAlso oView.FDSXmlPath <> oView.Name & ".xml"})
        Next
        ' The recent list is updated before UpdateProject, so the explorer bar already shows this
        ' file at the top.
        AddRecentProject(m_Project.FileName)
        UpdateProject()
    End Sub

    ''' <summary>
    ''' The view must already be in m_Project.Views with its final FDSXmlPath. The learn set's path
    ''' and file mask are taken from there.
    ''' </summary>
    Private Sub AddViewOptions(ByVal ViewOptions As clsViewOptions)
        If ViewOptions.bSupportLearnset Then
            ViewOptions.Learnset.SetPathInfo(m_Project.Views.Item(ViewOptions.ViewName).FDSXmlPath, ViewOptions.ExistingLearnsetFilemask)
        End If
        m_ViewOptions.Add(ViewOptions, ViewOptions.ViewName)
    End Sub

    Private Function ProjectFolder() As String
        ' Directory of the project file; callers run after the project has a file name.
        Return Path.GetDirectoryName(m_Project.FileName)
    End Function

    ''' <summary>
    ''' An unsaved project asks for a file name first; cancelling leaves without saving or
    ''' refreshing. Only that first save adds the file to the recent list.
    ''' </summary>
    Private Sub SaveProject()
        If Len(m_Project.FileName) = 0 Then
            Dim dlg As New SaveFileDialog With {.Filter = FILE_FILTER}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            m_Project.Save(dlg.FileName)
            AddRecentProject(m_Project.FileName)
        Else
            m_Project.Save(m_Project.FileName)
        End If
        UpdateProject()
    End Sub

    ''' <summary>
    ''' Title, explorer bars, class tree, views and the documents of the test folder (by default
    ''' the project's folder).
    ''' </summary>
    Private Sub UpdateProject()
        ' A project counts as loaded once it has a file name; the title, the bar mode and the test
        ' folder depend on that.
        Dim bLoaded As Boolean = Len(m_Project.FileName) > 0
        Text = m_IOEM.MsgBoxTitle & If(bLoaded, " - " & m_Project.FileName, "")
        ctlProjectExBar1.SetMode(bLoaded)
        ctlInvoiceExBar1.Visible = m_Project.IsInvoiceProject
        ' The invoice bar's counts: templates from the class count, the knowledge base from the
        ' view count and samples from the document count.
        ctlInvoiceExBar1.SetTemplateDetails(m_Project.ClassCount)
        ctlInvoiceExBar1.EnableDeleteValForm(Len(m_Project.ValidationForm) > 0)
        ' The tree is rebuilt from scratch, so the previously selected node does not survive a
        ' refresh.
        tvClasses.Nodes.Clear()
        AddClassNodes(tvClasses.Nodes, m_Project.BaseClasses)
        tvClasses.ExpandAll()
        ' Recomputes the matrix's view list from the rebuilt m_ViewOptions.
        ctlResultMatrix1.UpdateViews(m_Project, m_ViewOptions)
        ShowRecentProjects()
        If bLoaded Then
            ' The test folder is stored per project under "TestFolder " plus the file name and
            ' defaults to the project's folder. Example: C:\P\a.fpr with no stored entry lists
            ' C:\P.
            ctlFileLists1.LoadFolder(m_Project, Galtarix.Shared.Registry.GetUserSettings(RegRoot, REG_SEC_PROJECT_BUILDER, "TestFolder " & m_Project.FileName, ProjectFolder()))
        End If
        ctlInvoiceExBar1.SetKnowledgeBaseDetails(m_Project.Views.Count)
        ' Read after LoadFolder so the sample count matches the folder just listed.
        ctlInvoiceExBar1.SetSampleDocDetails(ctlFileLists1.DocNodeCount)
    End Sub

    ''' <summary>
    ''' Recursive walk over the 1-based class collections, adding each class and then its subclasses
    ''' beneath it.
    ''' </summary>
    Private Sub AddClassNodes(ByVal Nodes As TreeNodeCollection, ByVal Classes As CscClasses)
        For i As Integer = 1 To Classes.Count
            Dim oNode As TreeNode = Nodes.Add(Classes.Item(i).Name)
            oNode.Tag = Classes.Item(i)
            AddClassNodes(oNode.Nodes, Classes.Item(i).SubClasses)
        Next
    End Sub

    ''' <summary>
    ''' Reads the ten registry slots Project0 to Project9. Each button shows only the file name and
    ''' is visible when its slot is filled; the group is hidden when all ten are empty.
    ''' </summary>
    Private Sub ShowRecentProjects()
        Dim bAny As Boolean = False
        For i As Integer = 0 To 9
            Dim sFile As String = Galtarix.Shared.Registry.GetUserSettings(RegRoot, REG_SEC_PROJECT_BUILDER, "Project" & i, "")
            ctlProjectExBar1.SetRecentProject(i, Path.GetFileName(sFile), Len(sFile) > 0)
            bAny = bAny OrElse Len(sFile) > 0
        Next
        ctlProjectExBar1.SetRecentGroupVisible(bAny)
    End Sub

    ''' <summary>
    ''' The project goes first in the list of recent projects; the list keeps ten.
    ''' </summary>
    Private Sub AddRecentProject(ByVal sFileName As String)
        ' The new file goes first, followed by the stored entries in order without it (compared
        ' case-insensitively), capped at ten. Example: slots B, A, C and file A give A, B, C. A
        ' file not yet listed pushes the tenth entry out.
        Dim oFiles As New List(Of String) From {sFileName}
        For i As Integer = 0 To 9
            Dim sFile As String = Galtarix.Shared.Registry.GetUserSettings(RegRoot, REG_SEC_PROJECT_BUILDER, "Project" & i, "")
            If Len(sFile) > 0 AndAlso Not String.Equals(sFile, sFileName, StringComparison.OrdinalIgnoreCase) AndAlso oFiles.Count < 10 Then oFiles.Add(sFile)
        Next
        For i As Integer = 0 To oFiles.Count - 1
            ' Writes slots 0 to Count-1.
            Galtarix.Shared.Registry.SaveUserSettings(RegRoot, REG_SEC_PROJECT_BUILDER, "Project" & i, oFiles(i))
        Next
    End Sub

    Private Sub ctlProjectExBar1_OnNewInvoiceProject() Handles ctlProjectExBar1.OnNewInvoiceProject
        ' Clears the shared project and marks it as an invoice project. SaveProject then asks for
        ' a file name whenever FileName is empty.
        m_Project.Clear()
        m_Project.IsInvoiceProject = True
        m_ViewOptions = New Collection
        SaveProject()
    End Sub

    Private Sub ctlProjectExBar1_OnLoadProject() Handles ctlProjectExBar1.OnLoadProject
        Dim dlg As New OpenFileDialog With {.Filter = FILE_FILTER}
        ' Loading runs through RunCommand, so a file that fails to load is shown as an error
        ' rather than raised.
        If dlg.ShowDialog(Me) = DialogResult.OK Then RunCommand(Sub() LoadProject(dlg.FileName))
    End Sub

    Private Sub ctlProjectExBar1_OnRecentProject(ByVal index As Integer) Handles ctlProjectExBar1.OnRecentProject
        ' The slot is read again at click time, so the file is the one currently stored at that
        ' index.
        RunCommand(Sub() LoadProject(Galtarix.Shared.Registry.GetUserSettings(RegRoot, REG_SEC_PROJECT_BUILDER, "Project" & index, "")))
    End Sub

    Private Sub OnShowScript() Handles ctlProjectExBar1.OnShowProjectScript, ctlInvoiceExBar1.OnShowScript
        Dim dlg As New dlgScriptEvents
        ' The script dialog gets the project and the root of the listed folder.
        dlg.ShowDialog(Me, m_Project, ctlFileLists1.XRootFolder, m_IOEM)
    End Sub

    Private Sub ctlProjectExBar1_OnShowProjectSettings() Handles ctlProjectExBar1.OnShowProjectSettings
        Dim oView As New ctlView
        Dim oCorrection As New ctlCorrectionGeneral
        ' Both pages read their values from the current project and view options.
        oView.InitializeControlItems(m_Project, m_ViewOptions)
        oCorrection.InitializeControlItems(m_Project)
        If Not ShowSettings(oView, oCorrection) Then Exit Sub
        ' After OK only the correction page's SaveChanges is called. SaveProject then writes the
        ' file and refreshes the window.
        oCorrection.SaveChanges()
        SaveProject()
    End Sub

    Private Sub ctlProjectExBar1_OnShowKnowledgeBaseSettings() Handles ctlProjectExBar1.OnShowKnowledgeBaseSettings
        Dim oOptions As New ctlXDocClsOptions
        oOptions.InitializeControlItems(m_Project)
        ' Cancelling or closing the dialog discards the page's edits because SaveChanges is never
        ' called.
        If Not ShowSettings(oOptions) Then Exit Sub
        oOptions.SaveChanges()
        SaveProject()
    End Sub

    ''' <summary>
    ''' The settings pages on tabs; True for OK.
    ''' </summary>
    Private Function ShowSettings(ByVal ParamArray Pages() As UserControl) As Boolean
        ' A dialog built on the fly. Closing it any way other than OK returns something other than
        ' OK, so ShowSettings returns False.
        Dim dlg As New Form With {.Text = m_IOEM.MsgBoxTitle, .Size = New Size(560, 480)}
        Dim oTabs As New TabControl With {.Dock = DockStyle.Fill}
        For Each oPage As UserControl In Pages
            oPage.Dock = DockStyle.Fill
            ' The tab is titled with the page control's Name.
            oTabs.TabPages.Add(oPage.Name)
            oTabs.TabPages(oTabs.TabPages.Count - 1).Controls.Add(oPage)
        Next
        Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
        ' The button is last in the collection, so it docks first at the bottom and the tabs fill
        ' the rest.
        dlg.Controls.AddRange(New Control() {oTabs, btnOK})
        dlg.AcceptButton = btnOK
        Return dlg.ShowDialog(Me) = DialogResult.OK
    End Function

    ''' <summary>
    ''' A new class below the selected one (a base class when none is selected).
    ''' </summary>
    Private Sub ctlInvoiceExBar1_OnNewTemplate() Handles ctlInvoiceExBar1.OnNewTemplate
        ' InputBox returns an empty string on Cancel, which leaves without changes.
        Dim sName As String = InputBox("Name", m_IOEM.MsgBoxTitle)
        If Len(sName) = 0 Then Exit Sub
        ' A parent of Nothing, when no class is selected, makes the new class a base class.
        m_Project.AddClass(sName, GetSelectedClass())
        SaveProject()
    End Sub

    ''' <summary>
    ''' The project's validation form, held by its name.
    ''' </summary>
    Private Sub ctlInvoiceExBar1_OnDefineValidationForm() Handles ctlInvoiceExBar1.OnDefineValidationForm
        Dim sName As String = InputBox("Name", m_IOEM.MsgBoxTitle)
        If Len(sName) = 0 Then Exit Sub
        ' The validation form is only a stored name; UpdateProject enables Delete while that name
        ' is not empty.
        m_Project.ValidationForm = sName
        SaveProject()
    End Sub

    Private Sub ctlInvoiceExBar1_OnDeleteValidationForm() Handles ctlInvoiceExBar1.OnDeleteValidationForm
        ' The empty name means no form, which disables Delete on refresh.
        m_Project.ValidationForm = ""
        SaveProject()
    End Sub

    Private Sub ctlInvoiceExBar1_OnShowProperties() Handles ctlInvoiceExBar1.OnShowProperties
        If GetSelectedClass() Is Nothing Then Exit Sub
        Dim dlg As New Form With {.Text = GetSelectedClass().Name, .Size = New Size(400, 400)}
        ' The grid edits the selected class object directly. The project is saved afterwards
        ' however the dialog was closed.
        dlg.Controls.Add(New PropertyGrid With {.Dock = DockStyle.Fill, .SelectedObject = GetSelectedClass()})
        dlg.ShowDialog(Me)
        SaveProject()
    End Sub

#End Region

#Region " Menu "

    ''' <summary>
    ''' Every item with a handler goes through AddMenu, so each command runs with the wait cursor
    ''' and its errors are shown by RunCommand.
    ''' </summary>
    Private Sub BuildMenu()
        Dim mnuProject As ToolStripMenuItem = AddMenu(m_Menu.Items, "&Project")
        AddMenu(mnuProject.DropDownItems, "&Save", AddressOf SaveProject)
        AddMenu(mnuProject.DropDownItems, "&Test folder...", AddressOf SelectTestFolder)
        ' The window is refreshed only when a view was actually added.
        AddMenu(mnuProject.DropDownItems, "Add &view...", Sub() If InternalAddView(Me, Nothing, True) Then UpdateProject())
        AddMenu(mnuProject.DropDownItems, "&Licence report", Sub() Call New dlgValidateLicence().Start(Me, m_Project))
        AddMenu(mnuProject.DropDownItems, "Licence &change", AddressOf ChangeLicence)
        AddMenu(mnuProject.DropDownItems, "E&xit", AddressOf Close)

        Dim mnuDocuments As ToolStripMenuItem = AddMenu(m_Menu.Items, "&Documents")
        AddAction(mnuDocuments, "&OCR folder", eAction.ActionOCRFolder)
        AddAction(mnuDocuments, "OCR folder (&overwrite)", eAction.ActionOCRFolderOverwrite)
        AddAction(mnuDocuments, "&Classify XDocs", eAction.ActionClassifyXDocs)
        AddAction(mnuDocuments, "E&xtract folder recursively", eAction.ActionExtractFolderRecursive)
        AddAction(mnuDocuments, "Classify selection", eAction.ActionClassifySelection)
        AddAction(mnuDocuments, "Extract selection", eAction.ActionExtractSelection)
        AddAction(mnuDocuments, "Process selection", eAction.ActionProcessSelection)
        AddAction(mnuDocuments, "Classify selected documents", eAction.ActionClassifySelectedDocNodes)
        AddAction(mnuDocuments, "Extract selected documents", eAction.ActionExtractSelectedDocNodes)
        AddAction(mnuDocuments, "Process selected documents", eAction.ActionProcessSelectedDocNodes)
        AddMenu(mnuDocuments.DropDownItems, "Classification &result", AddressOf ShowResult)
        AddMenu(mnuDocuments.DropDownItems, "&Table wizard", AddressOf StartTableWizard)

        Dim mnuClassification As ToolStripMenuItem = AddMenu(m_Menu.Items, "&Classification")
        AddAction(mnuClassification, "&Classify test set", eAction.ActionClassify)
        AddAction(mnuClassification, "&Train", eAction.ActionTrain)
        AddAction(mnuClassification, "C&opy test set to learn set", eAction.ActionCopyLearnSet)
        ' Does nothing until a test set has been classified.
        AddMenu(mnuClassification.DropDownItems, "&Precision and recall", Sub() If m_TestSet IsNot Nothing Then Call New frmPrecisionRecall().DisplayPrecision(ctlResultMatrix1.CscErrorMatrix1, m_Project, m_TestSet.RootDoc))
        AddMenu(mnuClassification.DropDownItems, "Result matrix e&xceptions", Sub() Call New dlgClassExceptions(m_Project).ShowDialog(Me))
        ' The benchmark is saved from the last classified test set and the matrix's error data
        ' into the project's classification benchmark folder.
        AddMenu(mnuClassification.DropDownItems, "&Save benchmark", Sub() If m_TestSet IsNot Nothing Then Call New dlgSaveBenchmark().Start(m_Project, m_TestSet.RootDoc, BenchmarkFolder(), clsBenchmarkCommon.BenchmarkType.Classification, ctlResultMatrix1.CscErrorMatrix1))
        AddMenu(mnuClassification.DropDownItems, "Co&mpare benchmarks", Sub() Call New dlgCompareClassBenchmarks(BenchmarkFolder()).ShowDialog(Me))
        AddMenu(mnuClassification.DropDownItems, "&Instructions", AddressOf EditInstruction)
        AddMenu(mnuClassification.DropDownItems, "&Auto optimisation", AddressOf AutoOptimise)

        Dim mnuBenchmarks As ToolStripMenuItem = AddMenu(m_Menu.Items, "&Benchmarks")
        ' The three extraction entries share one dialog and differ only in the benchmark type
        ' passed to it.
        AddMenu(mnuBenchmarks.DropDownItems, "Extraction: selected &class", Sub() ShowExtractionBenchmark(clsBenchmarkCommon.BenchmarkType.ExtractionOnlySelectedClass))
        AddMenu(mnuBenchmarks.DropDownItems, "Extraction: class and &subclasses", Sub() ShowExtractionBenchmark(clsBenchmarkCommon.BenchmarkType.ExtractionClassAndSubclasses))
        AddMenu(mnuBenchmarks.DropDownItems, "Extraction: &all classes", Sub() ShowExtractionBenchmark(clsBenchmarkCommon.BenchmarkType.ExtractionAllClasses))
        AddMenu(mnuBenchmarks.DropDownItems, "&Separation", Sub() Call New frmSeparationBenchmark().Start(Me, m_Project, ctlFileLists1.XRootFolder))
    End Sub

    ''' <summary>
    ''' Top-level menus pass no handler. Items with a handler get a Click handler that wraps it in
    ''' RunCommand.
    ''' </summary>
    Private Function AddMenu(ByVal Items As ToolStripItemCollection, ByVal sText As String, Optional ByVal Handler As Action = Nothing) As ToolStripMenuItem
        Dim oItem As New ToolStripMenuItem(sText)
        If Handler IsNot Nothing Then AddHandler oItem.Click, Sub() RunCommand(Handler)
        Items.Add(oItem)
        Return oItem
    End Function

    Private Sub AddAction(ByVal Menu As ToolStripMenuItem, ByVal sText As String, ByVal Action As eAction)
        ' The lambda captures this call's Action, so each item runs its own job.
        AddMenu(Menu.DropDownItems, sText, Sub() DoAction(Action))
    End Sub

    ''' <summary>
    ''' Runs a command with the wait cursor; an error is shown, not raised.
    ''' </summary>
    Private Sub RunCommand(ByVal Handler As Action)
        ' Sets the cursor on the form itself for the length of the command.
        Cursor = Cursors.WaitCursor
        Try
            Handler()
        Catch ex As Exception
            ' The exception is shown and swallowed, so no error leaves a menu or event handler.
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        Finally
            ' Runs on failure too, so the cursor is always restored.
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The current licence, then the licence dialog to change it.
    ''' </summary>
    Private Sub ChangeLicence()
        ' Shows the current licence, then the licence dialog to change it.
        Dim oRegLic As New clsRegLic
        oRegLic.Init(m_IOEM)
        oRegLic.LoadLic(False)
        oRegLic.ChangeLic(False)
    End Sub

    ''' <summary>
    ''' The result window starts with an empty grid when it is shown, then takes the document.
    ''' </summary>
    Private Sub ShowResult()
        ' Needs a document selected or activated in the list.
        If m_CurrentDocNode Is Nothing Then Exit Sub
        Dim oResult As New frmResult
        oResult.Show(Me)
        oResult.DisplayResult(m_CurrentDocNode, m_Project)
    End Sub

    Private Sub SelectTestFolder()
        Dim dlg As New FolderBrowserDialog
        If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        ' Stored per project file. UpdateProject then lists the new folder.
        Galtarix.Shared.Registry.SaveUserSettings(RegRoot, REG_SEC_PROJECT_BUILDER, "TestFolder " & m_Project.FileName, dlg.SelectedPath)
        UpdateProject()
    End Sub

    Private Function BenchmarkFolder() As String
        ' Example: project C:\P\a.fpr gives C:\P\Benchmarks\Classification, created if missing.
        Dim sPath As String = Path.Combine(ProjectFolder(), "Benchmarks", "Classification")
        Directory.CreateDirectory(sPath)
        Return sPath
    End Function

    Private Sub ShowExtractionBenchmark(ByVal BenchmarkType As clsBenchmarkCommon.BenchmarkType)
        ' The one dialog is reused; Init sets it up again for each benchmark type.
        If m_ExtractionBenchmark Is Nothing Then m_ExtractionBenchmark = New dlgExtractionBenchmark
        m_ExtractionBenchmark.Init(ctlFileLists1, m_Project, Me, BenchmarkType)
    End Sub

    Private Sub m_ExtractionBenchmark_DisplayDocumentViewer(ByVal DocIndex As Integer) Handles m_ExtractionBenchmark.DisplayDocumentViewer, m_ExtractionBenchmark.DocumentSelected
        ' The benchmark's global document index becomes a document node of the listed root folder,
        ' which is then opened in the viewer.
        ShowDocument(ConvertXDocInfo2DocNode(m_Project, ctlFileLists1.XRootFolder.GetDocInfoByGlobalIndex(DocIndex)))
    End Sub

    Private Sub m_ExtractionBenchmark_DisplaySelectionList() Handles m_ExtractionBenchmark.DisplaySelectionList
        ' While the benchmark shows its selection list, the file list shows that selection; hiding
        ' it or the dialog switches back to the folder.
        ctlFileLists1.FileListSource = DocViewerSource.DocViewerFromSelection
    End Sub

    Private Sub m_ExtractionBenchmark_HideSelectionList() Handles m_ExtractionBenchmark.HideSelectionList, m_ExtractionBenchmark.Hidden
        ctlFileLists1.FileListSource = DocViewerSource.DocViewerFromXFolder
    End Sub

    Private Sub StartTableWizard()
        If m_CurrentDocNode Is Nothing Then Exit Sub
        ' The wizard returns class, parent, locator and table model through these ByRef strings.
        Dim sClass As String = "", sParent As String = "", sLocator As String = "", sTableModel As String = ""
        Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument = CType(m_CurrentDocNode.GetRepresentation("XDoc"), CscXDocNode).XDoc
        If New dlgTableCreationWizard().Start(Me, m_Project, oXDoc, sClass, sParent, sLocator, sTableModel) <> DialogResult.OK Then Exit Sub
        ' Without a parent name the root class stands in as parent, but only for the locator check
        ' below.
        Dim oParent As CscClass = If(Len(sParent) > 0, m_Project.ClassByName(sParent), m_Project.RootClass)
        ' The new class is placed under the named parent, or as a base class when there is none.
        Dim oClass As CscClass = m_Project.AddClass(sClass, If(Len(sParent) > 0, oParent, Nothing))
        ' An inherited locator stays with the parent; a new one reads the table by the chosen model.
        If Not oParent.Locators.ItemExists(sLocator) Then
            Dim oLocator As CscLocatorDef = oClass.Locators.Add(sLocator)
            ' The new locator reads tables using the model chosen in the wizard.
            oLocator.LocatorMethod.Name = "Tables"
            oLocator.TableModel = sTableModel
        End If
        ' Saving also refreshes the class tree with the new class.
        SaveProject()
    End Sub

    ''' <summary>
    ''' A new instruction for the selected class, in the first instruction classifier view.
    ''' </summary>
    Private Sub EditInstruction()
        Dim oClass As CscClass = GetSelectedClass()
        Dim oClassifier As Galtarix.Cascade.AFC.CscInstructionClassifier = Nothing
        For i As Integer = 1 To m_Project.Views.Count
            ' The loop visits every view without stopping, so oClassifier ends as the instruction
            ' classifier view with the highest index.
            If TypeOf m_Project.Views.Item(i) Is Galtarix.Cascade.AFC.CscInstructionClassifier Then oClassifier = m_Project.Views.Item(i)
        Next
        ' Needs both a selected class and an instruction classifier view.
        If oClass Is Nothing OrElse oClassifier Is Nothing Then Exit Sub
        Dim oInstruction As New Galtarix.Cascade.AFC.CscInstruction
        ' The new instruction is created empty and filled in by the dialog for the selected class.
        Call New dlgInstruction().DisplayInstruction(oInstruction, oClassifier, oClass.Name, oClass.ClassID, True, Me)
    End Sub

    Private Sub AutoOptimise()
        ' A result of 0 means no view is selected in the matrix; other values index the 1-based
        ' Views.
        Dim nView As Integer = ctlResultMatrix1.GetSelectedViewIndex()
        If nView = 0 OrElse m_TestSet Is Nothing Then Exit Sub
        Dim sTestFolder As String = ctlFileLists1.GetCurrentTestFolder().Path
        ' The view's options are found in m_ViewOptions by the view's name.
        Call New frmAutoOpt().DisplayDialog(Me, m_Project, CType(m_ViewOptions(m_Project.Views.Item(nView).Name), clsViewOptions), sTestFolder)
    End Sub

#End Region

#Region " Jobs "

    ''' <summary>
    ''' Runs one job of the project on the documents of the test folder, the selection or the
    ''' selected documents.
    ''' </summary>
    Friend Sub DoAction(ByVal Action As eAction)
        ' Single entry point for the project's jobs; the menu reaches it through AddAction.
        Select Case Action
            Case eAction.ActionOCRFolder, eAction.ActionOCRFolderOverwrite
                ' The two OCR jobs differ only in whether existing XDocs are read again.
                OCRFolder(ctlFileLists1.GetCurrentTestFolder().Path, Action = eAction.ActionOCRFolderOverwrite)
            Case eAction.ActionClassifyXDocs
                ' Classify only, over every node in the list.
                ProcessDocNodes(ctlFileLists1.AllDocNodes(), True, False)
            Case eAction.ActionExtractFolderRecursive
                ' Extract only, over every node in the list.
                ProcessDocNodes(ctlFileLists1.AllDocNodes(), False, True)
            Case eAction.ActionClassifySelection, eAction.ActionExtractSelection, eAction.ActionProcessSelection
                ' The list switches to the selection first, so AllDocNodes returns the selection.
                ' The flags pick the job: Classify gives classify only, Extract gives extract
                ' only, Process gives both.
                ctlFileLists1.FileListSource = DocViewerSource.DocViewerFromSelection
                ProcessDocNodes(ctlFileLists1.AllDocNodes(), Action <> eAction.ActionExtractSelection, Action <> eAction.ActionClassifySelection)
            Case eAction.ActionClassifySelectedDocNodes, eAction.ActionExtractSelectedDocNodes, eAction.ActionProcessSelectedDocNodes
                ' The same flag rule applies to the nodes selected in the list.
                ProcessDocNodes(ctlFileLists1.SelectedDocNodes(), Action <> eAction.ActionExtractSelectedDocNodes, Action <> eAction.ActionClassifySelectedDocNodes)
            Case eAction.ActionClassify
                ClassifyTestSet()
            Case eAction.ActionTrain
                ' Each view with a learn set loads its training documents from its own learn set
                ' folder and is trained on them. The project is saved once, after all views.
                For Each oOptions As clsViewOptions In m_ViewOptions
                    If oOptions.bSupportLearnset Then
                        oOptions.Learnset.LoadTrainingSet(m_Project, oOptions.ClassifierDocType)
                        m_Project.TrainDocSet(oOptions.Learnset, oOptions.ViewName)
                    End If
                Next
                SaveProject()
            Case eAction.ActionCopyLearnSet
                ' The class folders of the test folder go into the learn set of each view.
                For Each sDir As String In Directory.GetDirectories(ctlFileLists1.GetCurrentTestFolder().Path)
                    ' Only subfolders named like a class, ignoring case, are copied. Example:
                    ' "Invoice" with class "invoice" is copied; "Misc" with no such class is
                    ' skipped.
                    If GetClassByName(Path.GetFileName(sDir)) Is Nothing Then Continue For
                    For Each oOptions As clsViewOptions In m_ViewOptions
                        ' Each class folder goes to <view learn set>\<folder name>, overwriting
                        ' files of the same name.
                        If oOptions.bSupportLearnset Then CopyFolder(sDir, Path.Combine(m_Project.Views.Item(oOptions.ViewName).FDSXmlPath, Path.GetFileName(sDir)))
                    Next
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Each image, PDF or text file of the folder becomes an XDoc beside it (name.xdc) that is read
    ''' by the project's default page profile; an existing XDoc is read again only when
    ''' overwriting.
    ''' </summary>
    Private Sub OCRFolder(ByVal sFolder As String, ByVal bOverwrite As Boolean)
        ' All files of the folder are read with the project's default page profile.
        Dim oProfile As IMpsPageRecogProfile = CType(m_Project.RecogProfiles.ItemById(m_Project.RecogProfiles.DefaultProfileIdPr), IMpsPageRecogProfile)
        ' Files are handled in sorted name order.
        For Each sFile As String In Directory.GetFiles(sFolder).OrderBy(Function(s) s)
            Dim sExt As String = Path.GetExtension(sFile).ToLowerInvariant()
            ' The XDoc lies beside its source with the extension changed. Example: scan.tif gives
            ' scan.xdc.
            Dim sXDoc As String = Path.ChangeExtension(sFile, ".xdc")
            ' The extension is compared in lower case, so SCAN.TIF is accepted.
            If Not DOCUMENT_TYPES.Contains(sExt) OrElse (File.Exists(sXDoc) AndAlso Not bOverwrite) Then Continue For
            ' The text beside an image is the image's text, not a document.
            If sExt = ".txt" AndAlso DOCUMENT_TYPES.Any(Function(t) t <> ".txt" AndAlso File.Exists(Path.ChangeExtension(sFile, t))) Then Continue For
            Dim oXDoc As New Galtarix.Cascade.XDoc.CscXDocument
            oXDoc.CDoc.SourceFiles.AppendFile(sFile, "")
            ' The XDoc is written before it is read, so the .xdc file exists even when reading
            ' stops.
            oXDoc.Save(sXDoc)
            ' When OCRXdoc returns False, the remaining files are left untouched; the folder is
            ' listed again either way.
            If Not OCRXdoc(oXDoc, oProfile, m_Project.RecogProfiles) Then Exit For
        Next
        ctlFileLists1.LoadFolder(m_Project, sFolder)
    End Sub

    Private Sub ProcessDocNodes(ByVal Nodes As List(Of CscDocNode), ByVal bClassify As Boolean, ByVal bExtract As Boolean)
        ' Each node is processed in turn, and the list is refreshed once after all of them.
        For Each oNode As CscDocNode In Nodes
            ProcessDocNode(oNode, bClassify, bExtract)
        Next
        ctlFileLists1.RefreshList()
    End Sub

    ''' <summary>
    ''' Classifies and extracts a document with the project, saves it and takes its class
    ''' result into the node.
    ''' </summary>
    Private Sub ProcessDocNode(ByVal DocNode As CscDocNode, ByVal bClassify As Boolean, ByVal bExtract As Boolean)
        Dim oXDocNode As CscXDocNode = CType(DocNode.GetRepresentation("XDoc"), CscXDocNode)
        ' A node without an XDoc representation is skipped and nothing is saved for it.
        If oXDocNode Is Nothing Then Exit Sub
        Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument = oXDocNode.XDoc
        If bClassify Then m_Project.ClassifyXDoc(oXDoc)
        ' Extraction uses the document's extraction class, whether it was just classified or
        ' classified before. It is skipped while that class name is empty.
        If bExtract AndAlso Len(oXDoc.ExtractionClass) > 0 Then
            Dim oClass As CscClass = m_Project.ClassByName(oXDoc.ExtractionClass)
            oClass.Extract(oXDoc)
            oClass.ValidateAll(oXDoc)
        End If
        ' Saved whatever the flags are, then the class result is copied into the node for the
        ' lists and panels.
        oXDoc.Save()
        CopyClsResult(m_Project, DocNode, oXDocNode)
    End Sub

    ''' <summary>
    ''' The test folder holds a folder for each class with its XDocs; the matrix shows reference
    ''' class against result class.
    ''' </summary>
    Private Sub ClassifyTestSet()
        ' Each run replaces the previous test set, which the matrix and the benchmark commands
        ' then use.
        m_TestSet = New CscFileDocSet
        ' The test set takes the .xdc files under the current test folder.
        m_TestSet.SetPathInfo(ctlFileLists1.GetCurrentTestFolder().Path, "*.xdc")
        m_TestSet.LoadTrainingSet(m_Project, "XDoc")
        Dim dtStart As Date = Now
        m_Project.ClassifyDocSet(m_TestSet)
        ' Time per document is the elapsed time divided by the file list's document count, with at
        ' least 1 as divisor. Example: 12 s over 40 documents gives 0.3 s.
        Dim nDocs As Integer = Math.Max(ctlFileLists1.DocNodeCount, 1)
        ctlResultMatrix1.DisplayErrorMatrix(m_TestSet.RootDoc, m_Project, CSng((Now - dtStart).TotalSeconds / nDocs), m_Project.UseHierarchicalRules, False)
    End Sub

    ''' <summary>
    ''' Recursive copy that overwrites files of the same name; files only in the destination stay.
    ''' </summary>
    Private Shared Sub CopyFolder(ByVal sFrom As String, ByVal sTo As String)
        Directory.CreateDirectory(sTo)
        For Each sFile As String In Directory.GetFiles(sFrom)
            File.Copy(sFile, Path.Combine(sTo, Path.GetFileName(sFile)), True)
        Next
        For Each sDir As String In Directory.GetDirectories(sFrom)
            CopyFolder(sDir, Path.Combine(sTo, Path.GetFileName(sDir)))
        Next
    End Sub

#End Region

#Region " Documents "

    ''' <summary>
    ''' Selecting a document only updates the result panel; the viewer opens on activation.
    ''' </summary>
    Private Sub ctlFileLists1_DocumentSelected(ByVal DocNode As CscDocNode) Handles ctlFileLists1.DocumentSelected
        m_CurrentDocNode = DocNode
        ctlClassificationResults1.ShowDocNode(DocNode, m_Project)
    End Sub

    Private Sub ShowDocument(ByVal DocNode As CscDocNode) Handles ctlFileLists1.DocumentActivated
        m_CurrentDocNode = DocNode
        ' Created once and reused; assigning the WithEvents field attaches the viewer's handlers.
        If m_DocView Is Nothing Then m_DocView = New frmDocView
        m_DocView.ShowDocNode(DocNode, True)
        m_DocView.EnableNextDoc(True)
        m_DocView.EnablePrevDoc(True)
    End Sub

    Private Sub m_DocView_NextDocPressed() Handles m_DocView.NextDocPressed
        ' The viewer's next and previous buttons move the selection in the file list by one.
        ctlFileLists1.SelectNext(1)
    End Sub

    Private Sub m_DocView_PrevDocPressed() Handles m_DocView.PrevDocPressed
        ctlFileLists1.SelectNext(-1)
    End Sub

    Private Sub m_DocView_OnProcessCurrentDocument(ByVal bClassify As Boolean, ByVal bExtract As Boolean) Handles m_DocView.OnProcessCurrentDocument
        If m_CurrentDocNode Is Nothing Then Exit Sub
        ' The document is processed, then the viewer and result panel are shown again with its new
        ' results.
        ProcessDocNode(m_CurrentDocNode, bClassify, bExtract)
        m_DocView.ShowDocNode(m_CurrentDocNode, True)
        ctlClassificationResults1.ShowDocNode(m_CurrentDocNode, m_Project)
    End Sub

    Private Sub m_DocView_ViewerVisible(ByVal bVisible As Boolean) Handles m_DocView.ViewerVisible
        m_DocView.Visible = bVisible
    End Sub

    Private Sub m_DocView_OnClassifySelection(ByVal RichTextBox As RichTextBox) Handles m_DocView.OnClassifySelection
        ' The graph gets the project before the result so it can resolve class names.
        ctlClassificationResults1.CscResultsGraph1.CscProject = m_Project
        ctlClassificationResults1.CscResultsGraph1.ShowCscResult(ClassifyText(RichTextBox.SelectedText), False)
    End Sub

    Private Sub m_DocView_OnClassifyLines(ByVal RichTextBox As RichTextBox, ByRef ClassIds() As Integer) Handles m_DocView.OnClassifyLines
        ' Each line is classified separately. Its value is the first final class ID, or 0 when
        ' there is none, so the array lines up with Lines.
        ClassIds = RichTextBox.Lines.Select(Function(s) ClassifyText(s)).Select(Function(r) If(r.FinalClassCount > 0, r.FinalClassId(0), 0)).ToArray()
    End Sub

    ''' <summary>
    ''' The class result of a text: the project classifies a document read from a text file that holds it.
    ''' </summary>
    Private Function ClassifyText(ByVal sText As String) As CscResult
        ' A GUID in "N" format (32 hex digits) gives each call its own temporary file.
        Dim sFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
        File.WriteAllText(sFile, sText)
        Dim oXDoc As New Galtarix.Cascade.XDoc.CscXDocument
        oXDoc.CDoc.SourceFiles.AppendFile(sFile, "")
        ' The XDoc is saved beside the text as <name>.txt.xdc.
        oXDoc.Save(sFile & ".xdc")
        Try
            ' The OCR result is not checked; the document is classified either way.
            OCRXdoc(oXDoc, CType(m_Project.RecogProfiles.ItemById(m_Project.RecogProfiles.DefaultProfileIdPr), IMpsPageRecogProfile), m_Project.RecogProfiles)
            m_Project.ClassifyXDoc(oXDoc)
            Return oXDoc.ClassificationResult
        Finally
            ' Finally removes the temporary files even when OCR or classification fails.
            ' File.Delete raises no error for a file that does not exist.
            For Each sTemp As String In {sFile, sFile & ".xdc", sFile & ".txt"}
                File.Delete(sTemp)
            Next
        End Try
    End Function

    Private Sub ctlResultMatrix1_BoxClicked(ByVal e As ctlResultMatrix.BoxClickArgs) Handles ctlResultMatrix1.BoxClicked
        Dim oNodes As New List(Of CscDocNode)
        ' Subnodes of the root are class folders and their subnodes are documents.
        For Each oClassNode As CscDocNode In m_TestSet.RootDoc.Subnodes
            For Each oDoc As CscDocNode In oClassNode.Subnodes
                Dim oResult As CscResult = oDoc.GetResult(m_Project.ClsResultRepTag)
                ' A document without a result or final class counts as class 0.
                Dim nClassId As Integer = If(oResult IsNot Nothing AndAlso oResult.FinalClassCount > 0, oResult.FinalClassId(0), 0)
                ' Picks documents whose folder class is the box's source class and whose result is
                ' the box's class. Example: box (3, 5) takes the documents in class 3's folder
                ' that were classified as 5.
                If oClassNode.ClsClassID = e.SrcClassId AndAlso nClassId = e.ClsClassId Then oNodes.Add(oDoc)
            Next
        Next
        ' The collected documents become the file list's selection.
        ctlFileLists1.CopySelNodesFromExtraction(oNodes.ToArray(), False)
    End Sub

    ''' <summary>
    ''' The start sets the settings roots after it creates the window, so they are read from here on.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' The window is refreshed first, then the start project is loaded through RunCommand so a
        ' failure is shown.
        UpdateProject()
        If Len(m_sStartProject) > 0 Then RunCommand(Sub() LoadProject(m_sStartProject))
    End Sub

    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Continues the start-up only when m_IOEM is set.
        If m_IOEM IsNot Nothing Then ResumeStartUp()
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Set before the early exit, so it applies whether or not the viewer was ever opened.
        g_ClosingApplication = True
        If m_DocView Is Nothing Then Exit Sub
        ' The viewer's position and size are saved only when a viewer was created.
        Galtarix.Shared.Registry.SaveUserSettings(RegRoot, frmDocView.DOCVIEWER_SECTION, "Left", CStr(m_DocView.GetWindowLeft()))
        Galtarix.Shared.Registry.SaveUserSettings(RegRoot, frmDocView.DOCVIEWER_SECTION, "Top", CStr(m_DocView.GetWindowTop()))
        Galtarix.Shared.Registry.SaveUserSettings(RegRoot, frmDocView.DOCVIEWER_SECTION, "Width", CStr(m_DocView.GetWindowWidth()))
        Galtarix.Shared.Registry.SaveUserSettings(RegRoot, frmDocView.DOCVIEWER_SECTION, "Height", CStr(m_DocView.GetWindowHeight()))
    End Sub

#End Region

End Class
