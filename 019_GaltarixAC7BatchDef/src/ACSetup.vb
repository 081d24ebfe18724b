' Wraps the setup element that the constructor pulls from one ACDB.Batch, and turns its child
' elements into typed objects on first use: recognition profiles keyed by name, the batch class
' whose Name matches the batch's BatchClassName, folder classes, document classes, and the form
' types gathered from every document class. Each lookup checks its cache field and builds it only
' while that field is Nothing, so later calls reuse the same objects. Element collections are
' walked 1-based and the wrapper lists are 0-based, and the public by-index methods convert
' between the two. Dispose releases the COM objects and disposes the wrappers. The lazy loaders
' read m_oSetupElement, which Dispose sets to Nothing, so they belong before disposal.
Option Strict On
Option Explicit On

Imports Galtarix.AC7.BatchDef.RV
Imports System.Collections.Generic
Imports DBLiteOpt
Imports Galtarix.Shared


Public Class ACSetup
    Implements IDisposable

    Private m_oSetupElement As ACDataElement        ' ACDataElement object representing Setup.dbx
    Private m_oACRecoProfiles As DiagnosticSortedList(Of String, ACRecoProfile)       ' available recognition profiles
    ''' <summary>
    ''' Raw RecognitionProfile elements, kept after LoadRecoProfiles so that Dispose can release
    ''' them; the typed wrappers live in m_oACRecoProfiles.
    ''' </summary>
    Private m_oRecoProfiles As ACDataElementCollection
    ''' <summary>
    ''' DocumentClass elements, filled by the DocClasses getter. m_oACDocClasses holds one
    ''' ACDocClass per element in the same order, so list index i wraps element i+1.
    ''' </summary>
    Private m_oDocClasses As ACDataElementCollection
    Private m_oACDocClasses As List(Of ACDocClass)
    ''' <summary>
    ''' Element of the batch class whose Name equals m_oBatch.BatchClassName. LoadBatchClass sets it
    ''' and leaves it Nothing when no class matches, and in that case m_oACBatchClass stays Nothing
    ''' too.
    ''' </summary>
    Private m_oBatchClass As ACDataElement
    Private m_oACBatchClass As ACBatchClass
    Private m_oBatch As ACDB.Batch
    ''' <summary>
    ''' FolderClass elements from the FolderClasses getter. m_oACFolderClasses wraps them in the
    ''' same order.
    ''' </summary>
    Private m_oFolderClasses As ACDataElementCollection
    Private m_oACFolderClasses As List(Of ACFolderClass)

    ''' <summary>
    ''' Form types of every document class in one list, built once by GetACFormTypes.
    ''' </summary>
    Private m_oACFormTypes As List(Of ACFormType)

    ''' <summary>
    ''' ACConfig and ACNotes are created on first property access, from the ServerPath read at that
    ''' moment.
    ''' </summary>
    Private m_oACConfig As ACConfig
    Private m_oACNotes As ACNotes

    Public Event Log(ByVal eLogType As LogType, ByVal sMessage As String)
    Public Enum LogType
        ltInfo
        ltError
        ltWarning
    End Enum

    ''' <summary>
    ''' Set at the end of the first Dispose pass, so any further Dispose call does nothing.
    ''' </summary>
    Private _disposed As Boolean = False

    ''' <summary>
    ''' Only the setup element is fetched here, and every other cache starts empty. The batch is
    ''' kept for LoadBatchClass, which matches on its BatchClassName.
    ''' </summary>
    Public Sub New(ByVal oBatch As ACDB.Batch)
        m_oRecoProfiles = Nothing
        m_oACRecoProfiles = Nothing
        m_oBatch = oBatch
        m_oSetupElement = oBatch.ExtractSetupACDataElement(0)
    End Sub

#Region " IDisposable Support "

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' NOTE: Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).

    Private Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            ' Dispose other objects.

            If Not m_oSetupElement Is Nothing Then
                ' ReleaseComObject runs only when the field holds a runtime-callable wrapper. A
                ' managed object of these types is simply dropped.
                If System.Runtime.InteropServices.Marshal.IsComObject(m_oSetupElement) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(m_oSetupElement)
                m_oSetupElement = Nothing
            End If

            If Not m_oRecoProfiles Is Nothing Then
                If System.Runtime.InteropServices.Marshal.IsComObject(m_oRecoProfiles) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(m_oRecoProfiles)
                m_oRecoProfiles = Nothing
            End If

            If Not m_oDocClasses Is Nothing Then
                If System.Runtime.InteropServices.Marshal.IsComObject(m_oDocClasses) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(m_oDocClasses)
                m_oDocClasses = Nothing
            End If

            ' Each wrapper is disposed before the list is cleared, so its own resources go first.
            If Not m_oACDocClasses Is Nothing Then

                For Each oACDocClass As ACDocClass In m_oACDocClasses
                    oACDocClass.Dispose()
                    oACDocClass = Nothing
                Next

                m_oACDocClasses.Clear()
                m_oACDocClasses = Nothing
            End If

            If Not m_oBatchClass Is Nothing Then
                If System.Runtime.InteropServices.Marshal.IsComObject(m_oBatchClass) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(m_oBatchClass)
                m_oBatchClass = Nothing
            End If

            If Not m_oACBatchClass Is Nothing Then
                m_oACBatchClass.Dispose()
            End If

            ' This is the batch the caller passed in. After this release the caller's reference to
            ' the same COM object may no longer be usable.
            If Not m_oBatch Is Nothing Then
                If System.Runtime.InteropServices.Marshal.IsComObject(m_oBatch) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(m_oBatch)
                m_oBatch = Nothing
            End If

            If Not m_oFolderClasses Is Nothing Then
                If System.Runtime.InteropServices.Marshal.IsComObject(m_oFolderClasses) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(m_oFolderClasses)
                m_oFolderClasses = Nothing
            End If

            If Not m_oACFolderClasses Is Nothing Then
                For Each oACFolderClass As ACFolderClass In m_oACFolderClasses
                    oACFolderClass.Dispose()
                    oACFolderClass = Nothing
                Next

                m_oACFolderClasses.Clear()
                m_oACFolderClasses = Nothing
            End If

            _disposed = True
        End If

    End Sub

#End Region

#Region " Properties "

    Public ReadOnly Property SetupElement() As ACDataElement
        Get
            Return m_oSetupElement
        End Get
    End Property

    ''' <summary>
    ''' The first access reads AscentInfo.ServerPath from the registry, and later accesses return
    ''' the cached instance.
    ''' </summary>
    Public ReadOnly Property ACConfig() As ACConfig
        Get
            If m_oACConfig Is Nothing Then
                m_oACConfig = New ACConfig(AscentInfo.ServerPath)
            End If

            Return m_oACConfig
        End Get
    End Property

    Public ReadOnly Property ACNotes() As ACNotes
        Get
            If m_oACNotes Is Nothing Then
                m_oACNotes = New ACNotes(AscentInfo.ServerPath)
            End If

            Return m_oACNotes
        End Get
    End Property

#End Region

#Region " Recognition Profiles "

    ''' <summary>
    ''' The first call loads every profile at once. Lookup uses the Name that each ACRecoProfile
    ''' exposes, not the raw element's attribute.
    ''' </summary>
    Public Function GetRecoProfileByName(ByVal sName As String) As ACRecoProfile

        If m_oACRecoProfiles Is Nothing Then
            LoadRecoProfiles()
        End If

        Return m_oACRecoProfiles(sName)

    End Function

    Private Sub LoadRecoProfiles()
        Dim iRecoProfile As Integer
        Dim oACRecoProfile As ACRecoProfile
        Dim oRecoProfileElement As ACDataElement
        Dim oRecognitionProfilesElement As ACDataElement

        ' The dictionary is assigned before the elements are read, so a second load will not be
        ' triggered even if the reading below fails.
        m_oACRecoProfiles = New DiagnosticSortedList(Of String, ACRecoProfile)

        ' get root of recognition profiles
        oRecognitionProfilesElement = m_oSetupElement.FindChildElementByName("RecognitionProfiles")
        ' get collection of recognition profiles
        m_oRecoProfiles = oRecognitionProfilesElement.FindChildElementsByName("RecognitionProfile")

        ' COM-style collection, indexed from 1 to Count inclusive.
        For iRecoProfile = 1 To m_oRecoProfiles.Count
            ' get a recognition profile
            oRecoProfileElement = m_oRecoProfiles(iRecoProfile)

            oACRecoProfile = New ACRecoProfile(oRecoProfileElement)
            m_oACRecoProfiles.Add(oACRecoProfile.Name, oACRecoProfile)
        Next

    End Sub

    Public ReadOnly Property ACBatchClass As ACBatchClass
        Get
            Return m_oACBatchClass
        End Get
    End Property

    ''' <summary>
    ''' Goes from the setup element's BatchClasses child to all of its BatchClass children.
    ''' </summary>
    Private Function GetBatchClasses() As ACDataElementCollection
        Dim oBatchClassesElement As ACDataElement

        ' Get the root batch classes object (a Collection object)
        oBatchClassesElement = m_oSetupElement.FindChildElementByName("BatchClasses")
        Return oBatchClassesElement.FindChildElementsByName("BatchClass")

    End Function

    ''' <summary>
    ''' Scans only while no batch class is cached. If no name matches, m_oBatchClass stays Nothing
    ''' and every later call scans again.
    ''' </summary>
    Private Sub LoadBatchClass()
        If m_oBatchClass Is Nothing Then
            Dim bFound As Boolean
            Dim iBatchClass As Integer
            Dim oBatchClasses As ACDataElementCollection
            Dim oBatchClass As ACDataElement
            Dim sTest As String

            bFound = False
            oBatchClasses = GetBatchClasses()
            ' A setup with no batch class collection stops here with an exception rather than
            ' returning silently.
            If oBatchClasses Is Nothing Then
                Throw New Exception("No BatchClasses")
            End If

            For iBatchClass = 1 To oBatchClasses.Count
                oBatchClass = oBatchClasses(iBatchClass)
                sTest = oBatchClass.AttributeValue("Name")
                If sTest = m_oBatch.BatchClassName Then
                    bFound = True
                    m_oBatchClass = oBatchClass
                    Exit For
                End If
            Next

            ' The wrapper is built only for a matched element, so ACBatchClass returns Nothing
            ' until a match has been found.
            If bFound Then
                m_oACBatchClass = New ACBatchClass(m_oBatchClass)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the Value of the first custom storage string whose Name equals CSSName. It returns
    ''' "" when no batch class matched, when no name matches, or when any exception occurs, such as
    ''' a missing BatchClassCustomStorageStrings element. LoadBatchClass runs first so the batch
    ''' class is resolved.
    ''' </summary>
    Public Function GetBatchClassCSSValue(ByVal CSSName As String) As String
        LoadBatchClass()

        Try
            If Not m_oBatchClass Is Nothing Then
                Dim oCSSElement As ACDataElement = m_oBatchClass.FindChildElementByName("BatchClassCustomStorageStrings")
                Dim oCSSCollection As ACDataElementCollection = oCSSElement.FindChildElementsByName("BatchClassCustomStorageString")
                For i As Integer = 1 To oCSSCollection.Count
                    Dim oCSSstring As ACDataElement = oCSSCollection(i)
                    If oCSSstring.AttributeValue("Name") = CSSName Then
                        Dim CSSValue As String = oCSSstring.AttributeValue("Value")
                        ' Stored values are UTF-7 decoded only when modXML reports that the
                        ' encoding is in use.
                        If modXML.GetUseUTF7Encoding() Then
                            CSSValue = modXML.DoUTF7Decoding(CSSValue)
                        End If
                        Return CSSValue
                    End If
                Next
                Return ""
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try

    End Function

