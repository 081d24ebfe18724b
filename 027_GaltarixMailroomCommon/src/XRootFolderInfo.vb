Imports System.Text
Imports Galtarix.Cascade.XDoc

''' <summary>
''' A snapshot of a batch (its folder tree, folder fields, documents, their classes and fields). ModifiedInfo
''' compares the batch as it is now with the snapshot, in the parts that Initialize asked to track.
''' </summary>
Public Class XRootFolderInfo

    ''' <summary>
    ''' The folder that Initialize snapshots and that ModifiedInfo describes again; it is Nothing
    ''' before Initialize and after Clear.
    ''' </summary>
    Private m_oRootFolder As CscXFolder
    ''' <summary>
    ''' These say which parts are compared; the documents and document fields flags also decide what
    ''' DescribeFolder gathers, while the tree and the folder fields are always gathered.
    ''' </summary>
    Private m_bBatchStructure, m_bFolderFields, m_bDocumentsStructure, m_bDocumentFields As Boolean
    ''' <summary>
    ''' These hold the texts that Describe wrote at Initialize; ModifiedInfo compares them with
    ''' fresh texts of the same folder.
    ''' </summary>
    Private m_sBatchStructure, m_sFolderFields, m_sDocumentsStructure, m_sDocumentFields, m_sDocumentClasses As String

    Public Sub Initialize(ByVal oRootFolder As CscXFolder, ByVal bBatchStructure As Boolean, ByVal bFolderFields As Boolean, ByVal bDocumentsStructure As Boolean, ByVal bDocumentFields As Boolean)
        m_oRootFolder = oRootFolder
        m_bBatchStructure = bBatchStructure
        m_bFolderFields = bFolderFields
        m_bDocumentsStructure = bDocumentsStructure
        m_bDocumentFields = bDocumentFields
        ' The flags are stored first because DescribeFolder reads them. The folder must not be
        ' Nothing, as Describe walks it at once.
        Describe(m_sBatchStructure, m_sFolderFields, m_sDocumentsStructure, m_sDocumentFields, m_sDocumentClasses)
    End Sub

    Public ReadOnly Property ModifiedInfo() As ModifiedInfo
        Get
            Dim sBatchStructure As String = Nothing, sFolderFields As String = Nothing, sDocumentsStructure As String = Nothing
            Dim sDocumentFields As String = Nothing, sDocumentClasses As String = Nothing
            Dim oInfo As New ModifiedInfo
            ' Before Initialize or after Clear, every flag of the result stays False.
            If m_oRootFolder Is Nothing Then Return oInfo
            Describe(sBatchStructure, sFolderFields, sDocumentsStructure, sDocumentFields, sDocumentClasses)
            ' A part counts as changed only when it is tracked and its text differs, so an
            ' untracked part is never reported, even though the tree and folder fields are always
            ' described.
            oInfo.BatchStructureModified = m_bBatchStructure AndAlso sBatchStructure <> m_sBatchStructure
            oInfo.FolderFieldsModified = m_bFolderFields AndAlso sFolderFields <> m_sFolderFields
            oInfo.DocumentsStructureModified = m_bDocumentsStructure AndAlso sDocumentsStructure <> m_sDocumentsStructure
            oInfo.DocumentFieldsModified = m_bDocumentFields AndAlso sDocumentFields <> m_sDocumentFields
            ' Classes are gathered only when document fields are tracked, so a class change is
            ' reported under the same flag.
            oInfo.DocumentClassChanged = m_bDocumentFields AndAlso sDocumentClasses <> m_sDocumentClasses
            Return oInfo
        End Get
    End Property

    Public Sub Clear()
        ' The flags are kept; they are set again only by a later Initialize.
        m_oRootFolder = Nothing
        m_sBatchStructure = Nothing
        m_sFolderFields = Nothing
        m_sDocumentsStructure = Nothing
        m_sDocumentFields = Nothing
        m_sDocumentClasses = Nothing
    End Sub

    ''' <summary>
    ''' Writes each tracked part of the batch as text: the tree of folders with their document files, the folder
    ''' fields, the documents with their page counts, the document fields and the document classes.
    ''' </summary>
    Private Sub Describe(ByRef sBatchStructure As String, ByRef sFolderFields As String, ByRef sDocumentsStructure As String, ByRef sDocumentFields As String, ByRef sDocumentClasses As String)
        Dim oStructure As New StringBuilder, oFolderFields As New StringBuilder, oDocuments As New StringBuilder
        Dim oDocumentFields As New StringBuilder, oClasses As New StringBuilder
        DescribeFolder(m_oRootFolder, oStructure, oFolderFields, oDocuments, oDocumentFields, oClasses)
        sBatchStructure = oStructure.ToString
        sFolderFields = oFolderFields.ToString
        sDocumentsStructure = oDocuments.ToString
        sDocumentFields = oDocumentFields.ToString
        sDocumentClasses = oClasses.ToString
    End Sub

    Private Sub DescribeFolder(ByVal oFolder As CscXFolder, ByVal oStructure As StringBuilder, ByVal oFolderFields As StringBuilder, ByVal oDocuments As StringBuilder, ByVal oDocumentFields As StringBuilder, ByVal oClasses As StringBuilder)
        Dim i As Integer
        ' Each folder wraps its own files and sub-folders in brackets. A root with a.xdc and a
        ' sub-folder with b.xdc gives "(a.xdc|(b.xdc|))", but with b.xdc moved to the root it
        ' gives "(a.xdc|b.xdc|())".
        oStructure.Append("(")
        oFolderFields.Append("(")
        For i = 0 To oFolder.Fields.Count - 1
            DescribeField(oFolder.Fields.ItemByIndex(i), oFolderFields)
        Next
        For i = 0 To oFolder.DocInfos.Count - 1
            Dim oInfo As CscXDocInfo = oFolder.DocInfos.ItemByIndex(i)
            oStructure.Append(oInfo.FileName).Append("|")
            ' This text is flat, with no brackets. Moving a document between folders changes the
            ' tree text but not this one; a change in page count does change it.
            If m_bDocumentsStructure Then oDocuments.Append(oInfo.FileName).Append(":").Append(oInfo.PageCount).Append("|")
            If m_bDocumentFields Then
                ' Each document is obtained here through HA_LoadXDocFromXDocInfo each time a
                ' description is made, at Initialize and on every read of ModifiedInfo.
                Dim oXDoc As CscXDocument = HAFileOperations.HA_LoadXDocFromXDocInfo(oInfo)
                oClasses.Append(oInfo.FileName).Append(":").Append(oXDoc.ExtractionClass).Append("|")
                oDocumentFields.Append(oInfo.FileName).Append("(")
                For f As Integer = 0 To oXDoc.Fields.Count - 1
                    DescribeField(oXDoc.Fields.ItemByIndex(f), oDocumentFields)
                Next
                oDocumentFields.Append(")")
            End If
        Next
        ' Sub-folders come after the folder's own fields and documents, so each folder's text
        ' stays inside its brackets.
        For i = 0 To oFolder.Folders.Count - 1
            DescribeFolder(oFolder.Folders.ItemByIndex(i), oStructure, oFolderFields, oDocuments, oDocumentFields, oClasses)
        Next
        oStructure.Append(")")
        oFolderFields.Append(")")
    End Sub

    Private Shared Sub DescribeField(ByVal oField As CscXDocField, ByVal oText As StringBuilder)
        ' A field is written as Name=Text:Valid:Verified|, for example "Total=12:True:False|". A
        ' change in the text, the validity or the verification each changes the description.
        oText.Append(oField.Name).Append("=").Append(oField.Text).Append(":").Append(oField.Valid).Append(":").Append(oField.Verified).Append("|")
    End Sub

End Class
