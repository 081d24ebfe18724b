Imports CscProject = Galtarix.Cascade.Project.CscProject
Imports Galtarix.Cascade.XDoc


''' <summary>
''' Merges the golden pages, separates and classifies them with the project, then compares each
''' result page with the golden page of the same running number. Statistics are built up per result
''' document and page.
''' </summary>
Public Class clsBenchmarkSeparation
    ''' <summary>
    ''' Links a page to its document and page index in a folder and to its 1-based running number
    ''' over the whole folder.
    ''' </summary>
    Public Class clsDocumentPagePair
        Private m_PageIndex As Integer
        Private m_PageNumber As Integer
        Private m_DocIndex As Integer
        Private m_PageParentIndex As Integer

        ''' <summary>
        ''' pageParentIndex defaults to -1. GetXFolderDocPagePairList never passes it.
        ''' </summary>
        Public Sub New(ByVal docIndex As Integer, ByVal pageIndex As Integer, ByVal PageNumber As Integer, Optional ByVal pageParentIndex As Integer = -1)
            m_DocIndex = docIndex
            m_PageIndex = pageIndex
            m_PageNumber = PageNumber
            m_PageParentIndex = pageParentIndex
        End Sub

        Public ReadOnly Property PageIndex() As Integer
            Get
                Return m_PageIndex
            End Get
        End Property

        Public ReadOnly Property PageNumber() As Integer
            Get
                Return m_PageNumber
            End Get
        End Property

        Public ReadOnly Property DocumentIndex() As Integer
            Get
                Return m_DocIndex
            End Get
        End Property

        Public ReadOnly Property PageParentIndex() As Integer
            Get
                Return m_PageParentIndex
            End Get
        End Property

    End Class


    ''' <summary>
    ''' Holds per-document and per-page comparison results. The count properties hold the values
    ''' from the last UpdateDocumentCounts or UpdatePageCounts call.
    ''' </summary>
    Public Class clsStatisticsData

        ''' <summary>
        ''' Classification status enumeration
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum eDocumentClassificationStatus
            ''' <summary>
            ''' Values start at 1, so a zero-initialised variable of these types matches no member.
            ''' The fields and locals that use them are set explicitly.
            ''' </summary>
            Correct = 1
            Incorrect = 2
            Rejected = 3
        End Enum

        ''' <summary>
        ''' Separation status enumeration
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum eDocumentSeparationStatus
            Correct = 1
            MissedSplit = 2
            AdditionalSplit = 3
        End Enum

        ''' <summary>
        ''' Page separation status enumeration
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum ePageSeparationStatus
            Correct = 1
            ''' <summary>
            ''' Used only for tooltip text. UpdateStatistics never stores it as a page's status, so
            ''' GetSeparatedPagesCount returns 0 for it.
            ''' </summary>
            PartOfAnIncorrectDocument = 2
            AdditionalSplit = 3
            MissedSplit = 4
        End Enum

        ''' <summary>
        ''' Public and also returned by GetDocumentsList. Changes made through either affect every
        ''' later query and count.
        ''' </summary>
        Public m_documentsList As New List(Of clsDocumentStatistics)

        Private m_TotalDocumentsCount As Integer = 0
        Private m_CorrectDocumentsCount As Integer = 0
        Private m_IncorrectDocumentsCount As Integer = 0
        Private m_AddSplitsDocCount As Integer = 0
        Private m_MissedSplitsDocCount As Integer = 0
        Private m_IncorrectClassificationCount As Integer = 0
        Private m_RejectedDocumentsCount As Integer = 0

        Private m_TotalPagesCount As Integer = 0
        Private m_CorrectPagesCount As Integer = 0
        Private m_AddSplitsPageCount As Integer = 0
        Private m_MissedSplitsPageCount As Integer = 0


#Region "Properties declaration"
        Public ReadOnly Property GetDocumentsList() As List(Of clsDocumentStatistics)
            Get
                Return m_documentsList
            End Get
        End Property

        ''' <summary>
        ''' Setters on these counts are overwritten by the next UpdateDocumentCounts or
        ''' UpdatePageCounts call.
        ''' </summary>
        Public Property TotalDocumentsCount() As Integer
            Get
                Return m_TotalDocumentsCount
            End Get
            Set(ByVal Value As Integer)
                m_TotalDocumentsCount = Value
            End Set
        End Property

        Public Property CorrectDocumentsCount() As Integer
            Get
                Return m_CorrectDocumentsCount
            End Get
            Set(ByVal Value As Integer)
                m_CorrectDocumentsCount = Value
            End Set
        End Property

        Public Property IncorrectDocumentsCount() As Integer
            Get
                Return m_IncorrectDocumentsCount
            End Get
            Set(ByVal Value As Integer)
                m_IncorrectDocumentsCount = Value
            End Set
        End Property

        Public Property AdditionalSplitsDocCount() As Integer
            Get
                Return m_AddSplitsDocCount
            End Get
            Set(ByVal Value As Integer)
                m_AddSplitsDocCount = Value
            End Set
        End Property

        Public Property MissedSplitsDocCount() As Integer
            Get
                Return m_MissedSplitsDocCount
            End Get
            Set(ByVal Value As Integer)
                m_MissedSplitsDocCount = Value
            End Set
        End Property

        Public Property IncorrectClassificationCount() As Integer
            Get
                Return m_IncorrectClassificationCount
            End Get
            Set(ByVal value As Integer)
                m_IncorrectClassificationCount = value
            End Set
        End Property

        Public Property RejectedDocumentsCount() As Integer
            Get
                Return m_RejectedDocumentsCount
            End Get
            Set(ByVal Value As Integer)
                m_RejectedDocumentsCount = Value
            End Set
        End Property

        Public Property TotalPagesCount() As Integer
            Get
                Return m_TotalPagesCount
            End Get
            Set(ByVal Value As Integer)
                m_TotalPagesCount = Value
            End Set
        End Property

        Public Property CorrectPagesCount() As Integer
            Get
                Return m_CorrectPagesCount
            End Get
            Set(ByVal Value As Integer)
                m_CorrectPagesCount = Value
            End Set
        End Property

        Public Property AdditionalSplitsPageCount() As Integer
            Get
                Return m_AddSplitsPageCount
            End Get
            Set(ByVal Value As Integer)
                m_AddSplitsPageCount = Value
            End Set
        End Property

        Public Property MissedSplitsPageCount() As Integer
            Get
                Return m_MissedSplitsPageCount
            End Get
            Set(ByVal Value As Integer)
                m_MissedSplitsPageCount = Value
            End Set
        End Property