#End Region

#Region " Folder Classes "

    ''' <summary>
    ''' Reads the collection from the setup element once, and every later access returns that same
    ''' object.
    ''' </summary>
    Public ReadOnly Property FolderClasses() As ACDataElementCollection
        Get
            Dim oFoldersElement As ACDataElement

            If m_oFolderClasses Is Nothing Then

                oFoldersElement = m_oSetupElement.FindChildElementByName("FolderClasses")
                m_oFolderClasses = oFoldersElement.FindChildElementsByName("FolderClass")
            End If

            Return m_oFolderClasses
        End Get

    End Property

    ''' <summary>
    ''' The list is created before the Nothing check, so a setup without folder classes leaves an
    ''' empty list and lookups return Nothing instead of failing. Each wrapper receives this setup
    ''' as its owner.
    ''' </summary>
    Private Sub InitializeFolderClasses()
        Dim oFolderClassElement As ACDataElement
        Dim oACFolderClass As ACFolderClass

        m_oACFolderClasses = New List(Of ACFolderClass)

        If FolderClasses Is Nothing Then
            Exit Sub
        End If

        For i = 1 To FolderClasses.Count
            oFolderClassElement = FolderClasses(i)
            oACFolderClass = New ACFolderClass(oFolderClassElement, Me)
            m_oACFolderClasses.Add(oACFolderClass)
        Next

    End Sub

    ''' <summary>
    ''' Linear search in list order. The first wrapper whose Name matches wins, and Nothing is
    ''' returned if none does.
    ''' </summary>
    Public Function GetACFolderClassByName(ByVal sFolderClassName As String) As ACFolderClass
        Dim aACFolderClass As ACFolderClass

        If m_oACFolderClasses Is Nothing Then
            InitializeFolderClasses()
        End If

        For i = 0 To m_oACFolderClasses.Count - 1
            aACFolderClass = m_oACFolderClasses(i)
            If aACFolderClass.Name = sFolderClassName Then
                Return aACFolderClass
            End If
        Next

        Return Nothing
    End Function

    ' get folder class object by name
    Private Function GetFolderClassByName(ByVal sFolderClassName As String) As ACDataElement
        ' Unlike GetACFolderClassByName, this searches the raw elements by their Name attribute,
        ' and builds no wrappers.
        Dim bFound As Boolean
        Dim oFolderClassElement As ACDataElement
        Dim sTest As String

        bFound = False
        For i = 1 To FolderClasses.Count
            oFolderClassElement = Me.FolderClasses(i)
            sTest = oFolderClassElement.AttributeValue("Name")
            If sTest = sFolderClassName Then
                Return oFolderClassElement
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' FolderID is 1-based: ID 1 maps to list index 0. Values above Count or below 1 return
    ''' Nothing.
    ''' </summary>
    Public Function GetACFolderClassByIndex(ByVal FolderID As Integer) As ACFolderClass
        If m_oACFolderClasses Is Nothing Then
            InitializeFolderClasses()
        End If

        ' Example: with three folder classes, FolderID 3 returns list index 2, while 0 and 4 both
        ' return Nothing.
        If FolderID > m_oACFolderClasses.Count Or FolderID < 1 Then
            Return Nothing
        End If

        Return m_oACFolderClasses(FolderID - 1)

    End Function

    ''' <summary>
    ''' Counts raw elements, not wrappers. The two match because InitializeFolderClasses wraps each
    ''' element once.
    ''' </summary>
    Public ReadOnly Property FolderClassesCount() As Integer
        Get
            If FolderClasses Is Nothing Then
                Return 0
            End If

            Return FolderClasses.Count
        End Get
    End Property

#End Region

#Region " Document Classes "

    ''' <summary>
    ''' InitializeDocClasses fills m_oDocClasses through the DocClasses getter. The count therefore
    ''' comes from the element collection even on the first call.
    ''' </summary>
    Public Function GetACDocClassCount() As Integer
        If m_oACDocClasses Is Nothing Then
            InitializeDocClasses()
        End If

        Return m_oDocClasses.Count

    End Function

    ''' <summary>
    ''' DocID is 1-based like FolderID. Values above Count or below 1 return Nothing.
    ''' </summary>
    Public Function GetACDocClassByIndex(ByVal DocID As Integer) As ACDocClass

        If m_oACDocClasses Is Nothing Then
            InitializeDocClasses()
        End If

        ' Why treat like an array here by starting base 0??
        If DocID > m_oACDocClasses.Count Or DocID < 1 Then
            Return Nothing
        End If

        ' Example: DocID 1 returns the first wrapper at list index 0.
        Return m_oACDocClasses(DocID - 1)

    End Function

