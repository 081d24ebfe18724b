Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

''' <summary>
''' Batch operations shared by the extraction server and the mailroom: validation, folder extraction and saving.
''' </summary>
Public Module modMain

    Public Const ProjectFileFilter As String = "Project files (*.fpr)|*.fpr|All files (*.*)|*.*"

    ''' <summary>
    ''' Validates every document of the batch with its extraction class; documents without one are left as they
    ''' are. The folder rules are validated by the project's RootFolder.ValidateRules.
    ''' </summary>
    Public Sub ValidateBatch(ByVal oProject As CscProject, ByVal oRootFolder As CscXFolder)
        Dim i As Integer
        For i = 0 To oRootFolder.GetTotalDocumentCount - 1
            Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument = HAFileOperations.HA_LoadXDocFromXDocInfo(oRootFolder.GetDocInfoByGlobalIndex(i))
            If Len(oXDoc.ExtractionClass) > 0 Then oProject.ClassByName(oXDoc.ExtractionClass).ValidateAll(oXDoc)
        Next
    End Sub

    ''' <summary>
    ''' Saves the batch file. With bSaveXDocuments the documents loaded in it are saved too, else they are
    ''' unloaded first, so that only the folder file is written; with bUnloadXDocuments they are unloaded after.
    ''' </summary>
    Public Sub SaveBatch(ByVal oRootFolder As CscXFolder, ByVal bSaveXDocuments As Boolean, ByVal bUnloadXDocuments As Boolean, ByRef sStep As String)
        sStep = "SaveBatch(sFilename:" & oRootFolder.FileName & ")"
        If Not bSaveXDocuments Then UnloadXDocuments(oRootFolder)
        HAFileOperations.HA_SaveRootXFolder(oRootFolder)
        If bUnloadXDocuments Then UnloadXDocuments(oRootFolder)
    End Sub

    Private Sub UnloadXDocuments(ByVal oRootFolder As CscXFolder)
        Dim i As Integer
        For i = 0 To oRootFolder.GetTotalDocumentCount - 1
            oRootFolder.GetDocInfoByGlobalIndex(i).UnloadDocument()
        Next
    End Sub

    ''' <summary>
    ''' Extracts the folder fields of the project in every folder of the batch: a field takes the word that follows
    ''' its name in the documents of its folder. A field that is found nowhere keeps its text.
    ''' </summary>
    Public Sub ExtractFolder(ByVal oProject As CscProject, ByVal oRootFolder As CscXFolder)
        oProject.InitializeFolderFieldsRecursive(oRootFolder)
        ExtractFolderFields(oProject, oRootFolder)
    End Sub

    Private Sub ExtractFolderFields(ByVal oProject As CscProject, ByVal oFolder As CscXFolder)
        Dim i, j As Integer
        Dim oWords As New List(Of String)
        For i = 0 To oFolder.DocInfos.Count - 1
            Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument = HAFileOperations.HA_LoadXDocFromXDocInfo(oFolder.DocInfos.ItemByIndex(i))
            For j = 0 To oXDoc.Words.Count - 1
                oWords.Add(oXDoc.Words.ItemByIndex(j).Text)
            Next
        Next
        For i = 0 To oProject.RootFolder.FolderFields.Count - 1
            Dim sName As String = oProject.RootFolder.FolderFields.ItemByIndex(i).Name
            For j = 0 To oWords.Count - 2
                If String.Compare(oWords(j).TrimEnd(":"c), sName, True) = 0 Then
                    oFolder.Fields.ItemByName(sName).Text = oWords(j + 1)
                    Exit For
                End If
            Next
        Next
        For i = 0 To oFolder.Folders.Count - 1
            ExtractFolderFields(oProject, oFolder.Folders.ItemByIndex(i))
        Next
    End Sub

End Module
