Imports System.IO
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

''' <summary>
''' The document lists of the main window: the XDocs of the test folder (with its sub-folders),
''' or the selection of documents that another window handed over.
''' </summary>
Public Class ctlFileLists
    Inherits UserControl

    Public Class TestFolder
        Public Path As String
    End Class

    ''' <summary>
    ''' Each item's Tag holds its CscDocNode, and AllDocNodes, SelectedDocNodes, SelectNext and the
    ''' event handlers read it back from there.
    ''' </summary>
    Private WithEvents lvDocuments As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .HideSelection = False}
    Private m_Project As CscProject
    Private m_TestFolder As TestFolder
    ''' <summary>
    ''' Replaced by a new empty folder on each LoadFolder, so XRootFolder and DocNodeCount reflect
    ''' the last folder loaded.
    ''' </summary>
    Private m_XRootFolder As New CscXFolder
    Private m_Selection As New List(Of CscDocNode)
    ''' <summary>
    ''' Starts with the test folder list. Only the FileListSource setter changes it, and that setter
    ''' always rebuilds the list.
    ''' </summary>
    Private m_Source As DocViewerSource = DocViewerSource.DocViewerFromXFolder

    Public Event DocumentSelected(ByVal DocNode As CscDocNode)
    Public Event DocumentActivated(ByVal DocNode As CscDocNode)

    Public Sub New()
        lvDocuments.Columns.Add("Document", 260)
        lvDocuments.Columns.Add("Class", 140)
        lvDocuments.Columns.Add("Confidence", 80)
        Controls.Add(lvDocuments)
    End Sub

    Public ReadOnly Property XRootFolder() As CscXFolder
        Get
            Return m_XRootFolder
        End Get
    End Property

    Public ReadOnly Property DocNodeCount() As Integer
        Get
            Return m_XRootFolder.GetTotalDocumentCount
        End Get
    End Property

    Public Function GetCurrentTestFolder() As TestFolder
        Return m_TestFolder
    End Function

    ''' <summary>
    ''' Which list is shown: the test folder or the selection.
    ''' </summary>
    Public Property FileListSource() As DocViewerSource
        Get
            Return m_Source
        End Get
        Set(ByVal Value As DocViewerSource)
            ' Setting the property always rebuilds the list, even when the value is unchanged.
            m_Source = Value
            RefreshList()
        End Set
    End Property

    ''' <summary>
    ''' Lists the XDocs of the folder and of the folders below it.
    ''' </summary>
    Public Sub LoadFolder(ByVal Project As CscProject, ByVal sPath As String)
        m_Project = Project
        m_XRootFolder = New CscXFolder
        ' A path that does not exist leaves no test folder and an empty root folder, so the list
        ' shows nothing.
        m_TestFolder = Nothing
        If Directory.Exists(sPath) Then
            m_TestFolder = New TestFolder With {.Path = sPath}
            AddFolder(m_XRootFolder, sPath)
        End If
        FileListSource = DocViewerSource.DocViewerFromXFolder
    End Sub

    Private Sub AddFolder(ByVal oFolder As CscXFolder, ByVal sPath As String)
        ' Only *.xdc files are taken, sorted by path. Sub-folders are then added recursively in
        ' sorted order, each as a new child folder.
        For Each sFile As String In Directory.GetFiles(sPath, "*.xdc").OrderBy(Function(s) s)
            oFolder.DocInfos.AddByFilename(sFile)
        Next
        For Each sDir As String In Directory.GetDirectories(sPath).OrderBy(Function(s) s)
            AddFolder(oFolder.Folders.Add(), sDir)
        Next
    End Sub

    ''' <summary>
    ''' Shows the documents handed over (from the extraction benchmark) as the selection.
    ''' </summary>
    Public Sub CopySelNodesFromExtraction(ByVal Nodes() As CscDocNode, ByVal bAppend As Boolean)
        ' Without bAppend the earlier selection is dropped. With it, the new nodes are added after
        ' the old ones, and a node handed over twice appears twice.
        If Not bAppend Then m_Selection.Clear()
        m_Selection.AddRange(Nodes)
        FileListSource = DocViewerSource.DocViewerFromSelection
    End Sub

    ''' <summary>
    ''' The documents of the shown list.
    ''' </summary>
    Public Function AllDocNodes() As List(Of CscDocNode)
        ' Reads the nodes back from the item Tags, so the order is the list's display order.
        Return (From oItem As ListViewItem In lvDocuments.Items Select CType(oItem.Tag, CscDocNode)).ToList()
    End Function

    Public Function SelectedDocNodes() As List(Of CscDocNode)
        Return (From oItem As ListViewItem In lvDocuments.SelectedItems Select CType(oItem.Tag, CscDocNode)).ToList()
    End Function

    ''' <summary>
    ''' Selects the document before (-1) or after (1) the current one.
    ''' </summary>
    Public Sub SelectNext(ByVal nStep As Integer)
        If lvDocuments.SelectedIndices.Count = 0 Then Exit Sub
        ' Only the first selected item counts. For example, with items 2 and 5 selected and nStep
        ' 1, item 3 becomes the only selection. Moving past either end does nothing.
        Dim nIndex As Integer = lvDocuments.SelectedIndices(0) + nStep
        If nIndex < 0 OrElse nIndex >= lvDocuments.Items.Count Then Exit Sub
        ' Clearing first leaves exactly one selected item. DocumentActivated is raised in addition
        ' to any DocumentSelected from the selection change.
        lvDocuments.SelectedItems.Clear()
        lvDocuments.Items(nIndex).Selected = True
        RaiseEvent DocumentActivated(CType(lvDocuments.Items(nIndex).Tag, CscDocNode))
    End Sub

    Public Sub RefreshList()
        Dim oNodes As New List(Of CscDocNode)
        If m_Source = DocViewerSource.DocViewerFromSelection Then
            oNodes.AddRange(m_Selection)
        ElseIf m_Project IsNot Nothing Then
            For i As Integer = 0 To m_XRootFolder.GetTotalDocumentCount - 1
                oNodes.Add(ConvertXDocInfo2DocNode(m_Project, m_XRootFolder.GetDocInfoByGlobalIndex(i)))
            Next
        End If
        lvDocuments.Items.Clear()
        For Each oNode As CscDocNode In oNodes
            Dim oXDocNode As CscXDocNode = CType(oNode.GetRepresentation("XDoc"), CscXDocNode)
            ' A node without an XDoc representation gets an empty name.
            Dim oItem As ListViewItem = lvDocuments.Items.Add(Path.GetFileName(If(oXDocNode Is Nothing, "", oXDocNode.FileName)))
            oItem.Tag = oNode
            ' A class ID of 0 or less leaves class and confidence blank. Otherwise the confidence
            ' for that class is formatted as a percentage, so 0.87 gives "87%".
            oItem.SubItems.Add(If(oNode.ClsClassID > 0, m_Project.ClassByID(oNode.ClsClassID).Name, ""))
            oItem.SubItems.Add(If(oNode.ClsClassID > 0, Format(oNode.GetResult(m_Project.ClsResultRepTag).Confidence(oNode.ClsClassID), "0%"), ""))
        Next
    End Sub

    Private Sub lvDocuments_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvDocuments.SelectedIndexChanged
        If lvDocuments.SelectedItems.Count > 0 Then RaiseEvent DocumentSelected(CType(lvDocuments.SelectedItems(0).Tag, CscDocNode))
    End Sub

    Private Sub lvDocuments_ItemActivate(ByVal sender As Object, ByVal e As EventArgs) Handles lvDocuments.ItemActivate
        ' Activation reports only the first selected node, even when several items are selected.
        RaiseEvent DocumentActivated(CType(lvDocuments.SelectedItems(0).Tag, CscDocNode))
    End Sub
End Class