#End Region

#Region "Document Methods"
        ''' <summary>
        ''' Add document to documents list
        ''' </summary>
        ''' <param name="resDocIndex">document index in result document</param>
        ''' <param name="classStatus">document classification status</param>
        ''' <remarks></remarks>
        Public Function AddDocument(ByVal resDocIndex As Integer, ByVal classStatus As eDocumentClassificationStatus) As clsDocumentStatistics
            ' No duplicate check. If an index is added twice, GetDocument returns the first entry.
            Dim doc As New clsDocumentStatistics(resDocIndex, classStatus)
            m_documentsList.Add(doc)
            Return doc
        End Function

        ''' <summary>
        ''' Get document from documents list
        ''' </summary>
        ''' <param name="documentIndex">the document index</param>
        ''' <returns>the document found or null</returns>
        ''' <remarks></remarks>
        Public Function GetDocument(ByVal documentIndex As Integer) As clsDocumentStatistics
            ' Returns Nothing when no entry has this result document index.
            Return m_documentsList.Find(Function(x As clsDocumentStatistics)
                                            Return x.ResDocumentIndex = documentIndex
                                        End Function)
        End Function

        ''' <summary>
        ''' Get a list of separated documents by separation status
        ''' </summary>
        ''' <param name="sepStatus">document separation status</param>
        ''' <returns>a list of separated documents</returns>
        ''' <remarks></remarks>
        Public Function GetSeparatedDocumentsList(ByVal sepStatus As eDocumentSeparationStatus) As List(Of clsDocumentStatistics)
            ' A document counted here may also be counted under IncorrectClassificationCount. The
            ' two counts overlap.
            Return m_documentsList.FindAll(Function(x As clsDocumentStatistics)
                                               Return (x.DocSeparationStatus = sepStatus) AndAlso (x.DocClassificationStatus <> eDocumentClassificationStatus.Rejected)
                                           End Function)
        End Function

        ''' <summary>
        ''' Get a list of correct documents (correct separation status + correct classification status)
        ''' </summary>
        ''' <returns>a list of correct documents</returns>
        ''' <remarks></remarks>
        Public Function GetCorrectDocumentsList() As List(Of clsDocumentStatistics)
            Return m_documentsList.FindAll(Function(x As clsDocumentStatistics)
                                               Return (x.DocSeparationStatus = eDocumentSeparationStatus.Correct) And (x.DocClassificationStatus = eDocumentClassificationStatus.Correct)
                                           End Function)

        End Function

        ''' <summary>
        ''' Get a list of documents with incorrect separation status
        ''' </summary>
        ''' <returns>a list of incorrect documents</returns>
        ''' <remarks></remarks>
        Public Function GetIncorrectDocumentsList() As List(Of clsDocumentStatistics)
            Return m_documentsList.FindAll(Function(x As clsDocumentStatistics)
                                               ' And binds tighter than Or: (separation error and
                                               ' not rejected) or class Incorrect. A document with
                                               ' correct separation but a wrong class is therefore
                                               ' incorrect too.
                                               Return ((x.DocSeparationStatus = eDocumentSeparationStatus.AdditionalSplit) Or (x.DocSeparationStatus = eDocumentSeparationStatus.MissedSplit)) And (x.DocClassificationStatus <> eDocumentClassificationStatus.Rejected) Or (x.DocClassificationStatus = eDocumentClassificationStatus.Incorrect)
                                           End Function)
        End Function

        ''' <summary>
        ''' Get a list of documents with specific classification status
        ''' </summary>
        ''' <param name="classStatus">document classification status</param>
        ''' <returns>a list of documents with specific classification</returns>
        ''' <remarks></remarks>
        Public Function GetClassificationDocsList(ByVal classStatus As eDocumentClassificationStatus) As List(Of clsDocumentStatistics)
            Return m_documentsList.FindAll(Function(x As clsDocumentStatistics)
                                                Return (x.DocClassificationStatus = classStatus)
                                            End Function)
        End Function

        ''' <summary>
        ''' Get the number of separated documents by separation status
        ''' </summary>
        ''' <param name="sepStatus">document separation status</param>
        ''' <returns>the number of separated documents</returns>
        ''' <remarks></remarks>
        Public Function GetSeparatedDocsCount(ByVal sepStatus As eDocumentSeparationStatus) As Integer
            Return GetSeparatedDocumentsList(sepStatus).Count
        End Function

        ''' <summary>
        ''' Get the number of correct documents (correct separation status + correct classification status)
        ''' </summary>
        ''' <returns>the number of correct documents</returns>
        ''' <remarks></remarks>
        Public Function GetCorrectDocumentsCount() As Integer
            Return GetCorrectDocumentsList().Count
        End Function

        ''' <summary>
        ''' Get the number of documents with incorrect separation status
        ''' </summary>
        ''' <returns>the number of incorrect documents</returns>
        ''' <remarks></remarks>
        Public Function GetIncorrectDocumentsCount() As Integer
            Return GetIncorrectDocumentsList().Count
        End Function

        ''' <summary>
        ''' Get the number of documents with specific classification status
        ''' </summary>
        ''' <param name="classStatus">document classification status</param>
        ''' <returns>the number of documents with specific classification</returns>
        ''' <remarks></remarks>
        Public Function GetClassificationDocsCount(ByVal classStatus As eDocumentClassificationStatus) As Integer
            Return GetClassificationDocsList(classStatus).Count
        End Function
#End Region

