Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project

''' <summary>
''' The text pane, the toolbar states and the rotation of the document viewer.
''' </summary>
Partial Public Class frmDocView

    Friend Const DOCVIEWER_SECTION As String = "ProjectBuilder\DocViewer"

    Private Enum TOPIC
        MANUALINDEX = 1
    End Enum

    ''' <summary>
    ''' The class of the shown document, in the "classified to" box.
    ''' </summary>
    Public Property ClassName() As String
        Get
            Return m_ClassName
        End Get
        Set(ByVal Value As String)
            m_ClassName = Value
            txtClassName.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' True once the user changed the text; Save is offered only then.
    ''' </summary>
    Public Property TextModified() As Boolean
        Get
            Return m_bTextModified
        End Get
        Set(ByVal Value As Boolean)
            m_bTextModified = Value
            UltraToolbarsManager1.Tools("Save").SharedProps.Enabled = Value AndAlso m_bEnableSave
        End Set
    End Property

    Private Sub SetText(ByVal sText As String)
        m_bOnSetText = True
        RichTextBox1.Text = sText
        m_bOnSetText = False
        TextModified = False
    End Sub

    ''' <summary>
    ''' The words of the page, one line for each row of words.
    ''' </summary>
    Private Sub SetTextFromXDocPage(ByVal oPage As CscXDocPage)
        Dim sb As New System.Text.StringBuilder
        Dim nTop As Integer = Integer.MinValue
        For Each oWord As CscXDocWord In oPage.Words
            If sb.Length > 0 Then sb.Append(If(oWord.Top <> nTop, vbLf, " "))
            sb.Append(oWord.Text)
            nTop = oWord.Top
        Next
        SetText(sb.ToString())
    End Sub

    ''' <summary>
    ''' Shows the first page of the document, or nothing; a document of a text file has no image.
    ''' </summary>
    Public Sub DisplayXDoc(ByVal oXDoc As CscXDocument)
        m_CurrentXDoc = oXDoc
        m_CurrentDisplayPage = 0
        MpsViewer1.Document = Nothing
        If oXDoc Is Nothing OrElse oXDoc.CDoc.Pages.Count = 0 Then Exit Sub
        DisplayXDocPage(0, oXDoc.CDoc.SourceFiles.ItemByIndex(0).FileType.ToUpper() <> "TXT")
    End Sub

    ''' <summary>
    ''' Also takes the window position and size that the main window stored, the current ones by default.
    ''' The current document can be processed when the host handles OnProcessCurrentDocument, and
    ''' the fields are highlighted as the Highlight Fields button shows.
    ''' </summary>
    Private Sub InitToolbar()
        m_Left = CInt(Galtarix.Shared.Registry.GetUserSettings(frmMain.RegRoot, DOCVIEWER_SECTION, "Left", CStr(Left)))
        m_Top = CInt(Galtarix.Shared.Registry.GetUserSettings(frmMain.RegRoot, DOCVIEWER_SECTION, "Top", CStr(Top)))
        m_Width = CInt(Galtarix.Shared.Registry.GetUserSettings(frmMain.RegRoot, DOCVIEWER_SECTION, "Width", CStr(Width)))
        m_Height = CInt(Galtarix.Shared.Registry.GetUserSettings(frmMain.RegRoot, DOCVIEWER_SECTION, "Height", CStr(Height)))
        m_bEnableSave = True
        TextModified = False
        m_bCanProcess = OnProcessCurrentDocumentEvent IsNot Nothing
        If CType(UltraToolbarsManager1.Tools("Highlight Fields"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked Then m_HighlightMode = eHighlightMode.KeepHighlighting
        InternalActivateButtons(m_bCanProcess)
    End Sub

    ''' <summary>
    ''' Classify, extract and process the current document are offered only with a document.
    ''' </summary>
    Private Sub InternalActivateButtons(ByVal bActivate As Boolean)
        For Each sKey As String In New String() {"ClassifyCurrentDocument", "ExtractCurrentDocument", "ProcessCurrentDocument"}
            UltraToolbarsManager1.Tools(sKey).SharedProps.Enabled = bActivate
        Next
    End Sub

    ''' <summary>
    ''' Writes the text back into its text file, in its encoding.
    ''' </summary>
    Private Sub SaveText()
        Dim bCancel As Boolean = False
        RaiseEvent OnSaveCurrentDocument(bCancel)
        If bCancel OrElse Len(m_TextFilename) = 0 Then Exit Sub
        Dim oEncoding As System.Text.Encoding = System.Text.Encoding.Default
        If m_TextEncoding = CscTextEncoding.CscTextEncodingUnicode Then oEncoding = System.Text.Encoding.Unicode
        System.IO.File.WriteAllText(m_TextFilename, RichTextBox1.Text, oEncoding)
        TextModified = False
    End Sub

    ''' <summary>
    ''' Only a page of a document can be turned.
    ''' </summary>
    Private Function EnableRotate() As Boolean
        Return m_bEnableRotate AndAlso Not m_CurrentXDoc Is Nothing
    End Function

    Private Sub OnRotateLeft()
        RotatePage(CscXDocRotationTypeEnum.cscXDocRotationBy270)
    End Sub

    Private Sub OnRotateRight()
        RotatePage(CscXDocRotationTypeEnum.cscXDocRotationBy90)
    End Sub

    Private Sub RotatePage(ByVal Rotation As CscXDocRotationTypeEnum)
        If Not EnableRotate() Then Exit Sub
        m_CurrentXDoc.CDoc.Pages.ItemByIndex(m_CurrentDisplayPage).Rotate(Rotation)
        If Len(m_CurrentXDoc.FileName) > 0 Then m_CurrentXDoc.Save()
        RefreshImage(m_CurrentDisplayPage)
    End Sub

End Class
