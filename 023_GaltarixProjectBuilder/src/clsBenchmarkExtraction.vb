' Runs an extraction benchmark over a folder of stored documents: each document is loaded twice,
' once with its saved field values as the reference and once to be re-extracted, and every field
' of the extraction class is scored as true/false positive, true/false negative or missing.
' PerformBenchmark drives the loop and chooses the class per document through
' FillExtractionClassName. CalculateFieldPerDocument then scores each field into a
' BenchmarkDocument and into five shared BenchmarkSummary lists, and CalculateFieldsSummary turns
' the running counts into percentages. Progress, grid refreshes and completion go to the host
' dialog through events. The collected results save to and load from XML, and shared helpers build
' DataTables that set one benchmark's per-document and per-field values against another's for
' display in Infragistics grids.
Option Explicit On

Imports System
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Windows.Forms
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.ComponentModel
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports System.Reflection
Imports System.Collections.Generic
Imports System.Windows.Forms.VisualStyles
Imports System.Runtime.InteropServices

''' <summary>
''' XmlSerializer writes only the public fields: the attributed ones become attributes of the
''' "Benchmark" root, and the two lists become child elements. The private m_ state, the project and
''' the events are never persisted.
''' </summary>
<Serializable()> Public Class clsBenchmarkExtraction
       ''' <summary>
       ''' Supplies the localized progress texts, message box texts and grid column captions used
       ''' throughout the class, including by the shared grid helpers.
       ''' </summary>
       Private Shared m_ResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.clsBenchmarkExtraction_lng", GetType(clsBenchmarkExtraction).Module.Assembly)

       ''' <summary>
       ''' Holds one entry per ResultType name. CalculateFieldPerDocument creates the five scored
       ''' categories on the first document it processes, and every later document adds to their
       ''' counts.
       ''' </summary>
       Public BenchmarkSummaries As List(Of BenchmarkSummary) = New List(Of BenchmarkSummary)
       ''' <summary>
       ''' Gets one entry for each document that made it through extraction, in processing order. A
       ''' document whose extraction throws never reaches AddDocument and so has no entry.
       ''' </summary>
       Public BenchmarkDocuments As List(Of BenchmarkDocument) = New List(Of BenchmarkDocument)

       ''' <summary>
       ''' Maps field name to the number of documents in which that field was scored.
       ''' CalculateSummary uses it as the denominator for per-field percentages, and it is rebuilt
       ''' at the start of each PerformBenchmark.
       ''' </summary>
       Private m_fieldDocumentsCount As System.Collections.SortedList = Nothing
       ''' <summary>
       ''' Decides in FillExtractionClassName whether documents are classified first, and in
       ''' SetBenchmarksPath which result subfolder is used.
       ''' </summary>
       Private m_currectBenchmarkOption As clsBenchmarkCommon.BenchmarkType = clsBenchmarkCommon.BenchmarkType.ExtractionOnlySelectedClass

       Private m_Project As Cascade.Project.CscProject = Nothing
       Private m_SelectedClassName As String
       ''' <summary>
       ''' Read at the top of each loop iteration in PerformBenchmark. Because the loop pumps
       ''' messages with Application.DoEvents, a UI handler can set it while the benchmark runs.
       ''' </summary>
       Private m_bCancel As Boolean = False
       ''' <summary>
       ''' Set at the end of PerformBenchmark to docCount minus the documents that were skipped or
       ''' failed with a Yes answer.
       ''' </summary>
       Private m_ProcessedDocsCount As Integer = 0
       Private m_SortSummaryMode As SortSummaryMode = SortSummaryMode.DEF
       Private m_SortFieldsMode As SortFieldsMode = SortFieldsMode.TEXT
       ''' <summary>
       ''' Keyed by XDoc file name and filled by AddNodeToDocumentList. SortedList.Add throws on a
       ''' duplicate key, so each file name may appear only once per run.
       ''' </summary>
       Private m_AllDocNodeList As SortedList
       Private m_extractionErrorResult As ExtractionErrorResult = ExtractionErrorResult.None
       ''' <summary>
       ''' Reset to None before each document's calculation. ContinueExtraction leaves that document
       ''' out of the summary percentages, and CancelExtraction ends the document loop once that
       ''' document has been cleaned up.
       ''' </summary>
       Private Enum ExtractionErrorResult
           None = 1
           ContinueExtraction = 2
           CancelExtraction = 3
       End Enum

#Region " form parameters"
       ''' <summary>
       ''' Descriptive metadata set through SetBenchmarkCustomValues and written as attributes of
       ''' the XML root.
       ''' </summary>
       <XmlAttribute()> Public Name As String
       <XmlAttribute()> Public CreatedDate As String
       <XmlAttribute()> Public Comment As String
       <XmlAttribute()> Public IsMaster As Boolean
#End Region

       ''' <summary>
       ''' XmlSerializer needs this parameterless constructor to create instances in LoadXML.
       ''' Objects built with it have no project, so PerformBenchmark cannot run on them.
       ''' </summary>
       Public Sub New()
       End Sub

       ''' <summary>
       ''' The benchmark type, the project used for class lookup and classification, and the
       ''' selected class name are all fixed here for the lifetime of the instance.
       ''' </summary>
       Public Sub New(ByVal currectBenchmarkOption As clsBenchmarkCommon.BenchmarkType, ByVal project As Galtarix.Cascade.Project.CscProject, ByVal selectedClassName As String)
           m_currectBenchmarkOption = currectBenchmarkOption
           m_Project = project
           m_SelectedClassName = selectedClassName
       End Sub

#Region "Delegates"
       Public Delegate Sub RefreshFieldsGridEventHandler(ByVal currentDocIndex As Integer)
       Public Event RefreshFieldsGrid As RefreshFieldsGridEventHandler

       Public Delegate Sub RefreshSumGridEventHandler(ByVal currentDocIndex As Integer)
       Public Event RefreshSumGrid As RefreshSumGridEventHandler

       Public Delegate Sub AddGridsFieldColumnEventHandler(ByVal colName As String)
       Public Event AddGridsFieldColumn As AddGridsFieldColumnEventHandler

       ''' <summary>
       ''' A handler can set isListValid to False to make PerformBenchmark stop before it touches
       ''' document currentDocIndex, for example when the host's file list no longer matches.
       ''' </summary>
       Public Delegate Sub CheckFileListValidityEventHandler(ByVal currentDocIndex As Integer, ByRef isListValid As Boolean)
       Public Event CheckFileListValidity As CheckFileListValidityEventHandler

       ''' <summary>
       ''' Called with the 1-based count of documents handled so far, including non-.xdc files and
       ''' skipped ones.
       ''' </summary>
       Public Delegate Sub UpdateProgressBarEventHandler(ByVal currentDocIndex As Integer)
       Public Event UpdateProgressBar As UpdateProgressBarEventHandler

       Public Delegate Sub UpdateProgressLabelEventHandler(ByVal text As String)
       Public Event UpdateProgressLabel As UpdateProgressLabelEventHandler

       Public Delegate Sub UpdateClassLabelEventHandler(ByVal text As String)
       Public Event UpdateClassLabel As UpdateClassLabelEventHandler

       ''' <summary>
       ''' Raised at the end of a run. After a cancel it is raised once inside the loop and once
       ''' more after it, so handlers should tolerate being called again.
       ''' </summary>
       Public Delegate Sub BenchmarkFinishedEventHandler()
       Public Event BenchmarkFinished As BenchmarkFinishedEventHandler
#End Region


       ''' <summary>
       ''' Only meaningful after PerformBenchmark has finished.
       ''' </summary>
       Friend ReadOnly Property ProcessedDocsCount() As Integer
           Get
               Return m_ProcessedDocsCount
           End Get
       End Property

       ''' <summary>
       ''' Setting this to True stops PerformBenchmark before the next document. It is not reset by
       ''' the class, so a reused instance must be set back to False first.
       ''' </summary>
       Public Property CancelPerformBenchmark() As Boolean
           Get
               Return m_bCancel
           End Get
           Set(ByVal _value As Boolean)
               m_bCancel = _value
           End Set
       End Property

       ''' <summary>
       ''' The names of these members, as text, are the Name values of the summaries.
       ''' CalculateFieldPerDocument assigns the first five, and ResultNotExist serves as the
       ''' fallback sort value in CustomComparerBySingleValue.
       ''' </summary>
       Public Enum ResultType
           ResultTruePositives = 0
           ResultTrueNegatives = 1
           ResultFalseNegatives = 2
           ResultFalsePositives = 3
           ResultMissing = 4
           ResultNotExist = 5
       End Enum


       ''' <summary>
       ''' Only stored here; the sort order is applied by whoever reads CurrentSortFieldsMode.
       ''' </summary>
       Public Enum SortFieldsMode
           TEXT = 1
           STATUS = 2
       End Enum

       ''' <summary>
       ''' Only stored here; the host reads CurrentSortSummaryMode to order the summary grid.
       ''' </summary>
       Friend Enum SortSummaryMode
           DEF = 1
           TRUE_POSITIVES_ASC = 2
           TRUE_POSITIVES_DESC = 3
           TRUE_NEGATIVES_ASC = 4
           TRUE_NEGATIVES_DESC = 5
           FALSE_NEGATIVES_ASC = 6
           FALSE_NEGATIVES_DESC = 7
           FALSE_POSITIVES_ASC = 8
           FALSE_POSITIVES_DESC = 9
       End Enum


       Friend Property CurrentSortSummaryMode() As SortSummaryMode
           Get
               Return m_SortSummaryMode
           End Get
           Set(ByVal Value As SortSummaryMode)
               m_SortSummaryMode = Value
           End Set
       End Property

       Public Property CurrentSortFieldsMode() As SortFieldsMode
           Get
               Return m_SortFieldsMode
           End Get
           Set(ByVal Value As SortFieldsMode)
               m_SortFieldsMode = Value
           End Set
       End Property


       ''' <summary>
       ''' Like the other summary accessors below, this returns Nothing until a benchmark has run or
       ''' LoadXML has filled BenchmarkSummaries.
       ''' </summary>
       Friend ReadOnly Property TruePositivesSummary() As BenchmarkSummary
           Get
               Return GetSummary(ResultType.ResultTruePositives.ToString)
           End Get
       End Property

       Friend ReadOnly Property TrueNegativesSummary() As BenchmarkSummary
           Get
               Return GetSummary(ResultType.ResultTrueNegatives.ToString)
           End Get
       End Property

       Friend ReadOnly Property FalseNegativesSummary() As BenchmarkSummary
           Get
               Return GetSummary(ResultType.ResultFalseNegatives.ToString)
           End Get
       End Property

       Friend ReadOnly Property FalsePositivesSummary() As BenchmarkSummary
           Get
               Return GetSummary(ResultType.ResultFalsePositives.ToString)
           End Get
       End Property

       Friend ReadOnly Property MissingSummary() As BenchmarkSummary
           Get
               Return GetSummary(ResultType.ResultMissing.ToString)
           End Get
       End Property

       ''' <summary>
       ''' Replaced by a new empty list at the start of each PerformBenchmark, so a reference taken
       ''' earlier keeps the previous run's nodes.
       ''' </summary>
       Friend Property AllDocNodeList() As SortedList
           Get
               Return m_AllDocNodeList
           End Get
           Set(ByVal Value As SortedList)
               m_AllDocNodeList = Value
           End Set
       End Property

