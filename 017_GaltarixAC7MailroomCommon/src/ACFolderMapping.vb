Imports System
Imports System.Collections.Generic
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared
Imports Galtarix.AC7.BatchDef

''' <summary>
''' Class provides information about AC folder classes. The index fields from the corresponding 
''' AC folder class are used to initialize the field maps.
''' </summary>
''' <remarks></remarks>
Public Class ACFolderMapping

    ''' <summary>
    ''' Keyed by lowercased AC folder field name. Settings strings are matched through this key,
    ''' while X names are found by a linear scan.
    ''' </summary>
    Private m_vFolderFieldMappings As DiagnosticSortedList(Of String, ACFolderFieldMapping)
    Private m_sFolderClassName As String
    Private m_bRuntimeMode As Boolean = False
    ''' <summary>
    ''' The value stays -1 until AssignedFolderLevel is set.
    ''' </summary>
    Private m_AssignedFolderLevel As Integer = -1

    ''' <summary>
    ''' Creates a folder mapping with the given folder class name and no field mappings.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal sFolderClassName As String)
        m_bRuntimeMode = False
        m_sFolderClassName = sFolderClassName
        m_vFolderFieldMappings = New DiagnosticSortedList(Of String, ACFolderFieldMapping)()
    End Sub
    ''' <summary>
    ''' Constructor used to initialize runtime field mappings
    ''' </summary>
    ''' <param name="oACFolderClassRuntime"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal oACFolderClassRuntime As ACFolderClass)
        Dim vFields As DiagnosticSortedList(Of String, ACIndexFieldDefinition)
        Dim i As Integer
        Dim FolderFieldMapping As ACFolderFieldMapping

        m_bRuntimeMode = True
        m_sFolderClassName = oACFolderClassRuntime.Name
        m_vFolderFieldMappings = New DiagnosticSortedList(Of String, ACFolderFieldMapping)()
        ' The runtime field list is 0-based, and every field found is marked as existing in
        ' AC.
        vFields = oACFolderClassRuntime.GetFields()
        For i = 0 To vFields.Count - 1 ' each FIELD
            FolderFieldMapping = New ACFolderFieldMapping(vFields.Values(i).Name, True)
            m_vFolderFieldMappings.Add(vFields.Values(i).Name.ToLower(), FolderFieldMapping)
        Next
    End Sub
    Public Sub New(ByVal oACFolderClassSetup As AscentCaptureAdminMod.FolderClass)
        Dim vFields As AscentCaptureAdminMod.IndexFields
        Dim i As Integer
        Dim FolderFieldMapping As ACFolderFieldMapping

        m_bRuntimeMode = False
        m_sFolderClassName = oACFolderClassSetup.Name
        m_vFolderFieldMappings = New DiagnosticSortedList(Of String, ACFolderFieldMapping)()
        vFields = oACFolderClassSetup.IndexFields
        ' The admin index field collection is 1-based, unlike the runtime list.
        For i = 1 To vFields.Count ' each FIELD
            FolderFieldMapping = New ACFolderFieldMapping(vFields.Item(i).Name, True)
            m_vFolderFieldMappings.Add(vFields.Item(i).Name.ToLower(), FolderFieldMapping)
        Next
    End Sub

    ''' <summary>
    ''' This builds a display text template from bracketed X folder field names. For example,
    ''' display fields Name and City mapped to XName and XCity, both present in oFolderDef, give
    ''' "[XName], [XCity]". With no display fields, the folder class name alone is used.
    ''' </summary>
    Friend Function GetDisplayTextTemplate(ByVal oFolderDef As CscFolderDef) As String
        Dim sTextTemplate As String = String.Empty
        Dim displayFields As List(Of String) = GetDisplayFields()

        If displayFields.Count = 0 Then
            ' use folder class name only
            sTextTemplate += m_sFolderClassName
        Else
            Dim sACFieldName As String
            For Each sACFieldName In displayFields
                ' Display fields whose X name is not in oFolderDef.FolderFields are skipped.
                ' If all are skipped, the result is empty, not the class name.
                If FieldMappings.ContainsKey(sACFieldName.ToLower) Then
                    Dim sXFolderFieldName As String = FieldMappings(sACFieldName.ToLower).XFolderFieldName
                    If oFolderDef.FolderFields.ItemExists(sXFolderFieldName) Then
                        sTextTemplate += String.Format("[{0}], ", sXFolderFieldName)
                    End If
                End If
            Next
            ' Each entry ends with ", ", so the last two characters are removed. The Len check
            ' stops an empty result from being trimmed.
            If Len(sTextTemplate) > 0 Then sTextTemplate = sTextTemplate.Remove(sTextTemplate.Length - 2, 2)
        End If
        Return (sTextTemplate)
    End Function
    ''' <summary>
    ''' read only property to retrieve folder class name.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property FolderClassName() As String
        Get
            Return (m_sFolderClassName)
        End Get
    End Property
    ''' <summary>
    ''' Property to get/set the assigned folder level.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property AssignedFolderLevel() As Integer
        Get
            Return (m_AssignedFolderLevel)
        End Get
        Set(ByVal Value As Integer)
            m_AssignedFolderLevel = Value
        End Set
    End Property
    ''' <summary>
    ''' get/set the CSS string representing the folder class's field display mappings.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CSS_FC_DISPLAYFIELDS() As String
        Get
            Dim i As Integer
            Dim sDisplayFields As String
            sDisplayFields = ""
            ' Names are joined by CSSDelimiter212 in list order. The result is empty when no
            ' field is a display field.
            For i = 0 To m_vFolderFieldMappings.Count - 1
                If m_vFolderFieldMappings.Values(i).UseAsDisplayField Then
                    If Len(sDisplayFields) > 0 Then
                        sDisplayFields = sDisplayFields & ACBatchMapping.CSSDelimiter212 & m_vFolderFieldMappings.Values(i).ACFolderFieldName
                    Else
                        sDisplayFields = sDisplayFields & m_vFolderFieldMappings.Values(i).ACFolderFieldName
                    End If
                End If
            Next i
            Return sDisplayFields
        End Get
        Set(ByVal Value As String)
            Dim s As String
            Dim aDisplayFields() As String
            ' The setter only sets flags to True. Listed names become display fields, other
            ' fields keep their current flag, and unknown names are ignored.
            If Len(Value) > 0 Then
                ' Display Fields
                aDisplayFields = Value.Split(ACBatchMapping.CSSDelimiter212)
                For Each s In aDisplayFields
                    If m_vFolderFieldMappings.ContainsKey(s.ToLower) Then
                        m_vFolderFieldMappings(s.ToLower).UseAsDisplayField = True
                    End If
                Next s
            End If
        End Set
    End Property
    ''' <summary>
    ''' get/set the CSS string representing the folder class's field mappings.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CSS_FC_FOLDERFIELDS() As String
        Get
            Dim sFields As String
            Dim FolderFieldMapping As ACFolderFieldMapping
            Dim sFieldValPair As String
            Dim i As Integer

            sFields = ""
            ' Entries without an X name are left out. For example, Name mapped to XName and
            ' City mapped to XCity give Name<212>XName<211>City<212>XCity.
            For i = 0 To m_vFolderFieldMappings.Count - 1
                FolderFieldMapping = m_vFolderFieldMappings.Values(i)
                If Len(FolderFieldMapping.XFolderFieldName) > 0 Then
                    sFieldValPair = FolderFieldMapping.ACFolderFieldName & ACBatchMapping.CSSDelimiter212 & FolderFieldMapping.XFolderFieldName
                    If Len(sFields) > 0 Then
                        sFields = sFields & ACBatchMapping.CSSDelimiter211 & sFieldValPair
                    Else
                        sFields = sFields & sFieldValPair
                    End If
                End If
            Next i
            Return sFields
        End Get
        Set(ByVal Value As String)
            Dim a As String
            Dim aFields() As String
            Dim aValPair() As String
            ' Each item is an AC name and an X name separated by CSSDelimiter212. AC names not
            ' in this class are ignored, and fields not listed keep their current X name.
            If Len(Value) > 0 Then
                aFields = Value.Split(ACBatchMapping.CSSDelimiter211)
                If Not aFields Is Nothing Then
                    For Each a In aFields
                        aValPair = a.Split(ACBatchMapping.CSSDelimiter212)
                        If m_vFolderFieldMappings.ContainsKey(aValPair(0).ToLower) Then
                            m_vFolderFieldMappings.Item(aValPair(0).ToLower).XFolderFieldName = aValPair(1)
                        End If
                    Next a
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' returns a string collection of the folder class's index fields that are used as a display field.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDisplayFields() As List(Of String)
        Dim sDisplayFields As New List(Of String)
        Dim idx As Integer
        For idx = 0 To m_vFolderFieldMappings.Count - 1
            If m_vFolderFieldMappings.Values(idx).UseAsDisplayField Then
                sDisplayFields.Add(m_vFolderFieldMappings.Values(idx).ACFolderFieldName)
            End If
        Next
        Return (sDisplayFields)
    End Function
    ''' <summary>
    ''' read only property to get the field mapping for an X folder field name.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default ReadOnly Property FieldMapping(ByVal XFolderFieldName As String) As ACFolderFieldMapping
        Get
            ' This matches on the X name, not the AC key, and returns the first match in list
            ' order, or Nothing if there is none.
            Dim nIdx As Integer
            For nIdx = 0 To m_vFolderFieldMappings.Count - 1
                If m_vFolderFieldMappings.Values(nIdx).XFolderFieldName = XFolderFieldName Then
                    Return m_vFolderFieldMappings.Values(nIdx)
                End If
            Next
            Return Nothing
        End Get
    End Property
    ''' <summary>
    '''  get field mapping for an AC folder class field.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default ReadOnly Property FieldMapping(ByVal FieldIndex As Integer) As ACFolderFieldMapping
        Get
            ' The index is a 0-based position in FieldMappings.Values, not a key lookup.
            Return m_vFolderFieldMappings.Values(FieldIndex)
        End Get
    End Property
    ''' <summary>
    ''' read only property to get a collection containing the folder class's index fields.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property FieldMappings() As DiagnosticSortedList(Of String, ACFolderFieldMapping)
        Get
            ' This is the live list, so changes made through it change this mapping.
            Return m_vFolderFieldMappings
        End Get
    End Property
    ''' <summary>
    ''' returns a AC folder field mapping object based on a X folder field name.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetFieldMappingByXFolderField(ByVal sXFolderField As String) As ACFolderFieldMapping
        ' This is the same lookup as the string indexer: it returns the first entry whose X
        ' name equals sXFolderField, or Nothing.
        Dim idx As Integer
        For idx = 0 To m_vFolderFieldMappings.Count - 1
            If m_vFolderFieldMappings.Values(idx).XFolderFieldName = sXFolderField Then
                Return m_vFolderFieldMappings.Values(idx)
            End If
        Next
        Return Nothing
    End Function

End Class
