Imports System.IO
Imports System.ServiceModel
Imports Galtarix.AC7.BatchDef
Imports Galtarix.AC7.KBModule
Imports Galtarix.AC7.Server.Mailroom
Imports Galtarix.Cascade.Project
Imports Galtarix.Server.Extraction
Imports Galtarix.Server.Scheduler
Imports Galtarix.Server.Scheduler.Interface
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The mailroom engine and the KB module on a batch of two documents in the capture host stand-in: an invoice and a
''' letter, each a text page, with the index fields Amount and Topic mapped to the extraction fields Total and Subject.
''' </summary>
Public Class MailroomTests
    Implements IDisposable

    ''' <summary>
    ''' A separate folder from the server window's facts, so the two classes never share batch or
    ''' project files.
    ''' </summary>
    Private Shared ReadOnly ServerPath As String = Path.Combine(Path.GetTempPath(), "GaltarixCaptureTests")
    Private ReadOnly m_Batches As String = Path.Combine(ServerPath, "Batches")
    Private ReadOnly m_Project As String = Path.Combine(ServerPath, "TransformationDB", "Projects", "Mail.fpr")
    Private ReadOnly m_Events As New List(Of String)
    Private m_Host As ServiceHost
    ''' <summary>
    ''' WithEvents makes the Handles clauses below attach as soon as LoginMailroom assigns the
    ''' field. Each event is then appended to m_Events in the order it is raised.
    ''' </summary>
    Private WithEvents m_Mailroom As clsMailroom

    Public Sub New()
        RegisterCapture(ServerPath)
        Directory.CreateDirectory(m_Batches)
        Directory.CreateDirectory(Path.GetDirectoryName(m_Project))
        ' Login succeeds only with this user and password; the fact with "guess" relies on it.
        File.WriteAllText(Path.Combine(ServerPath, "Users.xml"), "<Users><User Name=""Operator"" Password=""secret""/></Users>")
        ' The class IDs 1 and 2 are what the learn set's root documents must carry in the KB
        ' module fact.
        File.WriteAllText(m_Project, "<Project><Class ID=""1"" Name=""Invoice""><Field Name=""Total"" /></Class><Class ID=""2"" Name=""Letter""><Field Name=""Subject"" /></Class></Project>")
        File.WriteAllText(Path.Combine(m_Batches, "Invoice.txt"), "Invoice 4711 Customer Miller" & vbLf & "Total 99.50")
        ' The pages are plain text files in Batches, which the batch reaches as
        ' Batches/Invoice.txt and Batches/Letter.txt.
        File.WriteAllText(Path.Combine(m_Batches, "Letter.txt"), "Letter to Miller" & vbLf & "Subject Delivery")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The mailroom exists only after LoginMailroom, and the host only after a fact serves a
        ' scheduler, so both are checked for Nothing.
        If m_Mailroom IsNot Nothing Then m_Mailroom.Logout()
        If m_Host IsNot Nothing Then m_Host.Close()
        Using key = Registry.LocalMachine.CreateSubKey(ServerKey)
            ' Besides SchedulerPort, these are the values the failing-extraction fact writes,
            ' removed so the next fact starts without them.
            For Each sName As String In {"SchedulerPort", "ExtractionProcessFilePath", "MaxUsedCores"}
                key.DeleteValue(sName, False)
            Next
        End Using
        Directory.Delete(m_Batches, True)
        ' Only Batches and TransformationDB are deleted; the constructor writes Users.xml again
        ' each time.
        Directory.Delete(Path.Combine(ServerPath, "TransformationDB"), True)
    End Sub

    ''' <summary>
    ''' Batch 7 of batch class Mail, waiting in the queue sQueue, with the invoice and the letter.
    ''' </summary>
    Private Function MakeBatch(ByVal sQueue As String) As String
        Dim sFile As String = Path.Combine(m_Batches, "7.xml")
        ' The Modules list orders the mailroom before the KB module, so a batch the mailroom
        ' finishes moves on to the KB module's queue.
        Dim oBatch = <Batch ID="7" Name="Post" BatchClassName="Mail" Queue=<%= sQueue %> State="Ready"><Setup>
                         <BatchClasses><BatchClass Name="Mail" Modules="MELTEMEX.Mailroom;MELTEMEX.KBModule"><BatchClassCustomStorageStrings/></BatchClass></BatchClasses>
                         <DocumentClasses>
                             <DocumentClass Name="Invoice"><IndexFieldDefinitions><IndexFieldDefinition Name="Amount"/></IndexFieldDefinitions>
                                 <FormTypes><FormType Name="InvoiceForm"/></FormTypes><DocumentClassCustomStorageStrings/></DocumentClass>
                             <DocumentClass Name="Letter"><IndexFieldDefinitions><IndexFieldDefinition Name="Topic"/></IndexFieldDefinitions>
                                 <FormTypes><FormType Name="LetterForm"/></FormTypes><DocumentClassCustomStorageStrings/></DocumentClass>
                         </DocumentClasses></Setup>
                         <Documents>
                             <Document FormTypeName="InvoiceForm"><Page ImageFile="Batches/Invoice.txt"/></Document>
                             <Document FormTypeName="LetterForm"><Page ImageFile="Batches/Letter.txt"/></Document>
                         </Documents></Batch>
        oBatch.Save(sFile)
        Dim oACBatch As New ACDB.Batch(sFile)
        Dim oSetup As New ACSetup(oACBatch)
        modXML.SetCSSValue(oSetup.SetupElement.FindChildElementByName("BatchClasses").FindChildElementByName("BatchClass"), modXML.CSSType.cssBatchClass, "TM.Project", "Mail.fpr")
        ' Each mapping pairs a batch index field with a project field, so Amount receives what is
        ' extracted for Total, for example 99.50.
        modXML.SetCSSValue(oSetup.DocClasses(1), modXML.CSSType.cssDocumentClass, "TM.ExtractionFields", "Amount" & ChrW(212) & "Total")
        modXML.SetCSSValue(oSetup.DocClasses(2), modXML.CSSType.cssDocumentClass, "TM.ExtractionFields", "Topic" & ChrW(212) & "Subject")
        oACBatch.Save()
        Return sFile
    End Function

    Private Function IndexFieldValue(ByVal sBatchFile As String, ByVal nDocument As Integer, ByVal sField As String) As String
        ' nDocument counts Document elements from 0. Single throws when the field is missing or
        ' appears twice, which fails the fact.
        Return XElement.Load(sBatchFile).<Documents>.<Document>(nDocument).<IndexFields>.<IndexField>.Single(Function(f) f.@Name = sField).@Value
    End Function

    Private Sub OnBatchOpen(ByVal batchName As String, ByVal batchClass As String, ByVal projectDescription As String) Handles m_Mailroom.BatchOpen
        ' With this batch the event reads "BatchOpen Post Mail Mail": the batch name, the batch
        ' class, then the project description.
        m_Events.Add(String.Format("BatchOpen {0} {1} {2}", batchName, batchClass, projectDescription))
    End Sub

    Private Sub OnExtractionFinished(ByVal docID As Integer, ByVal serviceID As Integer, ByVal fileName As String, ByVal className As String, ByVal NumberOfPages As Integer, ByVal TotalNumberOfFields As Integer, ByVal NumberOfValidFields As Integer, ByVal DocumentValid As Boolean) Handles m_Mailroom.ExtractionFinished
        ' Formatted as id, class, pages, then valid/total fields and validity, for example "1
        ' Invoice 1 1/1 True".
        m_Events.Add(String.Format("ExtractionFinished {0} {1} {2} {3}/{4} {5}", docID, className, NumberOfPages, NumberOfValidFields, TotalNumberOfFields, DocumentValid))
    End Sub

    Private Sub OnDocumentSkipped(ByVal DocID As Integer) Handles m_Mailroom.DocumentSkipped
        m_Events.Add("DocumentSkipped " & DocID)
    End Sub

    Private Sub OnBatchClosed(ByVal bTerminate As Boolean, ByVal strDescription As String) Handles m_Mailroom.BatchClosed
        ' Only bTerminate is recorded; True marks a batch closed after failing, as in the
        ' scheduler-failure fact.
        m_Events.Add(String.Format("BatchClosed {0}", bTerminate))
    End Sub

    Private Sub LoginMailroom()
        m_Mailroom = New clsMailroom(clsMailroom.eBatchMode.EBatch, Nothing, "")
        Dim sError As String = ""
        ' sError is the assert's message, so a failed login shows the reason Login returned.
        Assert.True(m_Mailroom.Login(sError, False, "Operator", "secret"), sError)
    End Sub

    <Fact>
    Public Sub ProcessBatch_ExtractsEachDocumentThroughTheSchedulerWritesTheFieldsAndPassesTheBatchOn()
        Dim sBatch As String = MakeBatch("MELTEMEX.Mailroom")
        m_Host = ServeScheduler(New ExtractingScheduler)
        LoginMailroom()

        m_Mailroom.ProcessBatch(0, False)

        Assert.Equal({"BatchOpen Post Mail Mail", "ExtractionFinished 1 Invoice 1 1/1 True", "ExtractionFinished 2 Letter 1 1/1 True", "BatchClosed False"}, m_Events)
        Assert.Equal("99.50", IndexFieldValue(sBatch, 0, "Amount"))
        Assert.Equal("Delivery", IndexFieldValue(sBatch, 1, "Topic"))
        ' The batch has moved on to the next module in its Modules list and waits there as Ready.
        Assert.Equal("MELTEMEX.KBModule", XElement.Load(sBatch).@Queue)
        Assert.Equal("Ready", XElement.Load(sBatch).@State)

        m_Events.Clear()
        ' The batch is no longer in the mailroom's queue, so a second run opens nothing and raises
        ' no events.
        m_Mailroom.ProcessBatch(0, False)
        Assert.Empty(m_Events)
    End Sub

    <Fact>
    Public Sub ProcessBatch_KeepsTheBatchInTheQueueWithTheErrorWhenTheSchedulerCannotExtract()
        Dim sNotAProgram As String = Path.Combine(m_Batches, "NotAProgram")
        File.WriteAllText(sNotAProgram, "")
        Using key = Registry.LocalMachine.CreateSubKey(ServerKey)
            ' An empty file as the extraction program, with one core, makes the scheduler's start
            ' of extraction fail for every document.
            key.SetValue("ExtractionProcessFilePath", sNotAProgram)
            key.SetValue("MaxUsedCores", "1")
        End Using
        Dim sBatch As String = MakeBatch("MELTEMEX.Mailroom")
        Dim oScheduler As New SchedulerImpl
        Try
            m_Host = ServeScheduler(oScheduler)
            LoginMailroom()
            m_Mailroom.ProcessBatch(7, False)
        Finally
            ' Closed in Finally, so the scheduler is shut down even when the login or processing
            ' throws.
            oScheduler.Close()
        End Try

        ' Both documents are skipped, and the batch closes with bTerminate True.
        Assert.Equal({"BatchOpen Post Mail Mail", "DocumentSkipped 1", "DocumentSkipped 2", "BatchClosed True"}, m_Events)
        Dim oBatch As XElement = XElement.Load(sBatch)
        Assert.Equal("MELTEMEX.Mailroom", oBatch.@Queue)
        Assert.Equal("Error", oBatch.@State)
        ' The batch stays in the mailroom's queue with state Error, and its Note carries the
        ' scheduler's message.
        Assert.Contains("ExtractionProcess could not be started", oBatch.@Note)
    End Sub

    <Fact>
    Public Sub Login_WithAWrongPasswordFailsWithTheCaptureMessage()
        Dim sError As String = ""
        Assert.False(New clsMailroom(clsMailroom.eBatchMode.EBatch, Nothing, "").Login(sError, False, "Operator", "guess"))
        Assert.Equal("Invalid user name or password.", sError)
    End Sub

    <Fact>
    Public Sub KBModule_ProcessBatch_AddsTheDocumentsToTheLearnSetOfTheProjectByClass()
        Dim sBatch As String = MakeBatch("MELTEMEX.KBModule")
        Dim oKBModule As New clsKBModule(Nothing, "")
        Dim sError As String = ""
        Assert.True(oKBModule.Login(sError, False, "Operator", "secret"), sError)

        oKBModule.ProcessBatch(0, False)

        Dim oProject As New CscProject
        oProject.Load(m_Project)
        Dim oLearnset As New CscFileDocSet
        oLearnset.SetPathInfo(Path.Combine(Path.GetDirectoryName(m_Project), "Learnset"), "*.xdc")
        ' The learn set is read from the Learnset folder next to the project, taking the *.xdc
        ' files that processing wrote there.
        oLearnset.LoadTrainingSet(oProject, "XDoc")
        Assert.Equal({1, 2}, Enumerable.Range(0, 2).Select(Function(i) oLearnset.RootDoc(i).ClsClassID))
        ' Each class gets one root document with one subnode, one for each page of the batch.
        Assert.Equal({1, 1}, Enumerable.Range(0, 2).Select(Function(i) oLearnset.RootDoc(i).Subnodes.Count))
        Assert.Equal("Completed", XElement.Load(sBatch).@State)
    End Sub

End Class