#Region " Benchmark Population functions"
       ''' <summary>
       ''' docCount should equal the folder's total document count. The final label compares it with
       ''' the loop counter to tell a full run from an interrupted one, and ProcessedDocsCount is
       ''' derived from it.
       ''' </summary>
       Public Sub PerformBenchmark(ByVal oXRootFolder As CscXFolder, ByVal docCount As Integer)
           Dim i As Integer
           Dim ExtractionClass As CscClass = Nothing
           Dim XDoc As Cascade.XDoc.CscXDocument = Nothing
           Dim XDocResult As Cascade.XDoc.CscXDocument = Nothing
           Dim tmp As String = String.Empty
           Dim oDocNode As CscDocNode = Nothing

           Dim errDocCount As Integer = 0
           Dim ExtractionClassName As String = String.Empty
           Dim oXDocInfo As CscXDocInfo
           Try
               ' A missing folder ends the method silently, without BenchmarkFinished and without
               ' changing any counters.
               If oXRootFolder Is Nothing Then
                   Return
               End If
               ' Lets pending UI messages, such as a dialog repaint or a cancel click, be handled
               ' before the long loop starts.
               Application.DoEvents()

               m_fieldDocumentsCount = New SortedList
               m_AllDocNodeList = New SortedList
               ' Documents are read by global index across the whole folder tree, so i is also the
               ' index passed to every event that refers to a document.
               For i = 0 To oXRootFolder.GetTotalDocumentCount - 1
                   If m_bCancel Then
                       RaiseEvent BenchmarkFinished()
                       Exit For
                   End If
                   ' Reset to True on each iteration, so a handler that does nothing lets
                   ' processing continue.
                   Dim isListValid As Boolean = True
                   RaiseEvent CheckFileListValidity(i, isListValid)
                   If Not isListValid Then
                       Exit For
                   End If
                   oXDocInfo = oXRootFolder.GetDocInfoByGlobalIndex(i)
                   tmp = System.IO.Path.GetFileName(oXDocInfo.FileName)
                   ' Only .xdc files are benchmarked. Any other file still advances the progress
                   ' bar and is unloaded, but it counts neither as processed content nor as an
                   ' error.
                   If tmp.ToLower.EndsWith(".xdc") Then

                       RaiseEvent UpdateProgressLabel(String.Format(m_ResMgr.GetString("ProcessingDocument"), i + 1 _
                           , oXRootFolder.GetTotalDocumentCount))

                       ' The document is loaded twice from the same file: first with
                       ' DeleteFieldsOnLoad False, giving XDoc with its stored reference values,
                       ' then with it True, giving XDocResult, which extraction fills. Each load
                       ' is preceded by an unload so that the XDocument property reads the file
                       ' again under the new flag.
                       Try
                           oXDocInfo.UnloadDocument()
                           oXDocInfo.DeleteFieldsOnLoad = False
                           XDoc = oXDocInfo.XDocument
                           oXDocInfo.UnloadDocument()
                           oXDocInfo.DeleteFieldsOnLoad = True
                           XDocResult = oXDocInfo.XDocument
                       Catch ex As Exception
                           Throw ex
                       End Try

                       ExtractionClassName = String.Empty
                       ' A False return, meaning the document could not be classified or fell
                       ' outside the selected class tree, counts the document as skipped without
                       ' scoring it.
                       If FillExtractionClassName(ExtractionClassName, oXDocInfo) Then
                           ExtractionClass = m_Project.ClassByName(ExtractionClassName)
                           Dim FieldCount As Integer = ExtractionClass.Fields.Count
                           ' A local declared without an initializer inside a loop keeps its value
                           ' across iterations, so CountFieldSum becomes the running number of
                           ' scored, non-missing fields over all documents so far.
                           Dim CountFieldSum As Integer
                           Try
                               m_extractionErrorResult = ExtractionErrorResult.None
                               CalculateFieldPerDocument(oXDocInfo.FileName, ExtractionClass, XDoc, XDocResult, i, CountFieldSum)
                           Catch ex As ApplicationException
                               ' Yes counts the document as an error and moves on; No sets
                               ' CancelExtraction, which ends the loop after this document's
                               ' images are unloaded.
                               If MessageBox.Show(String.Format(m_ResMgr.GetString("ExtractionFailed"), ex.Message), _
                                   m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                                   errDocCount += 1
                                   m_extractionErrorResult = ExtractionErrorResult.ContinueExtraction
                               Else
                                   m_extractionErrorResult = ExtractionErrorResult.CancelExtraction
                               End If
                           End Try
                           ' Summary percentages are recomputed after every successful document,
                           ' so the summary grid reflects the running totals while the loop is
                           ' still going.
                           If m_extractionErrorResult = ExtractionErrorResult.None Then
                               CalculateFieldsSummary(ExtractionClass, CountFieldSum, i)
                           End If
                       Else
                           errDocCount += 1
                       End If
                   End If

                   RaiseEvent UpdateProgressBar(i + 1)
                   Application.DoEvents()

                   ' Images of both copies are released and the document unloaded on every
                   ' iteration, so memory does not grow with the number of documents.
                   If Not XDoc Is Nothing Then
                       XDoc.CDoc.UnloadImages()
                   End If
                   If Not XDocResult Is Nothing Then
                       XDocResult.CDoc.UnloadImages()
                   End If
                   oXDocInfo.UnloadDocument()


                   If m_extractionErrorResult = ExtractionErrorResult.CancelExtraction Then
                       Exit For
                   End If
               Next
               RaiseEvent UpdateClassLabel(m_ResMgr.GetString("ExtractionComplete"))
               ' When the loop runs to the end, i is left at the total count, one past the last
               ' index. After an Exit For it holds the index where processing stopped, so for 10
               ' documents cancelled at index 4 the label reports 4 of 10.
               If i = docCount Then
                   If errDocCount = 0 Then
                       RaiseEvent UpdateProgressLabel(String.Format(m_ResMgr.GetString("ProcessedDocuments1"), docCount))
                   Else
                       RaiseEvent UpdateProgressLabel(String.Format(m_ResMgr.GetString("ProcessedDocumentsAndSkipped1"), docCount, errDocCount))
                   End If
               Else
                   RaiseEvent UpdateProgressLabel(String.Format(m_ResMgr.GetString("ProcessedDocuments2"), i, docCount))
               End If
               ' This is docCount minus the skipped or failed documents, even when the run stopped
               ' early.
               Me.m_ProcessedDocsCount = docCount - errDocCount
               RaiseEvent BenchmarkFinished()
           Catch ex As Exception
               Throw ex
           End Try
           GC.Collect()
       End Sub

       ''' <summary>
       ''' Performs the same release sequence that the loop body runs inline: images of both copies
       ''' first, then the document itself.
       ''' </summary>
       Private Sub UnloadDocument(ByVal oXDocInfo As CscXDocInfo, ByVal XDocOld As Cascade.XDoc.CscXDocument, ByVal XDocNew As Cascade.XDoc.CscXDocument)
           If Not XDocOld Is Nothing Then
               XDocOld.CDoc.UnloadImages()
           End If
           If Not XDocNew Is Nothing Then
               XDocNew.CDoc.UnloadImages()
           End If
           oXDocInfo.UnloadDocument()
       End Sub

       ''' <summary>
       ''' Returns False at the first index whose info is missing or whose file no longer exists on
       ''' disk. A folder with no documents counts as valid.
       ''' </summary>
       Friend Function IsXRootFolderStructureValid(ByVal oXRootFolder As CscXFolder) As Boolean
           Dim oXDocInfo As CscXDocInfo
           For Index As Integer = 0 To oXRootFolder.GetTotalDocumentCount - 1
               oXDocInfo = oXRootFolder.GetDocInfoByGlobalIndex(Index)
               If oXDocInfo Is Nothing Then
                   Return False
               End If
               If Not System.IO.File.Exists(oXDocInfo.FileName) Then
                   Return False
               End If
           Next
           Return True
       End Function

       ''' <summary>
       ''' Scores one document. Extraction runs on XDocNew, each class field is compared against
       ''' XDocOld, the result is recorded as a BenchmarkDocument, and all shared counters are
       ''' updated. CountFieldSum is ByRef and is only ever increased here.
       ''' </summary>
       Private Sub CalculateFieldPerDocument(ByVal Filename As String, ByVal extractionClass As CscClass, ByVal XDocOld As Cascade.XDoc.CscXDocument, ByVal XDocNew As Cascade.XDoc.CscXDocument, ByVal XDocInfoIndex As Integer, ByRef CountFieldSum As Integer)
           Dim oBenchmarkDocument As BenchmarkDocument
           Dim CountFieldCor As Integer
           Dim CountFieldInc As Integer
           Dim CountSameValue As Integer
           Dim CountFieldMiss As Integer
           Dim CountFieldNotMatch As Integer
           Dim tempSummary1, tempSummary2, tempSummary3, tempSummary4, tempSummary5 As BenchmarkSummary
           Dim FieldCount As Integer
           Dim FieldIndex As Integer
           Dim FieldDef As CscFieldDef
           Dim tempDocumentField As Cascade.Project.CscXDocField = Nothing
           Dim XDocField As Cascade.Project.CscXDocField = Nothing
           Dim FieldValue As String = String.Empty
           Dim NewFieldValue As String = String.Empty
           Dim NewFieldThreshold As String = String.Empty
           Dim NewFieldLocThreshold As String = String.Empty

           Dim ResultType As ResultType
           Dim summaryField As BenchmarkSummary.SummaryField = Nothing

           ' The five scored summaries are created on first use and then shared by every later
           ' document. The Get-then-Add pairs guarantee there is exactly one summary per category
           ' name.
           tempSummary1 = GetSummary(clsBenchmarkExtraction.ResultType.ResultTruePositives.ToString)
           If (tempSummary1 Is Nothing) Then
               tempSummary1 = AddSummary(clsBenchmarkExtraction.ResultType.ResultTruePositives.ToString)
           End If

           tempSummary2 = GetSummary(clsBenchmarkExtraction.ResultType.ResultTrueNegatives.ToString)
           If (tempSummary2 Is Nothing) Then
               tempSummary2 = AddSummary(clsBenchmarkExtraction.ResultType.ResultTrueNegatives.ToString)
           End If

           tempSummary3 = GetSummary(clsBenchmarkExtraction.ResultType.ResultFalseNegatives.ToString)
           If (tempSummary3 Is Nothing) Then
               tempSummary3 = AddSummary(clsBenchmarkExtraction.ResultType.ResultFalseNegatives.ToString)
           End If

           tempSummary4 = GetSummary(clsBenchmarkExtraction.ResultType.ResultFalsePositives.ToString)
           If (tempSummary4 Is Nothing) Then
               tempSummary4 = AddSummary(clsBenchmarkExtraction.ResultType.ResultFalsePositives.ToString)
           End If

           tempSummary5 = GetSummary(clsBenchmarkExtraction.ResultType.ResultMissing.ToString)
           If (tempSummary5 Is Nothing) Then
               tempSummary5 = AddSummary(clsBenchmarkExtraction.ResultType.ResultMissing.ToString)
           End If

           RaiseEvent UpdateClassLabel(String.Format(m_ResMgr.GetString("PerformingBenchmarkForClass"), extractionClass.Name))
           FieldCount = extractionClass.Fields.Count
           ' Looks for the first class field that also exists in the reference document. If none
           ' exists, FieldIndex ends equal to FieldCount and extraction is skipped.
           For FieldIndex = 0 To FieldCount - 1
               FieldDef = extractionClass.Fields.Item(FieldIndex)

               If XDocOld.Fields.Exists(FieldDef.Name) Then
                   Exit For
               End If
           Next

           ' With no reference field at all, XDocNew is not extracted, and every field is then
           ' scored as missing below.
           If FieldIndex = FieldCount Then
           Else
               Try
                   ExtractDocument(XDocNew, extractionClass)
               Catch ex As Exception
                   ' The failure is rethrown as ApplicationException carrying only the message,
                   ' which is the type PerformBenchmark turns into the continue-or-cancel prompt.
                   Throw New ApplicationException(ex.Message)
               End Try
           End If

           oBenchmarkDocument = New BenchmarkDocument
           ' Registers the document only after extraction succeeded, so a failed document leaves
           ' no entry in BenchmarkDocuments.
           oBenchmarkDocument = AddDocument(Filename, XDocInfoIndex, extractionClass.Name)

           For FieldIndex = 0 To FieldCount - 1
               FieldDef = extractionClass.Fields.Item(FieldIndex)

               If XDocOld.Fields.Exists(FieldDef.Name) Then
                   tempDocumentField = CType(XDocOld.Fields.ItemByName(FieldDef.Name), Cascade.Project.CscXDocField)
                   FieldValue = tempDocumentField.Text
               Else
                   FieldValue = String.Empty
               End If

               If XDocNew.Fields.Exists(FieldDef.Name) Then
                   XDocField = CType(XDocNew.Fields.ItemByName(FieldDef.Name), Cascade.Project.CscXDocField)
                   NewFieldValue = XDocField.Text
                   ' Confidence and the class field's locator threshold are stored as percent
                   ' strings with two decimals, for display only; they play no part in the
                   ' scoring.
                   NewFieldThreshold = FormatPercent(XDocField.Confidence, 2)
                   NewFieldLocThreshold = FormatPercent(m_Project.ClassByName(extractionClass.Name).Fields.ItemByName(FieldDef.Name).LocatorThreshold, 2)
               Else
                   NewFieldValue = String.Empty
                   NewFieldThreshold = String.Empty
                   NewFieldLocThreshold = String.Empty
               End If

               ' Both documents must hold the field. Validity decides positive or negative, and
               ' text equality decides true or false: valid and equal gives TP, valid and
               ' different FP, invalid and equal TN, invalid and different FN.
               If XDocNew.Fields.Exists(FieldDef.Name) And XDocOld.Fields.Exists(FieldDef.Name) Then
                   If XDocField.Valid Then
                       If tempDocumentField.Text = XDocField.Text Then
                           ResultType = ResultType.ResultTruePositives
                           CountFieldCor = CountFieldCor + 1
                       Else
                           ResultType = ResultType.ResultFalsePositives
                           CountFieldNotMatch = CountFieldNotMatch + 1
                       End If
                   Else
                       If tempDocumentField.Text = XDocField.Text Then
                           ResultType = ResultType.ResultTrueNegatives
                           CountSameValue = CountSameValue + 1
                       Else
                           ResultType = ResultType.ResultFalseNegatives
                           CountFieldInc = CountFieldInc + 1
                       End If
                   End If
               Else
                   ' A field absent from either document counts as missing and is kept out of the
                   ' per-document rate denominators below.
                   ResultType = ResultType.ResultMissing
                   CountFieldMiss = CountFieldMiss + 1
               End If

               oBenchmarkDocument.AddField(FieldDef.Name, FieldValue, NewFieldValue, NewFieldThreshold, NewFieldLocThreshold, ResultType)

               ' Every summary gets an entry for every field, even when its count stays 0, so all
               ' summaries list the same field columns. Only the summary whose name matches
               ' ResultType is incremented.
               summaryField = AddSummaryField(tempSummary1, FieldDef.Name)
               IncrementSummaryCounters(tempSummary1, summaryField, ResultType)
               summaryField = AddSummaryField(tempSummary2, FieldDef.Name)
               IncrementSummaryCounters(tempSummary2, summaryField, ResultType)
               summaryField = AddSummaryField(tempSummary3, FieldDef.Name)
               IncrementSummaryCounters(tempSummary3, summaryField, ResultType)
               summaryField = AddSummaryField(tempSummary4, FieldDef.Name)
               IncrementSummaryCounters(tempSummary4, summaryField, ResultType)
               summaryField = AddSummaryField(tempSummary5, FieldDef.Name)
               IncrementSummaryCounters(tempSummary5, summaryField, ResultType)
               ' Fired for each field of each document. The host is expected to ignore columns it
               ' already has.
               RaiseEvent AddGridsFieldColumn(FieldDef.Name)

               ' Counts each document in which this field was scored, missing ones included.
               ' CalculateSummary later subtracts the missing count.
               If m_fieldDocumentsCount.ContainsKey(FieldDef.Name) Then
                   m_fieldDocumentsCount(FieldDef.Name) = CInt(m_fieldDocumentsCount(FieldDef.Name)) + 1
               Else
                   m_fieldDocumentsCount.Add(FieldDef.Name, 1)
               End If
           Next

           ' Rates are fractions of the non-missing fields. With 5 fields, 1 missing, 3 TP and 1
           ' FP, the document stores TP 0.75 and FP 0.25. If every field is missing, the rates
           ' stay 0 and CountFieldSum is unchanged.
           If FieldCount - CountFieldMiss > 0 Then
               oBenchmarkDocument.Update(CSng(CountFieldCor / (FieldCount - CountFieldMiss)) _
                 , CSng(CountFieldNotMatch / (FieldCount - CountFieldMiss)) _
                 , CSng(CountSameValue / (FieldCount - CountFieldMiss)) _
                 , CSng(CountFieldInc / (FieldCount - CountFieldMiss)))

               CountFieldSum = CountFieldSum + (CountFieldCor + CountSameValue + CountFieldInc + CountFieldNotMatch)
           End If

           RaiseEvent RefreshFieldsGrid(XDocInfoIndex)
       End Sub

       ''' <summary>
       ''' Recomputes the four scored summaries from the running totals. The Missing summary's
       ''' percentages are never set here, only its counts.
       ''' </summary>
       Private Sub CalculateFieldsSummary(ByVal extractionClass As CscClass, ByVal CountFieldSum As Integer, ByVal XDocInfoIndex As Integer)
           Dim tempSummary As BenchmarkSummary = Nothing
           Dim FieldCount As Integer = extractionClass.Fields.Count
           ' CountFieldSum is 0 until some document has had at least one non-missing field, which
           ' also prevents a division by zero in CalculateSummary.
           If CountFieldSum > 0 Then
               tempSummary = GetSummary(ResultType.ResultTruePositives.ToString)
               CalculateSummary(extractionClass, tempSummary, CountFieldSum, FieldCount)

               tempSummary = GetSummary(ResultType.ResultTrueNegatives.ToString)
               CalculateSummary(extractionClass, tempSummary, CountFieldSum, FieldCount)

               tempSummary = GetSummary(ResultType.ResultFalseNegatives.ToString)
               CalculateSummary(extractionClass, tempSummary, CountFieldSum, FieldCount)

               tempSummary = GetSummary(ResultType.ResultFalsePositives.ToString)
               CalculateSummary(extractionClass, tempSummary, CountFieldSum, FieldCount)
           End If
           RaiseEvent RefreshSumGrid(XDocInfoIndex)
       End Sub

       ''' <summary>
       ''' Returns True and sets extractionClassName when the document should be scored. In
       ''' selected-class mode no classification runs; in the other modes the project classifies the
       ''' document, and its ExtractionClass is used.
       ''' </summary>
       Private Function FillExtractionClassName(ByRef extractionClassName As String, ByVal oXDocInfo As CscXDocInfo) As Boolean
           Dim docOk As Boolean = True
           Dim xDocNode As CscXDocNode = GetXDocNode(oXDocInfo)
           If m_currectBenchmarkOption = clsBenchmarkCommon.BenchmarkType.ExtractionOnlySelectedClass Then
               extractionClassName = m_SelectedClassName
           ElseIf ClassifyDocument(m_Project, xDocNode) = False Then
               docOk = False
           Else
               extractionClassName = xDocNode.XDoc.ExtractionClass
               ' In class-and-subclasses mode, a document classified into a class outside the
               ' selected class's tree is rejected.
               If Me.m_currectBenchmarkOption = clsBenchmarkCommon.BenchmarkType.ExtractionClassAndSubclasses Then
                   If Not IsClassifiedAsParentOrSubClass(m_Project, extractionClassName) Then
                       docOk = False
                   End If
               End If
           End If


           ' The document node is recorded whenever its XDoc representation exists, even when
           ' docOk is False.
           If Not xDocNode Is Nothing Then
               Dim docNode As CscDocNode = GetDocNode(m_Project, oXDocInfo)
               AddNodeToDocumentList(docNode, xDocNode.FileName)
           End If
           Return docOk
       End Function

       ''' <summary>
       ''' Sets AllPercentage as this category's share of all scored fields, then each field's
       ''' percentage as its count divided by the documents in which that field was present.
       ''' </summary>
       Private Sub CalculateSummary(ByVal extractionClass As CscClass, ByVal benchmarkSummary As BenchmarkSummary, ByVal CountFieldSum As Integer, ByVal CountField As Integer)
           Dim totalFields As Integer
           Dim allFieldMissCount As Integer

           If benchmarkSummary Is Nothing Then
               Return
           End If

           ' Both numbers are running totals, for example 30 true positives out of 40 scored
           ' fields gives 0.75.
           benchmarkSummary.AllPercentage = CSng(benchmarkSummary.AllCount / CountFieldSum)

           For index As Integer = 0 To CountField - 1
               allFieldMissCount = 0
               Dim tempSummary As BenchmarkSummary = GetSummary(ResultType.ResultMissing.ToString)
               If Not tempSummary Is Nothing Then
                   Dim tempSummaryField As BenchmarkSummary.SummaryField = tempSummary.GetField(extractionClass.Fields.Item(index).Name)
                   If Not tempSummaryField Is Nothing Then
                       allFieldMissCount = tempSummaryField.Count
                   End If
               End If
               ' For a field scored in 10 documents and missing in 2, with 6 TP, the TP percentage
               ' is 6 / (10 - 2) = 0.75.
               totalFields = CInt(m_fieldDocumentsCount(extractionClass.Fields.Item(index).Name))
               ' A field that was missing in every document keeps its previous percentage instead
               ' of dividing by zero.
               If totalFields - allFieldMissCount > 0 Then

                   Dim tempSummaryFieldCalc As BenchmarkSummary.SummaryField = benchmarkSummary.GetField(extractionClass.Fields.Item(index).Name)

                   If Not tempSummaryFieldCalc Is Nothing Then
                       tempSummaryFieldCalc.Percentage = CSng(tempSummaryFieldCalc.Count / CDbl(totalFields - allFieldMissCount))
                   End If
               End If
           Next

       End Sub

       ''' <summary>
       ''' Returns the existing entry for fieldName or appends a new zero-count one, so repeated
       ''' calls across documents reuse the same SummaryField.
       ''' </summary>
       Private Function AddSummaryField(ByVal summaryItem As BenchmarkSummary, ByVal fieldName As String) As BenchmarkSummary.SummaryField
           Dim tempSummaryField As BenchmarkSummary.SummaryField = summaryItem.GetField(fieldName)
           If tempSummaryField Is Nothing Then
               tempSummaryField = summaryItem.AddField(fieldName)
           End If
           Return tempSummaryField
       End Function

       ''' <summary>
       ''' Summary names are ResultType member names, so only the one summary matching the result is
       ''' incremented: for a FalsePositive, only the ResultFalsePositives summary gains a count.
       ''' </summary>
       Private Sub IncrementSummaryCounters(ByVal summaryItem As BenchmarkSummary, ByVal summaryField As BenchmarkSummary.SummaryField, ByVal result As ResultType)
           If summaryItem.Name.ToString.Equals(result.ToString) Then
               summaryField.Count += 1
               summaryItem.AllCount += 1
           End If
       End Sub

       ''' <summary>
       ''' Extraction fills the document's fields, and ValidateAll then sets their Valid flags,
       ''' which the scoring reads as positive or negative.
       ''' </summary>
       Private Sub ExtractDocument(ByRef XDocNew As Cascade.XDoc.CscXDocument, ByVal extClass As CscClass)
           extClass.Extract(XDocNew)
           extClass.ValidateAll(XDocNew)
       End Sub

       ''' <summary>
       ''' Classifies the document in place, so the caller can read its ExtractionClass afterwards.
       ''' It returns True only when classification yields at least one final class, and any
       ''' exception counts as failure.
       ''' </summary>
       Private Function ClassifyDocument(ByVal project As CscProject, ByVal XDocNode As CscXDocNode) As Boolean
           Dim selectedExternalClass As CscClass = Nothing
           Dim result As Boolean = False
           Try
               If Not XDocNode Is Nothing Then
                   Dim xDoc As Cascade.Project.CscXDocument = XDocNode.XDoc
                   If Not xDoc Is Nothing Then
                       project.ClassifyXDoc(xDoc)
                       If Not xDoc.ClassificationResult Is Nothing AndAlso xDoc.ClassificationResult.FinalClassCount > 0 Then
                           result = True
                       End If
                   End If
               End If
               Return result
           Catch ex As Exception
               Return False
           End Try
       End Function

       ''' <summary>
       ''' A Nothing node is ignored; otherwise a file name already in the list makes SortedList.Add
       ''' throw.
       ''' </summary>
       Private Sub AddNodeToDocumentList(ByVal DocNode As CscDocNode, ByVal fileName As String)
           If (DocNode Is Nothing) Then
               Return
           End If
           m_AllDocNodeList.Add(fileName, DocNode)
       End Sub

       ''' <summary>
       ''' Returns the node's "XDoc" representation, or Nothing when the node cannot be built or
       ''' converted.
       ''' </summary>
       Private Function GetXDocNode(ByVal oXDocInfo As CscXDocInfo) As CscXDocNode
           Dim xDocNode As CscXDocNode = Nothing
           Try

               Dim docNode As CscDocNode = GetDocNode(m_Project, oXDocInfo)
               If Not docNode Is Nothing Then
                   xDocNode = CType(docNode.GetRepresentation("XDoc"), CscXDocNode)
               End If

               Return xDocNode
           Catch ex As Exception
               Return Nothing
           End Try
       End Function

       ''' <summary>
       ''' Conversion errors are swallowed and returned as Nothing, which callers treat as an absent
       ''' node.
       ''' </summary>
       Private Function GetDocNode(ByVal project As CscProject, ByVal oXDocInfo As CscXDocInfo) As CscDocNode
           Try
               Return modHelpers.ConvertXDocInfo2DocNode(project, oXDocInfo)
           Catch ex As Exception
               Return Nothing
           End Try
       End Function

       ''' <summary>
       ''' Walks up the ParentClass chain until it reaches the selected class or a class without a
       ''' parent. With C3 under C2 under selected C1, two recursive calls return True; an unknown
       ''' class name throws and yields False.
       ''' </summary>
       Private Function IsClassifiedAsParentOrSubClass(ByVal project As CscProject, ByVal extractionClassName As String) As Boolean
           Try
               Dim lastParentClass As CscClass = Nothing
               If extractionClassName.Equals(m_SelectedClassName) Then
                   Return True
               End If

               lastParentClass = project.ClassByName(extractionClassName).ParentClass
               If lastParentClass Is Nothing Then
                   Return False
               End If

               Return IsClassifiedAsParentOrSubClass(project, lastParentClass.Name)
           Catch ex As Exception
               Return False
           End Try
       End Function

       ''' <summary>
       ''' Appends the names of a class tree depth-first, siblings sorted alphabetically and
       ''' separated by ";". For subclasses C and B, where B has subclass D, the result is "B;D;C".
       ''' The collection is indexed from 1.
       ''' </summary>
       Friend Sub FillClassesString(ByVal subClasses As CscClasses, ByRef classesString As String)
           Dim list As ArrayList = New ArrayList()
           For i As Integer = 1 To subClasses.Count
               list.Add(subClasses.Item(i))
           Next
           list.Sort(New clsBenchmarkCommon.SortCscClassesAlphabetically())
           For i As Integer = 0 To list.Count - 1
               Dim oSubClass As CscClass = CType(list.Item(i), CscClass)
               If (classesString.Length > 0) Then
                   classesString = classesString + ";" + oSubClass.Name
               Else
                   classesString = oSubClass.Name
               End If
               Me.FillClassesString(oSubClass.SubClasses, classesString)
           Next
       End Sub

       ''' <summary>
       ''' Only sets the descriptive metadata that SaveXML writes as root attributes.
       ''' </summary>
       Public Sub SetBenchmarkCustomValues(ByVal _name As String, ByVal _comment As String, ByVal _isMaster As Boolean, ByVal _createdDate As String)
           Name = _name
           CreatedDate = _createdDate
           Comment = _comment
           IsMaster = _isMaster
       End Sub

       ''' <summary>
       ''' Every character that is not a letter or digit becomes a numeric character reference, so
       ''' "12.5%" becomes "12&amp;#46;5&amp;#37;". Nothing yields an empty string, and letters from
       ''' any script pass through unchanged.
       ''' </summary>
       Friend Shared Function HTMLEncodeSpecialChars(ByVal text As String) As String
           Dim sb As New StringBuilder()

           If Not (text Is Nothing) Then
               For Each c As Char In text
                   If Not (Char.IsLetterOrDigit(c)) Then
                       sb.Append(String.Format("&#{0};", AscW(c)))
                   Else
                       sb.Append(c)
                   End If
               Next c
           End If
           Return sb.ToString()
       End Function

       ''' <summary>
       ''' Yields the project folder plus Benchmarks\Extraction and a subfolder per benchmark type,
       ''' or an empty string when there is no project or its file name is empty. An unlisted type
       ''' gets no subfolder.
       ''' </summary>
       Public Sub SetBenchmarksPath(ByRef path As String)
           If m_Project Is Nothing OrElse m_Project.FileName = "" Then
               path = String.Empty
               Exit Sub
           Else
               path = System.IO.Path.Combine("Benchmarks", "Extraction")
               path = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(m_Project.FileName), path)

               Select Case m_currectBenchmarkOption
                   Case clsBenchmarkCommon.BenchmarkType.ExtractionOnlySelectedClass
                       path = System.IO.Path.Combine(path, "SelectedClassOnly")
                   Case clsBenchmarkCommon.BenchmarkType.ExtractionClassAndSubclasses
                       path = System.IO.Path.Combine(path, "ClassAndSubclasses")
                   Case clsBenchmarkCommon.BenchmarkType.ExtractionAllClasses
                       path = System.IO.Path.Combine(path, "AllClasses")
               End Select
           End If
       End Sub

#End Region

#Region "XML Serialization and deserialization"
       ''' <summary>
       ''' Building an XmlSerializer is costly, so one instance with root "Benchmark" is created on
       ''' first use and shared by every load and save.
       ''' </summary>
       Private Shared m_SerializerCached As XmlSerializer = Nothing
       Private Function GetSerializer() As XmlSerializer
           If IsNothing(m_SerializerCached) Then
               m_SerializerCached = New XmlSerializer(GetType(clsBenchmarkExtraction), New XmlRootAttribute("Benchmark"))
           End If

           Return m_SerializerCached
       End Function

       ''' <summary>
       ''' Deserializes into a temporary instance, then copies only the persisted members into this
       ''' one; project, mode and events stay as they are. Reading errors propagate, and the stream
       ''' is closed in every case once it was opened.
       ''' </summary>
       Public Sub LoadXML(ByVal fileName As String)
           Dim fs As FileStream
           Try
               fs = New FileStream(fileName, FileMode.Open)
           Catch e As Exception
               Throw e
           End Try

           Dim objBenchmark As clsBenchmarkExtraction
           Try
               objBenchmark = New clsBenchmarkExtraction
               objBenchmark = CType(GetSerializer.Deserialize(fs), clsBenchmarkExtraction)
           Catch e As Exception
               Throw e
           Finally
               fs.Close()
           End Try

           Me.CreatedDate = objBenchmark.CreatedDate
           Me.Name = objBenchmark.Name
           Me.Comment = objBenchmark.Comment
           Me.IsMaster = objBenchmark.IsMaster
           ' The lists are taken over from the temporary instance, not copied element by element.
           ' DocIndex is not serialized, so loaded documents have DocIndex 0.
           Me.BenchmarkDocuments = objBenchmark.BenchmarkDocuments
           Me.BenchmarkSummaries = objBenchmark.BenchmarkSummaries
       End Sub

       ''' <summary>
       ''' Writes this instance as indented UTF-8 XML, overwriting the file, and closes the writer
       ''' even when serialization throws.
       ''' </summary>
       Public Sub SaveXML(ByVal fileName As String)
           Dim figureXmlWriter As XmlTextWriter
           Try
               figureXmlWriter = New XmlTextWriter(fileName, System.Text.Encoding.UTF8)
               figureXmlWriter.Formatting = Formatting.Indented
           Catch e As Exception
               Throw e
           End Try

           Try
               GetSerializer.Serialize(figureXmlWriter, Me)
           Catch e As Exception
               Throw e
           Finally
               figureXmlWriter.Close()
           End Try
       End Sub

       ''' <summary>
       ''' One result category. Name matches a ResultType member name, AllCount totals that category
       ''' over all fields, and SummaryFields holds one count and percentage per field.
       ''' </summary>
       <Serializable()> Public Class BenchmarkSummary
           Public SummaryFields As List(Of SummaryField) = New List(Of SummaryField)
           <XmlAttribute()> Public Name As String
           ''' <summary>
           ''' Fraction from 0 to 1 of all scored fields in this category, set by CalculateSummary.
           ''' </summary>
           <XmlAttribute()> Public AllPercentage As Single
           <XmlAttribute()> Public AllCount As Integer

           ''' <summary>
           ''' Per-field tally. Percentage is the count over the documents in which the field was
           ''' present, also as a fraction.
           ''' </summary>
           Public Class SummaryField
               <XmlAttribute()> Public Name As String
               Public Percentage As Single
               Public Count As Integer

               ''' <summary>
               ''' Comparison delegates for List.Sort: Asc orders lowest percentage first, and Desc
               ''' swaps the arguments to order highest first.
               ''' </summary>
               Friend Shared Function SortByPercentageAsc(ByVal item1 As BenchmarkSummary.SummaryField, ByVal item2 As BenchmarkSummary.SummaryField) As Integer
                   Return item1.Percentage.CompareTo(item2.Percentage)
               End Function

               Friend Shared Function SortByPercentageDesc(ByVal item1 As BenchmarkSummary.SummaryField, ByVal item2 As BenchmarkSummary.SummaryField) As Integer
                   Return item2.Percentage.CompareTo(item1.Percentage)
               End Function
           End Class

           ''' <summary>
           ''' Always appends, even for a name already present; callers go through AddSummaryField
           ''' to avoid duplicates.
           ''' </summary>
           Friend Function AddField(ByVal name As String) As SummaryField
               Dim summaryField As BenchmarkSummary.SummaryField = New BenchmarkSummary.SummaryField
               summaryField.Name = name
               Me.SummaryFields.Add(summaryField)
               Return summaryField
           End Function

           ''' <summary>
           ''' Linear search by exact, case-sensitive name; returns Nothing when absent.
           ''' </summary>
           Friend Function GetField(ByVal name As String) As SummaryField
               For Each sumField As BenchmarkSummary.SummaryField In SummaryFields
                   If sumField.Name = name Then
                       Return sumField
                   End If
               Next
               Return Nothing
           End Function

       End Class

       ''' <summary>
       ''' Per-document result. Name is the file path, and the four rates are fractions of the
       ''' non-missing fields, set by Update.
       ''' </summary>
       <Serializable()> Public Class BenchmarkDocument
           Public DocumentFields As List(Of DocumentField) = New List(Of DocumentField)
           <XmlAttribute()> Public Name As String
           <XmlAttribute()> Public className As String
           <XmlAttribute()> Public TruePositives As Single
           <XmlAttribute()> Public FalsePositives As Single
           <XmlAttribute()> Public TrueNegatives As Single
           <XmlAttribute()> Public FalseNegatives As Single
           ''' <summary>
           ''' Index into the folder at benchmark time. It is Friend, so XmlSerializer skips it and
           ''' it is lost on reload.
           ''' </summary>
           <NonSerialized()> Friend DocIndex As Integer

           ''' <summary>
           ''' One field comparison: reference text, extracted text, confidence and locator
           ''' threshold as percent strings, and the assigned ResultType.
           ''' </summary>
           Public Class DocumentField
               <XmlAttribute()> Public Name As String
               Public OriginalText As String
               Public ExtractedText As String
               Public ExtractedConfidence As String
               Public LocatorThreshold As String
               Public ResType As ResultType
           End Class

           ''' <summary>
           ''' Appends without checking for an existing name; CalculateFieldPerDocument calls it
           ''' once per class field.
           ''' </summary>
           Friend Sub AddField(ByVal _name As String, ByVal _originalText As String, ByVal _extractedText As String, ByVal _extractedConfidence As String, ByVal _locatorThreshold As String, ByVal _resType As ResultType)
               Dim documentField As BenchmarkDocument.DocumentField = New BenchmarkDocument.DocumentField
               documentField.Name = _name
               documentField.OriginalText = _originalText
               documentField.ExtractedText = _extractedText
               documentField.ExtractedConfidence = _extractedConfidence
               documentField.LocatorThreshold = _locatorThreshold
               documentField.ResType = _resType
               Me.DocumentFields.Add(documentField)
           End Sub

           Friend Function GetField(ByVal name As String) As DocumentField
               For Each docField As BenchmarkDocument.DocumentField In DocumentFields
                   If docField.Name = name Then
                       Return docField
                   End If
               Next
               Return Nothing
           End Function

           ''' <summary>
           ''' Overwrites all four rates at once; a document left with every field missing never
           ''' gets this call and keeps zeros.
           ''' </summary>
           Friend Sub Update(ByVal _truePositives As Single, ByVal _falsePositives As Single, ByVal _trueNegatives As Single, ByVal _falseNegatives As Single)
               Me.TruePositives = _truePositives
               Me.FalsePositives = _falsePositives
               Me.TrueNegatives = _trueNegatives
               Me.FalseNegatives = _falseNegatives
           End Sub

       End Class


       ''' <summary>
       ''' Appends without a duplicate check, so callers look the name up with GetSummary first.
       ''' </summary>
       Friend Function AddSummary(ByVal name As String) As BenchmarkSummary
           Dim summary As New BenchmarkSummary
           summary.Name = name
           Me.BenchmarkSummaries.Add(summary)
           Return summary
       End Function

       Friend Function GetSummary(ByVal name As String) As BenchmarkSummary
           For Each summary As BenchmarkSummary In BenchmarkSummaries
               If summary.Name = name Then
                   Return summary
               End If
           Next
           Return Nothing
       End Function

       ''' <summary>
       ''' Appends a new document entry and returns it for the caller to fill with fields and rates.
       ''' </summary>
       Friend Function AddDocument(ByVal name As String, ByVal docIndex As Integer, ByVal className As String) As BenchmarkDocument
           Dim benchDocument As New BenchmarkDocument
           benchDocument.Name = name
           benchDocument.DocIndex = docIndex
           benchDocument.className = className
           Me.BenchmarkDocuments.Add(benchDocument)
           Return benchDocument
       End Function

       ''' <summary>
       ''' Matches on the stored file name, which is how the comparison grids pair the same document
       ''' across two benchmarks.
       ''' </summary>
       Friend Function GetDocument(ByVal name As String) As BenchmarkDocument
           For Each benchDoc As BenchmarkDocument In BenchmarkDocuments
               If benchDoc.Name = name Then
                   Return benchDoc
               End If
           Next
           Return Nothing
       End Function