#Region "Page Methods"
        ''' <summary>
        ''' Get a list with all the pages from all the documents
        ''' </summary>
        ''' <returns>a list with all the pages</returns>
        ''' <remarks></remarks>
        Public Function GetPagesList() As List(Of clsDocumentStatistics.clsPageStatistics)
            Dim pagesList As New List(Of clsDocumentStatistics.clsPageStatistics)
            m_documentsList.ForEach(Sub(doc)
                                        ' FindAll is used only for its side effect. The predicate
                                        ' appends each page to pagesList and returns True, and the
                                        ' list FindAll returns is discarded. Order is by document,
                                        ' then by page within the document.
                                        doc.DocumentPageList.FindAll(Function(x)
                                                                         Return AddSpecificPageToList(x, pagesList)
                                                                     End Function)
                                    End Sub)
            Return pagesList
        End Function

        ''' <summary>
        ''' Get a list of pages that have a specific separation status
        ''' </summary>
        ''' <param name="sepStatus">page separation status</param>
        ''' <returns>a list of pages</returns>
        ''' <remarks></remarks>
        Public Function GetSeparatedPagesList(ByVal sepStatus As ePageSeparationStatus) As List(Of clsDocumentStatistics.clsPageStatistics)
            Dim pageList As New List(Of clsDocumentStatistics.clsPageStatistics)
            m_documentsList.ForEach(Sub(doc)
                                        ' Same pattern: matching pages are appended to pageList
                                        ' and the FindAll result is discarded.
                                        doc.DocumentPageList.FindAll(Function(x)
                                                                         Return AddPageToListBySepStatus(x, pageList, sepStatus)
                                                                     End Function)
                                    End Sub)
            Return pageList
        End Function

        ''' <summary>
        ''' Add page to a list of pages if the page has a specific separation status
        ''' </summary>
        ''' <param name="x">the page</param>
        ''' <param name="pageList">the list of pages</param>
        ''' <param name="sepStatus">the page separation status </param>
        ''' <returns>true/false depending if the page was added to the list or not</returns>
        ''' <remarks></remarks>
        Private Function AddPageToListBySepStatus(ByVal x As clsDocumentStatistics.clsPageStatistics, ByRef pageList As List(Of clsDocumentStatistics.clsPageStatistics), ByVal sepStatus As ePageSeparationStatus) As Boolean
            If x.PageSeparationStatus = sepStatus Then
                Return AddSpecificPageToList(x, pageList)
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Add page to a list of pages
        ''' </summary>
        ''' <param name="x">the page</param>
        ''' <param name="pageList">the list of pages</param>
        ''' <returns>always true</returns>
        ''' <remarks></remarks>
        Private Function AddSpecificPageToList(ByVal x As clsDocumentStatistics.clsPageStatistics, ByRef pageList As List(Of clsDocumentStatistics.clsPageStatistics)) As Boolean
            ' Always True, so a True from AddPageToListBySepStatus means the page was added.
            pageList.Add(x)
            Return True
        End Function

        ''' <summary>
        ''' Get the number of pages that have a specific separation status
        ''' </summary>
        ''' <param name="sepStatus">page separation status</param>
        ''' <returns>the number of pages</returns>
        ''' <remarks></remarks>
        Public Function GetSeparatedPagesCount(ByVal sepStatus As ePageSeparationStatus) As Integer
            Return GetSeparatedPagesList(sepStatus).Count
        End Function
