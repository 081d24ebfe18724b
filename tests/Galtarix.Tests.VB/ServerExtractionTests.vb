Imports System.IO
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Licensing
Imports Galtarix.Mailroom.Common
Imports Galtarix.Server.Extraction
Imports Xunit

''' <summary>
''' The extraction server on a batch of two documents that the test makes: an invoice and a letter, each a text page.
''' </summary>
Public Class ServerExtractionTests
    Implements IDisposable

    ''' <summary>The volumes of the test: what is left of each licence id; booking takes from it.</summary>
    Private Class TestLicenseProvider
        Implements ILicenseProvider
        ''' <summary>
        ''' Keys are licence ids and values are the units left; each test sets the ids it needs
        ''' before processing.
        ''' </summary>
        Public ReadOnly Volume As New Dictionary(Of Integer, Integer)

        Public ReadOnly Property IsEvaluationMode As Boolean Implements ILicenseProvider.IsEvaluationMode
            Get
                Return False
            End Get
        End Property

        Public Function VolumeLicenseExists(ByVal Id As Integer) As Boolean Implements ILicenseProvider.VolumeLicenseExists
            ' Only the presence of the key counts, so an id set to 0 is still reported as
            ' existing.
            Return Volume.ContainsKey(Id)
        End Function

        Public Function UseVolumeLicense(ByVal Id As Integer, ByVal Count As Integer) As Integer Implements ILicenseProvider.UseVolumeLicense
            ' The count is subtracted with no lower limit, so the remainder can go negative; an id
            ' that was never set throws KeyNotFoundException, because the compound assignment
            ' reads the entry first.
            Volume(Id) -= Count
            Return Volume(Id)
        End Function
    End Class

    ''' <summary>
    ''' The GUID gives every test instance its own folder; the project and batch paths below sit
    ''' inside it and are deleted with it in Dispose.
    ''' </summary>
    Private ReadOnly m_Dir As String = Path.Combine(Path.GetTempPath(), "ServerExtraction" & Guid.NewGuid.ToString("N"))
    Private ReadOnly m_Project As String = Path.Combine(m_Dir, "Mail.fpr")
    Private ReadOnly m_Batch As String = Path.Combine(m_Dir, "Batch.xfd")
    ''' <summary>
    ''' One provider per test instance; tests set its volumes before processing and read them
    ''' afterwards.
    ''' </summary>
    Private ReadOnly m_Provider As New TestLicenseProvider

    Public Sub New()
        Directory.CreateDirectory(m_Dir)
        ' Two classes with one field each and a folder field Customer; FolderByClass and
        ' ValidateAfterBatchRestructuring are the project settings the ProcessFolder test depends
        ' on.
        File.WriteAllText(m_Project, "<Project FolderByClass=""true"" ValidateAfterBatchRestructuring=""true"">" &
            "<Class ID=""1"" Name=""Invoice""><Field Name=""Total"" /></Class><Class ID=""2"" Name=""Letter""><Field Name=""Subject"" /></Class>" &
            "<FolderField Name=""Customer"" /></Project>")
        Dim oFolder As New CscXFolder
        ' Each text has a line break, so every keyword and its value share a line of their own,
        ' e.g. "Total 99.50" on the second line of the invoice.
        For Each sText As String In {"Invoice 4711 Customer Miller" & vbLf & "Total 99.50", "Letter to Miller" & vbLf & "Subject Delivery"}
            ' The name is taken from the count before the document is added, which gives Page0 for
            ' the invoice and Page1 for the letter, the names SavedXDoc builds from an index.
            Dim sPage As String = Path.Combine(m_Dir, "Page" & oFolder.DocInfos.Count & ".txt")
            File.WriteAllText(sPage, sText)
            Dim oXDoc As New CscXDocument
            oXDoc.CDoc.SourceFiles.AppendFile(sPage, "")
            ' The XDoc is saved next to its text page with the .xdc extension, and FileName is
            ' read only after Save, so the batch records the saved path.
            oXDoc.Save(Path.ChangeExtension(sPage, ".xdc"))
            oFolder.DocInfos.AddByFilename(oXDoc.FileName)
        Next
        oFolder.Save(m_Batch)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_Dir, True)
    End Sub

    Private Function SavedXDoc(ByVal Index As Integer) As CscXDocument
        Dim oXDoc As New CscXDocument
        ' The document is loaded from disk, so a test sees what the server saved, not an object
        ' the test holds.
        oXDoc.Load(Path.Combine(m_Dir, "Page" & Index & ".xdc"))
        Return oXDoc
    End Function

    ''' <summary>
    ''' Both documents of the batch through a server with volume for both licence ids.
    ''' </summary>
    Private Function ProcessBothDocuments() As clsExtractionServer
        ' Both ids get 10 units; after two single-page documents, id 209 is expected at 8, one
        ' unit per page.
        m_Provider.Volume(208) = 10
        m_Provider.Volume(209) = 10
        Dim oServer As New clsExtractionServer
        oServer.UnitTestLicenseProvider = m_Provider
        ' Index 0 is the invoice and index 1 is the letter; both calls pass the same four True
        ' flags.
        oServer.ProcessFolderDocument(m_Project, m_Batch, 0, True, True, True, True)
        oServer.ProcessFolderDocument(m_Project, m_Batch, 1, True, True, True, True)
        Return oServer
    End Function

    <Fact>
    Public Sub ProcessFolderDocument_ClassifiesReadsExtractsValidatesSavesAndBooksEachPage()
        Dim oServer As clsExtractionServer = ProcessBothDocuments()

        Dim oInvoice As CscXDocument = SavedXDoc(0)
        Assert.Equal("Invoice", oInvoice.ExtractionClass)
        Assert.Equal("99.50", oInvoice.Fields.ItemByName("Total").Text)
        Assert.True(oInvoice.Fields.ItemByName("Total").Valid)
        Assert.Equal("99.50", oInvoice.Fields.ItemByName("Total").OriginalText)
        Dim oLetter As CscXDocument = SavedXDoc(1)
        Assert.Equal("Letter", oLetter.ExtractionClass)
        Assert.Equal("Delivery", oLetter.Fields.ItemByName("Subject").Text)
        ' 10 minus one unit for each of the two pages leaves 8; id 208 is set but not checked
        ' here.
        Assert.Equal(8, m_Provider.Volume(209))
        Assert.False(oServer.IsFRError())
    End Sub

    <Fact>
    Public Sub ProcessFolderDocument_UsedUpVolumeStopsTheDocumentWithTheLicensingMessage()
        m_Provider.Volume(208) = 10
        ' Id 209 exists with nothing left, so processing the first document is expected to fail
        ' with the licence message naming that id.
        m_Provider.Volume(209) = 0
        Dim oServer As New clsExtractionServer
        oServer.UnitTestLicenseProvider = m_Provider

        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() oServer.ProcessFolderDocument(m_Project, m_Batch, 0, True, True, True, True))
        Assert.Contains("Insufficient licenses available for: 209.", ex.Message)
        ' The saved invoice still has an empty class, so the failure comes before any classified
        ' result is written.
        Assert.Equal("", SavedXDoc(0).ExtractionClass)
    End Sub

    <Fact>
    Public Sub ProcessFolder_FoldersByClassExtractsFolderFieldsAndReportsTheMove()
        Dim oServer As clsExtractionServer = ProcessBothDocuments()

        Dim oInfo As ModifiedInfo = Nothing
        ' ProcessBothDocuments has already classified and extracted both documents, so only the
        ' folder step is left; oInfo is filled by reference.
        oServer.ProcessFolder(m_Project, m_Batch, oInfo, 1, True)
        Assert.True(oInfo.BatchStructureModified)
        Assert.True(oInfo.FolderFieldsModified)
        Assert.False(oInfo.DocumentsStructureModified)
        Assert.False(oInfo.DocumentFieldsModified)

        Dim oFolder As New CscXFolder
        oFolder.Load(m_Batch)
        ' With folders by class, the batch root is expected to hold no loose documents and one
        ' folder per class, the invoice folder first, with Class and Customer taken from the
        ' invoice text.
        Assert.Equal(0, oFolder.DocInfos.Count)
        Assert.Equal(2, oFolder.Folders.Count)
        Assert.Equal("Invoice", oFolder.Folders.ItemByIndex(0).Fields.ItemByName("Class").Text)
        Assert.Equal("Miller", oFolder.Folders.ItemByIndex(0).Fields.ItemByName("Customer").Text)
    End Sub

    <Fact>
    Public Sub SeparateDocument_StartsADocumentWhereThePageClassChanges()
        Dim oXDoc As New CscXDocument
        For Each sText As String In {"Invoice 1", "Invoice 2", "Letter 3"}
            ' As in the constructor, the page count before each append names the pages Part0 to
            ' Part2.
            Dim sPage As String = Path.Combine(m_Dir, "Part" & oXDoc.Pages.Count & ".txt")
            File.WriteAllText(sPage, sText)
            oXDoc.CDoc.SourceFiles.AppendFile(sPage, "")
        Next
        oXDoc.Save(Path.Combine(m_Dir, "Stack.xdc"))
        Dim oFolder As New CscXFolder
        oFolder.DocInfos.AddByFilename(oXDoc.FileName)
        oFolder.Save(Path.Combine(m_Dir, "Stack.xfd"))

        Dim oServer As New clsExtractionServer
        ' The server works on the saved files, so the document is loaded again afterwards to read
        ' the split flags it stored.
        oServer.SeparateDocument(m_Project, oFolder.FileName, 0)
        oXDoc.Load(oXDoc.FileName)
        ' Page 1 starts a document; page 2 has the same class and continues it; page 3 changes to
        ' Letter and starts a new one.
        Assert.Equal({True, False, True}, {oXDoc.Pages.ItemByIndex(0).SplitPage, oXDoc.Pages.ItemByIndex(1).SplitPage, oXDoc.Pages.ItemByIndex(2).SplitPage})
        Assert.Equal("Letter", oXDoc.Pages.ItemByIndex(2).PageClassificationResult)
    End Sub

    <Fact>
    Public Sub FireBatchClose_ValidatesTheFolderRulesOnlyWhenTheModeValidates()
        Dim oFolder As New CscXFolder
        oFolder.Load(m_Batch)
        ' A folder field value is saved into the batch so that validation has something to mark
        ' valid.
        oFolder.Fields.Create("Customer").Text = "Miller"
        oFolder.Save(m_Batch)
        Dim oServer As New clsExtractionServer
        Dim oInfo As ModifiedInfo = Nothing

        oServer.FireBatchOpen(m_Project, m_Batch, oInfo)
        ' Opening the batch and a normal close are expected to change nothing; only the validating
        ' close mode is expected to run the folder rules and save Customer as valid.
        Assert.False(oInfo.IsSomethingModified)
        oServer.FireBatchClose(m_Project, m_Batch, Galtarix.Cascade.Project.CscBatchCloseMode.cscBatchCompleteNormally, oInfo)
        Assert.False(oInfo.IsSomethingModified)
        oServer.FireBatchClose(m_Project, m_Batch, Galtarix.Cascade.Project.CscBatchCloseMode.cscBatchCloseValidateBatch, oInfo)
        Assert.True(oInfo.FolderFieldsModified)
        oFolder.Load(m_Batch)
        Assert.True(oFolder.Fields.ItemByName("Customer").Valid)
    End Sub

    <Fact>
    Public Sub ActivateLicense_RefusesWithoutTheActivationKey()
        ' Empty strings for all four arguments are expected to fail with a FormatException.
        Assert.ThrowsAny(Of FormatException)(Function() New clsExtractionServer().ActivateLicense("", "", "", ""))
    End Sub

    <Fact>
    Public Sub XRootFolderInfo_ReportsAChangedDocumentFieldAndClassOnlyWhereTracked()
        Dim oFolder As New CscXFolder
        oFolder.Load(m_Batch)
        Dim oSnapshot As New XRootFolderInfo
        ' The snapshot records the batch as it is now, so nothing counts as modified right after
        ' Initialize.
        oSnapshot.Initialize(oFolder, True, True, True, True)
        Assert.False(oSnapshot.ModifiedInfo.IsSomethingModified)

        ' Global index 1 is the letter document; its changes are read through the snapshot without
        ' being saved.
        Dim oXDoc As CscXDocument = HAFileOperations.HA_LoadXDocFromXDocInfo(oFolder.GetDocInfoByGlobalIndex(1))
        oXDoc.Fields.Create("Subject").Text = "Delivery"
        oXDoc.ExtractionClass = "Letter"
        Dim oInfo As ModifiedInfo = oSnapshot.ModifiedInfo
        Assert.True(oInfo.DocumentFieldsModified)
        Assert.True(oInfo.DocumentClassChanged)
        ' A document's field and class changes must not be reported as batch, folder-field or
        ' document-structure changes.
        Assert.False(oInfo.BatchStructureModified Or oInfo.FolderFieldsModified Or oInfo.DocumentsStructureModified)

        ' Initializing again takes a new baseline; with the last flag False, the later change to
        ' the Subject text is not reported.
        oSnapshot.Initialize(oFolder, True, True, True, False)
        oXDoc.Fields.ItemByName("Subject").Text = "Order"
        Assert.False(oSnapshot.ModifiedInfo.IsSomethingModified)
    End Sub

    <Fact>
    Public Sub LicenseHelper_FindsTheLargestClassAndTheClassUsingALocator()
        File.WriteAllText(m_Project, "<Project><Class ID=""1"" Name=""Letter""><Field Name=""A"" /><Field Name=""B"" />" &
            "<Class ID=""2"" Name=""Order""><Field Name=""C"" /><Field Name=""D"" /><Field Name=""E"" /><Locator Name=""Anchor"" FeatureLicenseId=""103"" /></Class></Class></Project>")
        Dim oProject As New Galtarix.Cascade.Project.CscProjectClass
        oProject.Load(m_Project)
        Dim sName As String = ""
        ' The largest count is 3, Order's own fields C, D and E; the count is returned and sName
        ' is filled by reference.
        Assert.Equal(3, LicenseHelper.GetMaximumFieldCount(oProject, sName))
        Assert.Equal("Order", sName)
        sName = ""
        Assert.True(LicenseHelper.UsesLocatorByLicenseID(oProject, 103, sName))
        Assert.Equal("Order", sName)
        ' No locator carries id 104, so the call returns False.
        Assert.False(LicenseHelper.UsesLocatorByLicenseID(oProject, 104, sName))
    End Sub

    <Fact>
    Public Sub HAFileOperations_RetriesAFileThatComesBackOnlyWithHighAvailability()
        Dim sLate As String = Path.Combine(m_Dir, "Late.xfd")
        Try
            HAFileOperations.InitializeHAParameters(False, 5, 50)
            ' With high availability off, the missing file fails at once with an IOException.
            Assert.ThrowsAny(Of IOException)(Function() HAFileOperations.HA_LoadRootXFolder(sLate))

            HAFileOperations.InitializeHAParameters(True, 5, 50)
            ' The copy appears about 300 ms later; with high availability on, the load is expected
            ' to keep retrying until then and to read the two documents of the batch.
            Dim oCopy As Threading.Tasks.Task = Threading.Tasks.Task.Delay(300).ContinueWith(Sub(t) File.Copy(m_Batch, sLate))
            Assert.Equal(2, HAFileOperations.HA_LoadRootXFolder(sLate).GetTotalDocumentCount)
            ' Waiting surfaces any failure of the copy and keeps the copy from overlapping with
            ' Dispose deleting the folder.
            oCopy.Wait()
        Finally
            ' These settings are static, so they are switched off again for later tests even when
            ' an assertion fails.
            HAFileOperations.InitializeHAParameters(False, 0, 0)
        End Try
    End Sub

End Class