#End Region

#Region " Comparison Grid"
       ''' <summary>
       ''' Builds a grid table with one row per document of benchmark2, whose values are shown
       ''' against benchmark1's for the same file name. Documents found only in benchmark1 are
       ''' appended afterwards with just name and class, and documents only in benchmark2 get a row
       ''' holding only the file name.
       ''' </summary>
       Public Shared Function GetFieldsCompGridDt(ByVal benchmark1 As clsBenchmarkExtraction _
           , ByVal benchmark2 As clsBenchmarkExtraction) As DataTable
           Dim dtFieldsComparison As DataTable = Nothing
           Dim rowTable As DataRow = Nothing
           Dim tempDocument As BenchmarkDocument = Nothing
           Dim newDocument As BenchmarkDocument = Nothing
           Dim tempDocumentField As BenchmarkDocument.DocumentField = Nothing
           Dim newDocumentField As BenchmarkDocument.DocumentField = Nothing

           InitFieldsCompDataTable(dtFieldsComparison)

           If Not benchmark1 Is Nothing AndAlso Not benchmark2 Is Nothing Then
               ' Columns 2 to 5 hold TP, TN, FN and FP in that order, matching the four columns
               ' created by InitFieldsCompDataTable.
               For Each newDocument In benchmark2.BenchmarkDocuments
                   tempDocument = benchmark1.GetDocument(newDocument.Name)
                   rowTable = dtFieldsComparison.NewRow()
                   rowTable(0) = newDocument.Name
                   If Not tempDocument Is Nothing Then
                       rowTable(1) = GetFormattedTextCellValue(tempDocument.className, newDocument.className)
                       rowTable(2) = GetFormattedNumberCellValue(tempDocument.TruePositives, newDocument.TruePositives)
                       rowTable(3) = GetFormattedNumberCellValue(tempDocument.TrueNegatives, newDocument.TrueNegatives)
                       rowTable(4) = GetFormattedNumberCellValue(tempDocument.FalseNegatives, newDocument.FalseNegatives)
                       rowTable(5) = GetFormattedNumberCellValue(tempDocument.FalsePositives, newDocument.FalsePositives)
                       ' Field columns are added as field names are met, so the table's width is
                       ' the union of all field names in both benchmarks.
                       For Each newDocumentField In newDocument.DocumentFields
                           AddCompareGridDtColumn(dtFieldsComparison, newDocumentField.Name)
                           tempDocumentField = tempDocument.GetField(newDocumentField.Name)
                           If Not tempDocumentField Is Nothing Then
                               rowTable(newDocumentField.Name) = GetFormattedTextCellValue(tempDocumentField.ExtractedText, newDocumentField.ExtractedText)
                           End If
                       Next
                   End If
                   dtFieldsComparison.Rows.Add(rowTable)
               Next

               ' Second pass: adds benchmark1's field columns even for documents benchmark2 lacks,
               ' so a field that exists only in the older benchmark still gets a column.
               For Each tempDocument In benchmark1.BenchmarkDocuments
                   newDocument = benchmark2.GetDocument(tempDocument.Name)

                   For Each tempDocumentField In tempDocument.DocumentFields
                       AddCompareGridDtColumn(dtFieldsComparison, tempDocumentField.Name)
                   Next

                   If newDocument Is Nothing Then
                       rowTable = dtFieldsComparison.NewRow()
                       rowTable(0) = tempDocument.Name
                       rowTable(1) = tempDocument.className
                       dtFieldsComparison.Rows.Add(rowTable)
                   End If
               Next
           End If
           Return dtFieldsComparison
       End Function

       ''' <summary>
       ''' Single-benchmark version of the fields table: rates formatted as percentages, extracted
       ''' texts taken as they are, and empty texts replaced by EMPTY_VALUE_SIGN.
       ''' </summary>
       Public Shared Function GetFieldsCompGridDtBySpecificBenchmark(ByVal benchmark As clsBenchmarkExtraction) As DataTable
           Dim dtFieldsComparison As DataTable = Nothing
           Dim rowTable As DataRow = Nothing
           Dim tempDocument As BenchmarkDocument = Nothing
           Dim tempDocumentField As BenchmarkDocument.DocumentField = Nothing

           InitFieldsCompDataTable(dtFieldsComparison)

           If Not benchmark Is Nothing Then
               For Each tempDocument In benchmark.BenchmarkDocuments
                   rowTable = dtFieldsComparison.NewRow()
                   rowTable(0) = tempDocument.Name
                   rowTable(1) = tempDocument.className
                   rowTable(2) = tempDocument.TruePositives.ToString("0.00%")
                   rowTable(3) = tempDocument.TrueNegatives.ToString("0.00%")
                   rowTable(4) = tempDocument.FalseNegatives.ToString("0.00%")
                   rowTable(5) = tempDocument.FalsePositives.ToString("0.00%")
                   For Each tempDocumentField In tempDocument.DocumentFields
                       AddCompareGridDtColumn(dtFieldsComparison, tempDocumentField.Name)
                       rowTable(tempDocumentField.Name) = IIf(tempDocumentField.ExtractedText.Length > 0, tempDocumentField.ExtractedText, EMPTY_VALUE_SIGN)
                   Next
                   dtFieldsComparison.Rows.Add(rowTable)
               Next
           End If
           Return dtFieldsComparison
       End Function

       ''' <summary>
       ''' Shown in place of an empty text, which also makes two empty values compare equal in
       ''' GetFormattedTextCellValue.
       ''' </summary>
       Friend Const EMPTY_VALUE_SIGN As String = "-/-"

       ''' <summary>
       ''' Creates the fixed first six columns: file name, class, and four columns named after the
       ''' dialog's FieldsColumns members, which hold the four rates.
       ''' </summary>
       Private Shared Sub InitFieldsCompDataTable(ByRef dtFieldsComparison As DataTable)
           Dim tempCol As DataColumn = Nothing
           dtFieldsComparison = New DataTable("TableFieldsComp")
           tempCol = New DataColumn(m_ResMgr.GetString("Filename"))
           dtFieldsComparison.Columns.Add(tempCol)
           tempCol = New DataColumn(m_ResMgr.GetString("BenchmarkClass"))
           dtFieldsComparison.Columns.Add(tempCol)
           tempCol = New DataColumn(dlgExtractionBenchmark.FieldsColumns.A.ToString)
           dtFieldsComparison.Columns.Add(tempCol)
           tempCol = New DataColumn(dlgExtractionBenchmark.FieldsColumns.B.ToString)
           dtFieldsComparison.Columns.Add(tempCol)
           tempCol = New DataColumn(dlgExtractionBenchmark.FieldsColumns.C.ToString)
           dtFieldsComparison.Columns.Add(tempCol)
           tempCol = New DataColumn(dlgExtractionBenchmark.FieldsColumns.D.ToString)
           dtFieldsComparison.Columns.Add(tempCol)
       End Sub

       ''' <summary>
       ''' Returns benchmark2's value as a percentage, for example "80.00%". When it differs, the
       ''' text is encoded and followed by the gray bracketed difference: 0.75 against 0.80 gives
       ''' the 80.00% text plus [5.00%]. Equal values come back unencoded.
       ''' </summary>
       Friend Shared Function GetFormattedNumberCellValue(ByVal benchmark1Value As Single, ByVal benchmark2Value As Single) As String
           Dim cellText As String = String.Empty
           Dim cellTextIfValueDiffers As String = String.Empty

           cellText = benchmark2Value.ToString("0.00%")
           If Not (benchmark2Value.Equals(benchmark1Value)) Then
               cellTextIfValueDiffers = HTMLEncodeSpecialChars((benchmark2Value - benchmark1Value).ToString("0.00%"))
               cellText = HTMLEncodeSpecialChars(cellText)
               cellText = cellText & "<font color=""DimGray"">" & " &nbsp; " & _
                       "<b>[</b>" & cellTextIfValueDiffers & "<b>]</b></font>"
           End If
           Return cellText
       End Function

       ''' <summary>
       ''' When the texts differ, returns benchmark2's text followed by benchmark1's text in gray
       ''' brackets; otherwise just benchmark2's text. Both are encoded, and both must be non-null
       ''' because their Length is read.
       ''' </summary>
       Friend Shared Function GetFormattedTextCellValue(ByVal benchmark1Value As String, ByVal benchmark2Value As String) As String
           Dim cellText As String = String.Empty

           benchmark2Value = IIf(benchmark2Value.Length > 0, benchmark2Value, EMPTY_VALUE_SIGN)
           benchmark1Value = IIf(benchmark1Value.Length > 0, benchmark1Value, EMPTY_VALUE_SIGN)
           If Not (benchmark2Value.Equals(benchmark1Value)) Then
               benchmark2Value = HTMLEncodeSpecialChars(benchmark2Value)
               benchmark1Value = HTMLEncodeSpecialChars(benchmark1Value)
               cellText = benchmark2Value & "<font color=""DimGray"">" & " &nbsp; " & _
                       "<b>[</b>" & benchmark1Value & "<b>]</b></font>"
           Else
               cellText = HTMLEncodeSpecialChars(benchmark2Value)
           End If

           Return cellText
       End Function

       ''' <summary>
       ''' Builds a summary table with one row per category of benchmark2, holding the overall
       ''' percentage and per-field percentages with differences from benchmark1. A category missing
       ''' from benchmark1 yields an empty row, and column 0 is left unfilled here.
       ''' </summary>
       Public Shared Function GetSumCompGridDt(ByVal benchmark1 As clsBenchmarkExtraction _
                                   , ByVal benchmark2 As clsBenchmarkExtraction) As DataTable
           Dim dtSummaryComparison As DataTable = Nothing
           Dim rowTable As DataRow = Nothing
           Dim tempSummary As BenchmarkSummary = Nothing
           Dim newSummary As BenchmarkSummary = Nothing
           Dim tempSummaryField As BenchmarkSummary.SummaryField = Nothing
           Dim newSummaryField As BenchmarkSummary.SummaryField = Nothing

           InitSumCompDataTable(dtSummaryComparison)

           If Not benchmark1 Is Nothing AndAlso Not benchmark2 Is Nothing Then
               For Each newSummary In benchmark2.BenchmarkSummaries
                   tempSummary = benchmark1.GetSummary(newSummary.Name)
                   rowTable = dtSummaryComparison.NewRow()
                   If Not tempSummary Is Nothing Then
                       rowTable(1) = GetFormattedNumberCellValue(tempSummary.AllPercentage, newSummary.AllPercentage)
                       For Each newSummaryField In newSummary.SummaryFields
                           AddCompareGridDtColumn(dtSummaryComparison, newSummaryField.Name)
                           tempSummaryField = tempSummary.GetField(newSummaryField.Name)
                           If Not tempSummaryField Is Nothing Then
                               rowTable(newSummaryField.Name) = GetFormattedNumberCellValue(tempSummaryField.Percentage, newSummaryField.Percentage)
                           End If
                       Next
                   End If
                   dtSummaryComparison.Rows.Add(rowTable)
               Next

               ' Adds columns for fields that only benchmark1 has, so the table covers the field
               ' set of both benchmarks.
               For Each tempSummary In benchmark1.BenchmarkSummaries
                   For Each tempSummaryField In tempSummary.SummaryFields
                       AddCompareGridDtColumn(dtSummaryComparison, tempSummaryField.Name)
                   Next
               Next
           End If
           Return dtSummaryComparison
       End Function

       ''' <summary>
       ''' Single-benchmark version of the summary table; rows follow the order of
       ''' BenchmarkSummaries.
       ''' </summary>
       Public Shared Function GetSumCompGridDtBySpecificBenchmark(ByVal benchmark As clsBenchmarkExtraction) As DataTable
           Dim dtSummaryComparison As DataTable = Nothing
           Dim rowTable As DataRow = Nothing
           Dim tempSummary As BenchmarkSummary = Nothing
           Dim tempSummaryField As BenchmarkSummary.SummaryField = Nothing

           InitSumCompDataTable(dtSummaryComparison)

           If Not benchmark Is Nothing Then
               For Each tempSummary In benchmark.BenchmarkSummaries
                   rowTable = dtSummaryComparison.NewRow()
                   rowTable(1) = tempSummary.AllPercentage.ToString("0.00%")
                   For Each tempSummaryField In tempSummary.SummaryFields
                       AddCompareGridDtColumn(dtSummaryComparison, tempSummaryField.Name)
                       rowTable(tempSummaryField.Name) = tempSummaryField.Percentage.ToString("0.00%")
                   Next
                   dtSummaryComparison.Rows.Add(rowTable)
               Next
           End If
           Return dtSummaryComparison
       End Function

       ''' <summary>
       ''' Adds the column only when the table has no column of that name yet, so callers can call
       ''' it for every field without checking first.
       ''' </summary>
       Private Shared Sub AddCompareGridDtColumn(ByRef dtComparison As DataTable, ByVal columnName As String)
           Dim colTmp As DataColumn
           If Not dtComparison.Columns.Contains(columnName) Then
               colTmp = New DataColumn(columnName)
               dtComparison.Columns.Add(colTmp)
           End If
       End Sub

       ''' <summary>
       ''' Column "C1" is reserved for the row caption, which these builders leave empty; the second
       ''' column holds the overall percentage.
       ''' </summary>
       Private Shared Sub InitSumCompDataTable(ByRef dtSummaryComparison As DataTable)
           Dim tempcol As DataColumn
           dtSummaryComparison = New DataTable("TableSummaryComp")
           tempcol = New DataColumn("C1")
           dtSummaryComparison.Columns.Add(tempcol)
           tempcol = New DataColumn(m_ResMgr.GetString("AllFields"))
           dtSummaryComparison.Columns.Add(tempcol)
       End Sub

#End Region


       ''' <summary>
       ''' Creation filter that puts a clickable button into column headers, either into the listed
       ''' column indexes or, when no index was added, into every header.
       ''' </summary>
       Friend Class ColumnHeaderButton
           Inherits HeaderButton

           Private m_colIndexList As List(Of Integer)
           Public Sub New()
               m_colIndexList = New List(Of Integer)
           End Sub

           Friend Sub AddButtonToSpecificColumn(ByVal colIndex As Integer)
               m_colIndexList.Add(colIndex)
           End Sub

           Friend Overrides Sub AfterCreateChildElements(ByVal parent As UIElement)
               If Not (TypeOf parent Is HeaderUIElement) Then Return
               ' An empty index list means no restriction, so the button goes into every column
               ' header.
               If m_colIndexList.Count > 0 AndAlso Not m_colIndexList.Contains(CType(parent, HeaderUIElement).Header.Column.Index) Then
                   Return
               End If
               MyBase.AfterCreateChildElements(parent)
           End Sub

           ''' <summary>
           ''' The base handler records the clicked button first, which the ancestor walk up to the
           ''' grid relies on. The event is raised with the grid as sender.
           ''' </summary>
           Friend Overrides Sub ButtonUIElement_ElementClick(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs)
               MyBase.ButtonUIElement_ElementClick(sender, e)
               Dim headerUIElement As HeaderUIElement = CType(Me.HeaderButtonElement.GetAncestor(GetType(HeaderUIElement)), HeaderUIElement)
               Dim gridUIElement As UltraGridUIElement = CType(headerUIElement.GetAncestor(GetType(UltraGridUIElement)), UltraGridUIElement)
               Dim grid As UltraGrid = CType(gridUIElement.GetContext(GetType(UltraGrid)), UltraGrid)
               RaiseEvent HeaderButtonClicked(grid, Nothing)
           End Sub

           Public Delegate Sub HeaderButtonClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
           Public Event HeaderButtonClicked As HeaderButtonClickedEventHandler
       End Class

       ''' <summary>
       ''' Same button mechanism, limited to the row selector header of the grid.
       ''' </summary>
       Friend Class RowSelectorHeaderButton
           Inherits HeaderButton

           Public Delegate Sub RowSelectorHeaderButtonClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
           Public Event RowSelectorHeaderButtonClicked As RowSelectorHeaderButtonClickedEventHandler

           Public Sub New()
               MyBase.New()
           End Sub

           Friend Overrides Sub AfterCreateChildElements(ByVal parent As UIElement)
               If Not (TypeOf parent Is RowSelectorHeaderUIElement) Then Return
               MyBase.AfterCreateChildElements(parent)
           End Sub

           ''' <summary>
           ''' Relies on HeaderButtonElement, which the base handler sets just before this walk up
           ''' to the owning grid.
           ''' </summary>
           Friend Overrides Sub ButtonUIElement_ElementClick(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs)
               MyBase.ButtonUIElement_ElementClick(sender, e)
               Dim headerUIElement As RowSelectorHeaderUIElement = CType(Me.HeaderButtonElement.GetAncestor(GetType(RowSelectorHeaderUIElement)), RowSelectorHeaderUIElement)
               Dim gridUIElement As UltraGridUIElement = CType(headerUIElement.GetAncestor(GetType(UltraGridUIElement)), UltraGridUIElement)
               Dim grid As UltraGrid = CType(gridUIElement.GetContext(GetType(UltraGrid)), UltraGrid)
               RaiseEvent RowSelectorHeaderButtonClicked(grid, Nothing)
           End Sub

       End Class

       ''' <summary>
       ''' Base creation filter that overlays a stretched image button on a header element and
       ''' remembers the last button clicked.
       ''' </summary>
       Friend Class HeaderButton
           Implements IUIElementCreationFilter

           Private m_headerButtonElement As ButtonUIElement = Nothing
           Friend ReadOnly Property HeaderButtonElement() As ButtonUIElement
               Get
                   Return m_headerButtonElement
               End Get
           End Property

           Private m_backgroundImage As Bitmap = Nothing
           Private m_backgroundImageCopy As Bitmap = Nothing
           ''' <summary>
           ''' This must be set before the grid creates header elements. One Bitmap copy is made
           ''' and shared by all headers.
           ''' </summary>
           Friend WriteOnly Property BackgroundImage() As Bitmap
               Set(ByVal value As Bitmap)
                   m_backgroundImage = value
                   m_backgroundImageCopy = Nothing
               End Set
           End Property

           ''' <summary>
           ''' Runs each time the grid rebuilds the header's child elements, so an existing button
           ''' is reused instead of a new one being added every time.
           ''' </summary>
           Friend Overridable Sub AfterCreateChildElements(ByVal parent As UIElement) Implements Infragistics.Win.IUIElementCreationFilter.AfterCreateChildElements
               Dim appear As New Infragistics.Win.Appearance
               ' The image copy is made once and shared by all headers. Setting BackgroundImage
               ' clears it, so the next header build copies the new image.
               If m_backgroundImageCopy Is Nothing Then
                   m_backgroundImageCopy = New Bitmap(m_backgroundImage)
               End If
               appear.ImageBackground = m_backgroundImageCopy
               appear.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
               appear.Cursor = System.Windows.Forms.Cursors.Hand

               Dim headerButtonElement As ButtonUIElement = CType(parent.GetDescendant(GetType(ButtonUIElement)), ButtonUIElement)
               If headerButtonElement Is Nothing Then
                   headerButtonElement = New ButtonUIElement(parent)
               End If
               parent.ChildElements.Add(headerButtonElement)
               headerButtonElement.Rect = parent.RectInsideBorders
               headerButtonElement.Appearance = appear
               ' Removing before adding keeps exactly one click handler on a reused button, no
               ' matter how often the header is rebuilt.
               RemoveHandler headerButtonElement.ElementClick, AddressOf Me.ButtonUIElement_ElementClick
               AddHandler headerButtonElement.ElementClick, AddressOf Me.ButtonUIElement_ElementClick
           End Sub

           ''' <summary>
           ''' Derived classes call this first so that HeaderButtonElement points at the clicked
           ''' button.
           ''' </summary>
           Friend Overridable Sub ButtonUIElement_ElementClick(ByVal sender As Object, ByVal e As UIElementEventArgs)
               Me.m_headerButtonElement = CType(e.Element, ButtonUIElement)
           End Sub

           ''' <summary>
           ''' Returning False lets the grid create its default child elements, to which
           ''' AfterCreateChildElements then adds the button.
           ''' </summary>
           Private Function BeforeCreateChildElements(ByVal parent As Infragistics.Win.UIElement) As Boolean Implements Infragistics.Win.IUIElementCreationFilter.BeforeCreateChildElements
               Return False
           End Function

           Public Sub New()
           End Sub
       End Class

       ''' <summary>
       ''' Draw filter that draws a dotted right border on the cells and headers of the listed
       ''' columns, or of every column when the list is empty.
       ''' </summary>
       Friend Class GridColumnSeparator
           Implements IUIElementDrawFilter

           Private m_colIndexList As List(Of Integer)
           Public Sub New()
               m_colIndexList = New List(Of Integer)
           End Sub

           Friend Sub AddSeparatorToSpecificColumn(ByVal colIndex As Integer)
               m_colIndexList.Add(colIndex)
           End Sub

           Private Function DrawElement(ByVal drawPhase As Infragistics.Win.DrawPhase, ByRef drawParams As Infragistics.Win.UIElementDrawParams) As Boolean Implements Infragistics.Win.IUIElementDrawFilter.DrawElement
               Select Case drawPhase
                   ' Returning True for the focus phase tells the grid the focus is already drawn,
                   ' so no focus rectangle appears on cells or headers.
                   Case Infragistics.Win.DrawPhase.BeforeDrawFocus
                       Return True
                   Case Infragistics.Win.DrawPhase.AfterDrawElement
                       If TypeOf drawParams.Element Is CellUIElement Then
                           Dim uiElement As CellUIElement = CType(drawParams.Element, CellUIElement)

                           ' Returning False leaves the default drawing untouched for columns that
                           ' are not in the list.
                           If m_colIndexList.Count > 0 AndAlso Not m_colIndexList.Contains(uiElement.Cell.Column.Index) Then
                               Return False
                           End If

                           drawParams.DrawBorders(Infragistics.Win.UIElementBorderStyle.Dotted, System.Windows.Forms.Border3DSide.Right, uiElement.Rect)
                           Return True
                       ElseIf TypeOf drawParams.Element Is HeaderUIElement Then
                           Dim uiElement As HeaderUIElement = CType(drawParams.Element, HeaderUIElement)

                           If m_colIndexList.Count > 0 AndAlso Not m_colIndexList.Contains(uiElement.Header.Column.Index) Then
                               Return False
                           End If

                           drawParams.DrawBorders(Infragistics.Win.UIElementBorderStyle.Dotted, System.Windows.Forms.Border3DSide.Right, uiElement.Rect)
                           Return True
                       End If
               End Select
               Return False
           End Function

           ''' <summary>
           ''' Only cells and headers are asked for the two filtered phases; every other element is
           ''' drawn normally.
           ''' </summary>
           Private Function GetPhasesToFilter(ByRef drawParams As Infragistics.Win.UIElementDrawParams) As Infragistics.Win.DrawPhase Implements Infragistics.Win.IUIElementDrawFilter.GetPhasesToFilter
               If TypeOf drawParams.Element Is CellUIElement Or TypeOf drawParams.Element Is HeaderUIElement Then
                   Return Infragistics.Win.DrawPhase.AfterDrawElement Or Infragistics.Win.DrawPhase.BeforeDrawFocus
               End If
               Return Infragistics.Win.DrawPhase.None
           End Function
       End Class

       ''' <summary>
       ''' Sorts grid cells by the number stored in their Tag rather than by their text.
       ''' </summary>
       Friend Class CustomComparerBySingleValue
           Implements IComparer

           Private Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
               Dim cell1 As UltraGridCell = CType(x, UltraGridCell)
               Dim value1 As Single
               Dim cell2 As UltraGridCell = CType(y, UltraGridCell)
               ' A cell without a Tag compares as 5, the value of ResultNotExist, so untagged
               ' cells sort among tagged ones by that value.
               value1 = CSng(IIf(Not cell1.Tag Is Nothing, CSng(cell1.Tag), ResultType.ResultNotExist))
               Dim value2 As Single = CSng(IIf(Not cell2.Tag Is Nothing, CSng(cell2.Tag), ResultType.ResultNotExist))

               Return value1.CompareTo(value2)
           End Function

       End Class

   End Class