#End Region

        ''' <summary>
        ''' Update the counts for documents
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub UpdateDocumentCounts()
            m_CorrectDocumentsCount = GetCorrectDocumentsCount()
            m_IncorrectDocumentsCount = GetIncorrectDocumentsCount()
            m_AddSplitsDocCount = GetSeparatedDocsCount(eDocumentSeparationStatus.AdditionalSplit)
            m_MissedSplitsDocCount = GetSeparatedDocsCount(eDocumentSeparationStatus.MissedSplit)
            m_IncorrectClassificationCount = GetClassificationDocsCount(eDocumentClassificationStatus.Incorrect)
            m_RejectedDocumentsCount = GetClassificationDocsCount(eDocumentClassificationStatus.Rejected)
            ' Correct, incorrect and rejected are disjoint and together cover every entry.
            ' Rejected entries never get a separation status, so this total equals the number of
            ' documents. It must be computed after the three counts above.
            m_TotalDocumentsCount = m_CorrectDocumentsCount + m_IncorrectDocumentsCount + m_RejectedDocumentsCount
        End Sub

        ''' <summary>
        ''' Update the counts for pages
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub UpdatePageCounts()
            m_CorrectPagesCount = GetSeparatedPagesCount(ePageSeparationStatus.Correct)
            m_AddSplitsPageCount = GetSeparatedPagesCount(ePageSeparationStatus.AdditionalSplit)
            m_MissedSplitsPageCount = GetSeparatedPagesCount(ePageSeparationStatus.MissedSplit)
            ' Stored page statuses are only Correct, AdditionalSplit or MissedSplit, so this sum
            ' covers every recorded page.
            m_TotalPagesCount = m_CorrectPagesCount + m_AddSplitsPageCount + m_MissedSplitsPageCount
        End Sub

        ''' <summary>
        ''' Class representing the statistics for a document
        ''' </summary>
        ''' <remarks></remarks>
        Public Class clsDocumentStatistics

            ''' <summary>
            ''' The key is the result document's index in the result folder.
            ''' </summary>
            Private m_resDocIndex As Integer
            ''' <summary>
            ''' Fixed at construction from the document's first page.
            ''' </summary>
            Private m_classStatus As eDocumentClassificationStatus = eDocumentClassificationStatus.Correct
            ''' <summary>
            ''' Stays Correct unless UpdateStatistics sets it on the document's first page.
            ''' </summary>
            Private m_docSeparationStatus As eDocumentSeparationStatus = eDocumentSeparationStatus.Correct
            Private m_pagesList As New List(Of clsPageStatistics)


            Public Sub New(ByVal resDocIndex As Integer, ByVal classStatus As eDocumentClassificationStatus)
                m_resDocIndex = resDocIndex
                m_classStatus = classStatus
            End Sub

            Public ReadOnly Property ResDocumentIndex() As Integer
                Get
                    Return m_resDocIndex
                End Get
            End Property

            Public ReadOnly Property DocClassificationStatus() As eDocumentClassificationStatus
                Get
                    Return m_classStatus
                End Get
            End Property

            Public Property DocSeparationStatus() As eDocumentSeparationStatus
                Get
                    Return m_docSeparationStatus
                End Get
                Set(ByVal value As eDocumentSeparationStatus)
                    m_docSeparationStatus = value
                End Set
            End Property

            Public ReadOnly Property DocumentPageList() As List(Of clsPageStatistics)
                Get
                    Return m_pagesList
                End Get
            End Property

            ''' <summary>
            ''' Both classification and separation must be Correct.
            ''' </summary>
            Public ReadOnly Property DocumentCorrect() As Boolean
                Get
                    Return (m_classStatus = eDocumentClassificationStatus.Correct) AndAlso m_docSeparationStatus = eDocumentSeparationStatus.Correct
                End Get
            End Property

            ''' <summary>
            ''' Class representing the statistics for a page
            ''' </summary>
            ''' <remarks></remarks>
            Public Class clsPageStatistics

                ''' <summary>
                ''' Indexes here are positions in the result and golden folders. FillBenchmarkPages
                ''' uses them to look documents up again, so they must match the folders passed
                ''' there.
                ''' </summary>
                Private m_resDocIndex As Integer
                Private m_goldenDocIndex As Integer
                Private m_resPageIndex As Integer
                Private m_goldenPageIndex As Integer
                Private m_pageNr As Integer
                Private m_pageSeparationStatus As ePageSeparationStatus = ePageSeparationStatus.Correct
                Private m_errorDescription As String = String.Empty


                Public Sub New(ByVal resDocIndex As Integer, ByVal goldenDocIndex As Integer, ByVal resPageIndex As Integer, ByVal goldenPageIndex As Integer, ByVal pageNr As Integer, ByVal sepStatus As ePageSeparationStatus, ByVal errorDescription As String)
                    m_resDocIndex = resDocIndex
                    m_goldenDocIndex = goldenDocIndex
                    m_resPageIndex = resPageIndex
                    m_goldenPageIndex = goldenPageIndex
                    m_pageNr = pageNr
                    m_pageSeparationStatus = sepStatus
                    m_errorDescription = errorDescription
                End Sub


                ''' <summary>
                ''' Get the document index in results
                ''' </summary>
                ''' <returns>the document index in results</returns>
                ''' <remarks></remarks>
                Public ReadOnly Property ResultDocIndex() As Integer
                    Get
                        Return m_resDocIndex
                    End Get
                End Property

                ''' <summary>
                ''' Get the document index in golden
                ''' </summary>
                ''' <returns>the document index in golden</returns>
                ''' <remarks></remarks>
                Public ReadOnly Property GoldenDocIndex() As Integer
                    Get
                        Return m_goldenDocIndex
                    End Get
                End Property

                ''' <summary>
                ''' Get the page index in results
                ''' </summary>
                ''' <returns>the page index in results</returns>
                ''' <remarks></remarks>
                Public ReadOnly Property ResPageIndex() As Integer
                    Get
                        Return m_resPageIndex
                    End Get
                End Property

                ''' <summary>
                ''' Get the page index in golden
                ''' </summary>
                ''' <returns>the page index in golden</returns>
                ''' <remarks></remarks>
                Public ReadOnly Property GoldenPageIndex() As Integer
                    Get
                        Return m_goldenPageIndex
                    End Get
                End Property

                ''' <summary>
                ''' Get the page number
                ''' </summary>
                ''' <returns>the page number</returns>
                ''' <remarks></remarks>
                Public ReadOnly Property PageNumber() As Integer
                    Get
                        Return m_pageNr
                    End Get
                End Property

                ''' <summary>
                ''' Get the page separation status
                ''' </summary>
                ''' <returns>the page separation status</returns>
                ''' <remarks></remarks>
                Public ReadOnly Property PageSeparationStatus() As ePageSeparationStatus
                    Get
                        Return m_pageSeparationStatus
                    End Get
                End Property

                ''' <summary>
                ''' Get the page error description
                ''' </summary>
                ''' <returns>the page error description</returns>
                ''' <remarks></remarks>
                Public ReadOnly Property ErrorDescription() As String
                    Get
                        Return m_errorDescription
                    End Get
                End Property
            End Class

            ''' <summary>
            ''' No duplicate check. GetPage returns the first page with a given result page index.
            ''' </summary>
            Public Sub AddPage(ByVal resDocIndex As Integer, ByVal goldenDocIndex As Integer, ByVal resPageIndex As Integer, ByVal goldenPageIndex As Integer, ByVal pageNr As Integer, ByVal sepStatus As ePageSeparationStatus, ByVal errorDescription As String)
                Dim pg As New clsPageStatistics(resDocIndex, goldenDocIndex, resPageIndex, goldenPageIndex, pageNr, sepStatus, errorDescription)
                m_pagesList.Add(pg)
            End Sub

            ''' <summary>
            ''' The key is the page index within this result document. Returns Nothing when absent.
            ''' </summary>
            Public Function GetPage(ByVal pageIndex As Integer) As clsPageStatistics
                Return m_pagesList.Find(Function(x As clsPageStatistics)
                                            Return (x.ResPageIndex = pageIndex)
                                        End Function)
            End Function

            End Class
    End Class

    'resource manager to be used in the whole class
    Private m_oResMgr As Resources.ResourceManager = New Resources.ResourceManager("Galtarix.ProjectBuilder.clsBenchmarkSeparation_lng", GetType(clsBenchmarkSeparation).Module.Assembly)
    ''' <summary>
    ''' Nothing after the default constructor. Separate then returns Nothing, while ClassifyDocument
    ''' and GetPageClass with a class ID above 0 dereference it.
    ''' </summary>
    Private m_oProject As CscProject
    ''' <summary>
    ''' One instance per benchmark object, shared by all runs on it.
    ''' </summary>
    Private m_clsStatisticsData As New clsStatisticsData

    ' Progress bar
    Public Event UpdateProgressBar(ByVal pos As Integer)
    Public Event IncrementProgressBar()
    ''' <summary>
    ''' parentPageIndex is ByRef, so a handler can write back a value the caller carries into the
    ''' next raise.
    ''' </summary>
    Public Event RefreshResultGrid(ByVal pageNr As Integer, ByVal resXDoc As CscXDocument, ByVal goldenXDoc As CscXDocument, ByVal resDocIndex As Integer, ByVal resPageIndex As Integer, ByVal goldenDocIndex As Integer, ByVal goldenPageIndex As Integer, ByRef parentPageIndex As Integer)
    Public Event RefreshStatisticsGrids()
    Public Event ProcessFinished()

    ''' <summary>Default constructor</summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub

    ''' <summary>Constructor</summary>
    ''' <param name="project">the project</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal project As CscProject)
        m_oProject = project
    End Sub

    ''' <summary>
    ''' Process results
    ''' </summary>
    ''' <param name="oResultXFolder">result folder</param>
    ''' <param name="oGoldenXFolder">golden folder</param>
    ''' <remarks></remarks>
    Public Sub ProcessBenchmark(ByVal oResultXFolder As CscXFolder, ByVal oGoldenXFolder As CscXFolder)
        ' Nothing to compare unless both folders exist and hold at least one document; in that
        ' case ProcessFinished is not raised.
        If oResultXFolder Is Nothing Or oGoldenXFolder Is Nothing Then
            Exit Sub
        End If
        If oResultXFolder.DocInfos.Count = 0 Or oGoldenXFolder.DocInfos.Count = 0 Then
            Exit Sub
        End If

        ' Running 1-based page number across all result documents. Result page N is paired with
        ' golden page N, so both folders must hold the same pages in the same order.
        Dim goldenPageNr As Integer = 1
        Dim pgPair As clsDocumentPagePair
        Dim pagePairs As List(Of clsDocumentPagePair)
        Dim resultIdx, percentage, pageNr As Integer
        Dim totalPageNumber As Integer = 0

        pagePairs = GetXFolderDocPagePairList(oGoldenXFolder)
        pgPair = Nothing

        For resultIdx = 0 To oResultXFolder.DocInfos.Count - 1
            ' Covers 90 to 100 percent, after ClassifyDocuments' 20 to 90. The Double is rounded
            ' on assignment: resultIdx 1 of 4 gives 90 + 2.5, which rounds to 92.
            percentage = 90 + ((10 * resultIdx) / oResultXFolder.DocInfos.Count)
            RaiseEvent UpdateProgressBar(percentage)

            For pageNr = 0 To oResultXFolder.DocInfos(resultIdx).XDocument.CDoc.Pages.Count - 1
                pgPair = pagePairs.Find(Function(x)
                                            Return x.PageNumber = goldenPageNr
                                        End Function)

                ' A result page with no golden page of the same number gets no statistics and no
                ' grid row. This happens when the result folder has more pages than the golden
                ' one.
                If pgPair IsNot Nothing Then
                    'Separation update statistics :
                    UpdateStatistics(oResultXFolder.DocInfos(resultIdx).XDocument, oGoldenXFolder.DocInfos(pgPair.DocumentIndex).XDocument, resultIdx, pageNr, pgPair.DocumentIndex, pgPair.PageIndex, goldenPageNr)
                    ' Statistics for this page are recorded before the event is raised, so a
                    ' handler can already read this page through IsDocumentCorrect and
                    ' GetErrorDescription.
                    RaiseEvent RefreshResultGrid(goldenPageNr, oResultXFolder.DocInfos(resultIdx).XDocument, oGoldenXFolder.DocInfos(pgPair.DocumentIndex).XDocument, resultIdx, pageNr, pgPair.DocumentIndex, pgPair.PageIndex, totalPageNumber)
                End If

                ' Counts and statistics grids refresh on the first page and every 20th page, not
                ' on every page.
                If goldenPageNr = 1 OrElse goldenPageNr Mod 20 = 0 Then
                    UpdateData()
                End If

                goldenPageNr = goldenPageNr + 1
            Next
        Next
        ' Final refresh, so pages after the last multiple of 20 are counted.
        UpdateData()

        RaiseEvent ProcessFinished()
    End Sub

    ''' <summary>Update statistics data</summary>
    ''' <remarks></remarks>
    Private Sub UpdateData()
        UpdateStatisticsCounts()
        RaiseEvent RefreshStatisticsGrids()
    End Sub

    ''' <summary>
    ''' Fill results grid by pages
    ''' </summary>
    ''' <param name="pagesList">list of pages</param>
    ''' <param name="oResultXFolder">result folder</param>
    ''' <param name="oGoldenXFolder">golden folder</param>
    ''' <remarks></remarks>
    Public Sub FillBenchmarkPages(ByVal pagesList As List(Of clsStatisticsData.clsDocumentStatistics.clsPageStatistics), ByVal oResultXFolder As CscXFolder, ByVal oGoldenXFolder As CscXFolder)
        ' Passed ByRef on every raise, so a value set by the handler carries over to the next
        ' page.
        Dim parentPageIdx As Integer = 0

        For Each pg As clsStatisticsData.clsDocumentStatistics.clsPageStatistics In pagesList
            ' One progress step per page.
            RaiseEvent IncrementProgressBar()
            'from RefreshGrid function :
            RaiseEvent RefreshResultGrid(pg.PageNumber, oResultXFolder.DocInfos(pg.ResultDocIndex).XDocument, oGoldenXFolder.DocInfos(pg.GoldenDocIndex).XDocument, pg.ResultDocIndex, pg.ResPageIndex, pg.GoldenDocIndex, pg.GoldenPageIndex, parentPageIdx)
        Next

        RaiseEvent ProcessFinished()
    End Sub

    ''' <summary>Fill results grid by documents</summary>
    ''' <param name="docsList">list of documents</param>
    ''' <param name="oResultXFolder">result folder</param>
    ''' <param name="oGoldenXFolder">golden folder</param>
    ''' <remarks></remarks>
    Public Sub FillBenchmarkDocuments(ByVal docsList As List(Of clsStatisticsData.clsDocumentStatistics), ByVal oResultXFolder As CscXFolder, ByVal oGoldenXFolder As CscXFolder)
        ' Carried ByRef across all rows of all documents, as in FillBenchmarkPages.
        Dim parentPageIdx As Integer = 0

        For Each doc As clsStatisticsData.clsDocumentStatistics In docsList
            ' One progress step per document, not per page.
            RaiseEvent IncrementProgressBar()

            ' The result document is taken from the document entry; the golden document is taken
            ' from each page.
            For Each pg As clsStatisticsData.clsDocumentStatistics.clsPageStatistics In doc.DocumentPageList
                'from RefreshGrid function :
                RaiseEvent RefreshResultGrid(pg.PageNumber, oResultXFolder.DocInfos(doc.ResDocumentIndex).XDocument, oGoldenXFolder.DocInfos(pg.GoldenDocIndex).XDocument, doc.ResDocumentIndex, pg.ResPageIndex, pg.GoldenDocIndex, pg.GoldenPageIndex, parentPageIdx)
            Next

        Next

        RaiseEvent ProcessFinished()
    End Sub

    ''' <summary>
    ''' Merge all pages into one document
    ''' </summary>
    ''' <param name="srcFolder">source folder</param>
    ''' <returns>the working document</returns>
    ''' <remarks></remarks>
    Public Function MergeAll(ByVal srcFolder As CscXFolder) As CscXDocument
        ' having more the 1 level of folders is not allowed for the benchmark project
        If srcFolder.Folders.Count > 0 Then
            ' Only a flat folder is accepted; any subfolder aborts the merge.
            Throw New Exception(m_oResMgr.GetString("EXCEPTION_Folders"))
        End If

        Dim workingDoc As CscXDocument = New CscXDocument

        ' get a list with document infos
        Dim docInfoList As List(Of CscXDocInfo) = GetDocInfoList(srcFolder)

        ' copy the pages from all docs into one single document
        For Each docInfo As CscXDocInfo In docInfoList
            ' Inserting at the current page count appends, so pages keep folder order.
            ' GetDocInfoList has already skipped Nothing entries.
            workingDoc.InsertPages(docInfo.XDocument, workingDoc.CDoc.Pages.Count, 0, docInfo.PageCount)
        Next

        Return workingDoc

    End Function

    ''' <summary>
    ''' Trigger page separation
    ''' </summary>
    ''' <param name="docToSeparate">the doument to separate</param>
    ''' <returns>a folder with documents</returns>
    ''' <remarks></remarks>
    Public Function Separate(ByVal docToSeparate As CscXDocument) As CscXFolder
        ' Without a project nothing is separated and the caller gets Nothing.
        If m_oProject Is Nothing Then
            Return Nothing
        End If

        Dim xdoc As Galtarix.Cascade.Project.CscXDocument = docToSeparate
        ' separate the pages
        Try
            ' Sets SplitPage flags on the pages; SeparateDocuments relies on them.
            m_oProject.SeparatePages(xdoc)
        Catch ex As Exception
            Throw ex
        End Try


        ' unload the images
        xdoc.CDoc.UnloadImages()
        ' create a folder with the documents/pages
        Return SeparateDocuments(xdoc)
    End Function

    ''' <summary>
    ''' Classify documents
    ''' </summary>
    ''' <param name="oXFolder">folder</param>
    ''' <remarks></remarks>
    Public Sub ClassifyDocuments(ByVal oXFolder As CscXFolder)
        For i As Integer = 0 To oXFolder.DocInfos.Count - 1
            ' Covers 20 to 90 percent. Example: i 1 of 4 gives 20 + 17.5, which rounds to 38 on
            ' assignment to Integer.
            Dim percentage As Integer = 20 + ((70 * i) / oXFolder.DocInfos.Count)
            RaiseEvent UpdateProgressBar(percentage)
            ClassifyDocument(oXFolder.DocInfos.Item(i).XDocument)
            oXFolder.DocInfos.Item(i).XDocument.CDoc.UnloadImages()
        Next
    End Sub


    ''' <summary>
    ''' Get the list of CscXDocument - page number pairs from a folder
    ''' </summary>
    ''' <param name="XFolder">the folder</param>
    ''' <returns>the list with document pages pair</returns>
    ''' <remarks></remarks>
    Public Function GetXFolderDocPagePairList(ByVal XFolder As CscXFolder) As List(Of clsDocumentPagePair)
        Dim docDocPageNrPairList As New List(Of clsDocumentPagePair)
        Dim pageCount As Integer = 1    'Page Count is starting from the value 1
        Dim docIndex As Integer
        Dim pageIndex As Integer

        For docIndex = 0 To XFolder.DocInfos.Count - 1
            For pageIndex = 0 To XFolder.DocInfos(docIndex).PageCount - 1
                ' Example: documents of 2 and 3 pages give running numbers 1-2 for document 0 and
                ' 3-5 for document 1, with page indexes 0-2.
                docDocPageNrPairList.Add(New clsDocumentPagePair(docIndex, pageIndex, pageCount))
                pageCount = pageCount + 1
            Next
        Next
        Return docDocPageNrPairList
    End Function


    ''' <summary>
    ''' Update statistics
    ''' </summary>
    ''' <param name="resXDoc">result XDocument</param>
    ''' <param name="goldXDoc">golden XDocument</param>
    ''' <param name="resDocIndex">document index in results</param>
    ''' <param name="resPageIndex">page index in results</param>
    ''' <param name="goldenDocIndex">document index in golden</param>
    ''' <param name="goldenPageIndex">page index in golden</param>
    ''' <param name="pageNr">page number</param>
    ''' <remarks></remarks>
    Public Sub UpdateStatistics(ByVal resXDoc As CscXDocument, ByVal goldXDoc As CscXDocument, ByVal resDocIndex As Integer, ByVal resPageIndex As Integer, ByVal goldenDocIndex As Integer, ByVal goldenPageIndex As Integer, ByVal pageNr As Integer)
        Dim resDocClass As String = String.Empty
        Dim goldenDocClass As String = String.Empty
        Dim docClassStatus As clsStatisticsData.eDocumentClassificationStatus = clsStatisticsData.eDocumentClassificationStatus.Correct
        Dim docSeparationStatus As clsStatisticsData.eDocumentSeparationStatus = clsStatisticsData.eDocumentSeparationStatus.Correct
        Dim pageSeparationStatus As clsStatisticsData.ePageSeparationStatus = clsStatisticsData.ePageSeparationStatus.Correct
        Dim docPageSepStatus As clsStatisticsData.ePageSeparationStatus = clsStatisticsData.ePageSeparationStatus.Correct
        Dim m_errorDescription As String = String.Empty


        ' Pages are grouped by result document index. Entries accumulate across calls and nothing
        ' here clears them, so a second run on the same instance appends to the first run's
        ' documents.
        Dim docStats As clsStatisticsData.clsDocumentStatistics = m_clsStatisticsData.GetDocument(resDocIndex)

        If docStats Is Nothing Then
            ' An empty extraction class on the result document counts as Rejected, whatever the
            ' golden class is.
            If resXDoc.ExtractionClass <> String.Empty Then
                ' Class names compare case-insensitively. A non-empty result class against an
                ' empty golden class is Incorrect.
                If String.Compare(resXDoc.ExtractionClass, goldXDoc.ExtractionClass, True) <> 0 Then
                    docClassStatus = clsStatisticsData.eDocumentClassificationStatus.Incorrect
                End If
            Else
                docClassStatus = clsStatisticsData.eDocumentClassificationStatus.Rejected
            End If
            docStats = m_clsStatisticsData.AddDocument(resDocIndex, docClassStatus)
        End If

        ' Document-level checks run only on a result document's first page. Pages are visited in
        ' order, so this is the call that created docStats and the local docClassStatus matches
        ' the stored one. Rejected documents never get a separation error.
        If (resPageIndex = 0) AndAlso (docClassStatus <> clsStatisticsData.eDocumentClassificationStatus.Rejected) Then
            ' The result document starts inside a golden document (goldenPageIndex > 0), or both
            ' start together but the golden one is longer. Either way the splitter cut too early.
            ' Example: golden [A: pages 1-3][B: 4-5] and result [1-2][3-5]. Both result documents
            ' are AdditionalSplit.
            If ((goldenPageIndex = 0) AndAlso (goldXDoc.CDoc.Pages.Count > resXDoc.CDoc.Pages.Count)) Or (goldenPageIndex > 0) Then
                docStats.DocSeparationStatus = clsStatisticsData.eDocumentSeparationStatus.AdditionalSplit
                docSeparationStatus = clsStatisticsData.eDocumentSeparationStatus.AdditionalSplit
            End If
        End If

        If (resPageIndex = 0) AndAlso (goldenPageIndex = 0) Then
            ' Both start together but the result document is longer, so it swallowed the start of
            ' the next golden document. Example: golden [1-2][3-4] and result [1-4].
            If (goldXDoc.CDoc.Pages.Count < resXDoc.CDoc.Pages.Count) AndAlso (docClassStatus <> clsStatisticsData.eDocumentClassificationStatus.Rejected) Then
                docStats.DocSeparationStatus = clsStatisticsData.eDocumentSeparationStatus.MissedSplit
                docSeparationStatus = clsStatisticsData.eDocumentSeparationStatus.MissedSplit
            End If
        End If

        'update page separation status : 
        If (resPageIndex = 0 AndAlso goldenPageIndex > 0) Then
            ' A result document starts on a page that is not the first of its golden document. In
            ' the example above this is page 3.
            pageSeparationStatus = clsStatisticsData.ePageSeparationStatus.AdditionalSplit
            docPageSepStatus = pageSeparationStatus


        ElseIf (resPageIndex > 0 AndAlso goldenPageIndex = 0) Then
            ' A golden document starts inside a result document. In the example above this is page
            ' 4, result page 1 of the second document.
            pageSeparationStatus = clsStatisticsData.ePageSeparationStatus.MissedSplit
            docPageSepStatus = pageSeparationStatus

        ElseIf (resPageIndex > 0 AndAlso goldenPageIndex > 0) Then
            'page sep status should be correct :
            If Not docStats.DocumentCorrect Then
                ' The stored page status stays Correct. Only the tooltip status marks the page as
                ' belonging to a document whose separation or classification is wrong.
                pageSeparationStatus = clsStatisticsData.ePageSeparationStatus.Correct
                docPageSepStatus = clsStatisticsData.ePageSeparationStatus.PartOfAnIncorrectDocument
            End If

        ElseIf (resPageIndex = 0 AndAlso goldenPageIndex = 0) Then
            pageSeparationStatus = clsStatisticsData.ePageSeparationStatus.Correct
            docPageSepStatus = pageSeparationStatus
        End If

        ' Built from the local statuses. For pages after the first, docClassStatus and
        ' docSeparationStatus are still at their Correct defaults, so only the page part of the
        ' tooltip applies.
        m_errorDescription = GetTooltipDescription(docClassStatus, docSeparationStatus, docPageSepStatus)

        'add the page stats to document
        docStats.AddPage(resDocIndex, goldenDocIndex, resPageIndex, goldenPageIndex, pageNr, pageSeparationStatus, m_errorDescription)
    End Sub

    ''' <summary>
    ''' Update statistics counts
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateStatisticsCounts()
        m_clsStatisticsData.UpdateDocumentCounts()
        m_clsStatisticsData.UpdatePageCounts()
    End Sub

    ''' <summary>
    ''' Get the page class
    ''' </summary>
    ''' <param name="xDoc">the document</param>
    ''' <param name="PageIndex">the page index</param>
    ''' <returns>the class name for a page index</returns>
    ''' <remarks></remarks>
    Public Function GetPageClass(ByVal xDoc As CscXDocument, ByVal PageIndex As Integer) As String
        Dim PageClass As String

        ' Falls back to the localised "unclassified" text when there is neither a page class
        ' string nor a positive class ID.
        PageClass = m_oResMgr.GetString("CLASS_unclassified")
        If (xDoc.CDoc.Pages.Item(PageIndex).PageClassificationResult IsNot Nothing) AndAlso (xDoc.CDoc.Pages.Item(PageIndex).PageClassificationResult <> String.Empty) Then
            PageClass = xDoc.CDoc.Pages.Item(PageIndex).PageClassificationResult
        Else
            ' 0 means no class found, including when GetClassID caught an exception.
            Dim ClassID As Integer = GetClassID(PageIndex, xDoc)
            If (ClassID > 0) Then
                PageClass = m_oProject.ClassByID(ClassID).Name
            End If
        End If

        Return PageClass
    End Function

    ''' <summary>
    ''' Classify a document
    ''' </summary>
    ''' <param name="docToClassifiy">the document to classify</param>
    ''' <remarks></remarks>
    Public Sub ClassifyDocument(ByVal docToClassifiy As CscXDocument)
        m_oProject.ClassifyXDoc(docToClassifiy)
    End Sub

    ''' <summary>
    ''' Create a description for tooltip based on statuses
    ''' </summary>
    ''' <param name="docClassStatus">document classification status</param>
    ''' <param name="docSeparationStatus">document separation status</param>
    ''' <param name="pageSeparationStatus">page separation status</param>
    ''' <returns>the description for the tooltip based on statuses</returns>
    ''' <remarks></remarks>
    Private Function GetTooltipDescription(ByVal docClassStatus As clsStatisticsData.eDocumentClassificationStatus, ByVal docSeparationStatus As clsStatisticsData.eDocumentSeparationStatus, ByVal pageSeparationStatus As clsStatisticsData.ePageSeparationStatus) As String
        ' Empty when every status is Correct.
        Dim strTooltip As String = String.Empty

        If docClassStatus = clsStatisticsData.eDocumentClassificationStatus.Incorrect Then
            strTooltip = m_oResMgr.GetString("ClassErrorIncorrect")
        ElseIf docClassStatus = clsStatisticsData.eDocumentClassificationStatus.Rejected Then
            strTooltip = m_oResMgr.GetString("ClassErrorRejected")
        End If

        ' A line break is added only between two non-empty parts.
        If ((docSeparationStatus <> clsStatisticsData.eDocumentSeparationStatus.Correct) And (strTooltip.Length > 0)) Then
            strTooltip = strTooltip + vbCrLf
        End If

        If docSeparationStatus = clsStatisticsData.eDocumentSeparationStatus.AdditionalSplit Then
            strTooltip = strTooltip + m_oResMgr.GetString("DocSepErrorAdditionalSplit")
        ElseIf docSeparationStatus = clsStatisticsData.eDocumentSeparationStatus.MissedSplit Then
            strTooltip = strTooltip + m_oResMgr.GetString("DocSepErrorMissedSplit")
        End If

        If ((pageSeparationStatus <> clsStatisticsData.ePageSeparationStatus.Correct) And (strTooltip.Length > 0)) Then
            strTooltip = strTooltip + vbCrLf
        End If

        If pageSeparationStatus = clsStatisticsData.ePageSeparationStatus.AdditionalSplit Then
            strTooltip = strTooltip + m_oResMgr.GetString("PageSepErrorAdditionalSplit")
        ElseIf pageSeparationStatus = clsStatisticsData.ePageSeparationStatus.MissedSplit Then
            strTooltip = strTooltip + m_oResMgr.GetString("PageSepErrorMissedSplit")
        ElseIf pageSeparationStatus = clsStatisticsData.ePageSeparationStatus.PartOfAnIncorrectDocument Then
            strTooltip = strTooltip + m_oResMgr.GetString("PageSepErrorPartOfIncorrectDoc")
        End If

        Return strTooltip
    End Function

    ''' <summary>
    ''' Get the classId for the specific page
    ''' </summary>
    ''' <param name="PageNr">the page number in list </param>
    ''' <param name="m_oXDoc">working document  (result or golden)</param>
    ''' <returns>classId </returns>
    ''' <remarks></remarks>
    Private Function GetClassID(ByVal PageNr As Integer, ByVal m_oXDoc As CscXDocument) As Integer
        Try
            ' Checks the CDoc page result first, then the XDocument page result when
            ' representations exist. Only the first final class ID is used.
            If Not m_oXDoc.CDoc.Pages.Item(PageNr).ClassificationResult Is Nothing AndAlso _
                m_oXDoc.CDoc.Pages.Item(PageNr).ClassificationResult.FinalClassId(0) > 0 Then
                GetClassID = m_oXDoc.CDoc.Pages.Item(PageNr).ClassificationResult.FinalClassId(0)
            Else
                If m_oXDoc.Representations.Count > 0 AndAlso Not m_oXDoc.Pages.Item(PageNr).ClassificationResult Is Nothing Then
                    GetClassID = m_oXDoc.Pages.Item(PageNr).ClassificationResult.FinalClassId(0)
                Else
                    GetClassID = 0
                End If
            End If
        Catch ex As Exception
            ' Any failure reading the results counts as unclassified.
            GetClassID = 0
        End Try
    End Function

    ''' <summary>
    ''' Create a list of CscXDocInfo for a folder
    ''' </summary>
    ''' <param name="oXFolder">the folder</param>
    ''' <returns>the list of CscXDocInfo</returns>
    ''' <remarks></remarks>
    Private Function GetDocInfoList(ByVal oXFolder As CscXFolder) As List(Of CscXDocInfo)
        Dim oDocInfoList As New List(Of CscXDocInfo)
        For i As Integer = 0 To oXFolder.DocInfos.Count - 1
            Dim oDocInfo As CscXDocInfo = oXFolder.DocInfos.Item(i)
            ' Nothing entries are skipped, so list positions can differ from DocInfos indexes.
            If oDocInfo IsNot Nothing Then
                oDocInfoList.Add(oDocInfo)
            End If
        Next
        Return oDocInfoList
    End Function

    ''' <summary>
    ''' Create a folder with the newly created documents
    ''' </summary>
    ''' <param name="xDoc">the working document</param>
    ''' <returns>folder with documents</returns>
    ''' <remarks></remarks>
    Private Function SeparateDocuments(ByVal xDoc As CscXDocument) As CscXFolder
        Dim seperatedFolder As New CscXFolder
        Dim numbers As New List(Of Integer)

        ' A page with SplitPage set starts a new document. Pages are grouped into consecutive
        ' runs. Example: five pages with SplitPage on 0 and 3 give [0,1,2] and [3,4].
        For i As Integer = 0 To xDoc.CDoc.Pages.Count - 1
            If xDoc.CDoc.Pages.Item(i).SplitPage Then
                ' A split on the very first page has nothing to flush, so the page just opens the
                ' first run.
                If numbers.Count > 0 Then
                    Dim oThumb As New CscXDocument
                    ' Runs are consecutive, so the first index plus the count describes the whole
                    ' run.
                    oThumb.CopyPages(xDoc, numbers.Item(0), numbers.Count)
                    seperatedFolder.DocInfos.AddByXDoc(oThumb)
                    numbers.Clear()
                    numbers.Add(i)
                Else
                    ' Page i is start of new document add to the new list
                    numbers.Add(i)
                End If
            Else
                numbers.Add(i)
            End If
        Next

        ' The last run is never closed by a split and is emitted here. With zero pages the list is
        ' empty and Item(0) throws.
        Dim doc As New CscXDocument
        doc.CopyPages(xDoc, numbers.Item(0), numbers.Count)
        seperatedFolder.DocInfos.AddByXDoc(doc)

        Return seperatedFolder
    End Function

#Region "Results grid related functions"
    ''' <summary>
    ''' Result grid: check a document by its index
    ''' </summary>
    ''' <param name="docIndex">the document index in results</param>
    ''' <returns>signals if the document is correct</returns>
    ''' <remarks></remarks>
    Public Function IsDocumentCorrect(ByVal docIndex As Integer) As Boolean
        ' docIndex must already have an entry. Otherwise GetDocument returns Nothing and the
        ' property access throws.
        Return m_clsStatisticsData.GetDocument(docIndex).DocumentCorrect
    End Function

    Public Function GetErrorDescription(ByVal docIndex As Integer, ByVal pageIndex As Integer) As String
        ' Both the document and the page must already be recorded, or the access throws.
        Return m_clsStatisticsData.GetDocument(docIndex).GetPage(pageIndex).ErrorDescription
    End Function

#End Region

    Public ReadOnly Property StatisticsData() As clsStatisticsData
        Get
            Return m_clsStatisticsData
        End Get
    End Property
End Class