#End Region

#Region " Form Types "

    ''' <summary>
    ''' Each wrapper gets this setup as its owner. There is no Nothing check here, so the
    ''' DocumentClasses element must exist.
    ''' </summary>
    Private Sub InitializeDocClasses()
        Dim oDocumentClassElement As ACDataElement
        Dim oACDocClass As ACDocClass

        m_oACDocClasses = New List(Of ACDocClass)

        For i = 1 To DocClasses.Count
            oDocumentClassElement = DocClasses(i)
            oACDocClass = New ACDocClass(oDocumentClassElement, Me)
            m_oACDocClasses.Add(oACDocClass)

        Next
    End Sub

    ''' <summary>
    ''' Linear search over the wrappers. It returns the first whose Name matches, or Nothing.
    ''' </summary>
    Public Function GetACDocClassByName(ByVal sDocClassName As String) As ACDocClass
        Dim aACDocClass As ACDocClass

        If m_oACDocClasses Is Nothing Then
            InitializeDocClasses()
        End If

        For i = 0 To m_oACDocClasses.Count - 1
            aACDocClass = m_oACDocClasses.Item(i)
            If aACDocClass.Name = sDocClassName Then
                Return aACDocClass
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Element collection read once from the setup element's DocumentClasses child and cached for
    ''' every later access.
    ''' </summary>
    Public ReadOnly Property DocClasses() As ACDataElementCollection
        Get
            Dim oDocumentClassesElement As ACDataElement

            If m_oDocClasses Is Nothing Then
                ' Get the root document classes object (a Collection object)
                oDocumentClassesElement = m_oSetupElement.FindChildElementByName("DocumentClasses")
                m_oDocClasses = oDocumentClassesElement.FindChildElementsByName("DocumentClass")
            End If

            Return m_oDocClasses
        End Get

    End Property

    ''' <summary>
    ''' Works on raw elements and compares the Name attribute directly. It returns the first match
    ''' or Nothing.
    ''' </summary>
    Private Function GetDocClassByName(ByVal sDocClassName As String) As ACDataElement
        Dim iDocClass As Integer
        Dim bFound As Boolean
        Dim oDocClass As ACDataElement
        Dim sTest As String

        bFound = False

        For iDocClass = 1 To DocClasses.Count
            oDocClass = Me.DocClasses(iDocClass)
            sTest = oDocClass.AttributeValue("Name")
            If sTest = sDocClassName Then
                Return oDocClass
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Calling InitializeDocClasses also loads m_oDocClasses through DocClasses, so the count below
    ''' is always backed by a loaded collection.
    ''' </summary>
    Public ReadOnly Property DocClassesCount() As Integer
        Get
            If m_oDocClasses Is Nothing Then
                InitializeDocClasses()
            End If

            Return m_oDocClasses.Count
        End Get
    End Property

    Private Sub InitializeACFormTypes()
        Dim iACDocClass As Integer
        Dim oACDocClass As ACDocClass
        Dim iCountACDocClass As Integer

        m_oACFormTypes = New List(Of ACFormType)

        iCountACDocClass = GetACDocClassCount()

        For iACDocClass = 1 To iCountACDocClass
            oACDocClass = GetACDocClassByIndex(iACDocClass)
        Next

    End Sub

    ''' <summary>
    ''' Form types are concatenated in document-class order. Example: if class 1 has 2 form types
    ''' and class 2 has 3, the list holds 5, and class 1's come first. The list is built once, and
    ''' the same list object is returned each time, so a caller's edits to it affect later calls.
    ''' </summary>
    Public Function GetACFormTypes() As List(Of ACFormType)
        Dim oACDocClass As ACDocClass
        Dim iACDocClass As Integer
        Dim oACFormTypes As List(Of ACFormType)
        Dim iACFormTypesAdded As Integer
        Dim iACDocClassCount As Integer

        If m_oACFormTypes Is Nothing Then
            m_oACFormTypes = New List(Of ACFormType)

            iACDocClassCount = GetACDocClassCount()

            For iACDocClass = 1 To iACDocClassCount
                oACDocClass = GetACDocClassByIndex(iACDocClass)
                oACFormTypes = oACDocClass.GetACFormTypes()
                For iACFormTypesAdded = 0 To oACFormTypes.Count - 1
                    m_oACFormTypes.Add(oACFormTypes(iACFormTypesAdded))
                Next
            Next
        End If

        Return m_oACFormTypes
    End Function

    ''' <summary>
    ''' Scans each document class's form types, obtained through modXML.GetFormTypes, and returns
    ''' the first element whose Name matches. When nothing matches, ft still holds the last element
    ''' examined, so ftFound, not ft, decides the result.
    ''' </summary>
    Public Function GetFormTypeByName(ByVal FTName As String) As ACDataElement
        Dim ftColl As ACDataElementCollection
        Dim iDocClass As Integer
        Dim oDocClass As ACDataElement
        Dim ft As ACDataElement = Nothing
        Dim ftPtr As Integer
        Dim ftFound As Boolean = False

        For iDocClass = 1 To DocClasses.Count
            oDocClass = DocClasses(iDocClass)
            ftColl = modXML.GetFormTypes(oDocClass)
            For ftPtr = 1 To ftColl.Count
                ft = ftColl(ftPtr)
                If ft.AttributeValue("Name") = FTName Then
                    ftFound = True
                    Exit For
                End If
            Next

            ' The inner Exit For leaves only the form-type loop, and this second check stops the
            ' document-class loop as well.
            If ftFound Then
                Exit For
            End If
        Next

        If ftFound Then
            Return ft
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Uses the same scan as GetFormTypeByName, but returns the Name of the document class that
    ''' owns the matching form type, or "" when no form type matches.
    ''' </summary>
    Public Function GetDocClassName(ByVal FTName As String) As String
        Dim ftColl As ACDataElementCollection
        Dim iDocClass As Integer
        Dim oDocClass As ACDataElement = Nothing
        Dim ft As ACDataElement
        Dim ftPtr As Integer
        Dim ftFound As Boolean = False

        For iDocClass = 1 To DocClasses.Count
            oDocClass = DocClasses(iDocClass)
            ftColl = modXML.GetFormTypes(oDocClass)
            For ftPtr = 1 To ftColl.Count
                ft = ftColl(ftPtr)
                If ft.AttributeValue("Name") = FTName Then
                    ftFound = True
                    Exit For
                End If
            Next

            If ftFound Then
                Exit For
            End If
        Next

        If ftFound Then
            Return oDocClass.AttributeValue("Name")
        End If

        Return ""
    End Function

#End Region


End Class
