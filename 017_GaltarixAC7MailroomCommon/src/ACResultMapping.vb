' Describes how one document class maps between capture fields and extraction fields. Only the
' document class name, form type and extraction class are kept locally. Every field mapping,
' display field list and ClsResultField name is read from the owning ACBatchMapping on each
' access. DocumentClassName must therefore be set before any of those lookups, since each one
' passes it to GetDocClassFieldMapping. GetDisplayTextTemplate joins the display fields with the
' field mappings and a class's fields to build a format string whose {0} slot is filled by the
' caller.
Imports GaltarixCascade = Galtarix.Cascade
Imports Galtarix.Shared


Public Class ACResultMapping

    Public Sub New(ByVal oACBatchMapping As ACBatchMapping)
        m_oACBatchMapping = oACBatchMapping

    End Sub

    ''' <summary>
    ''' Builds a template that starts with "{0}: " and lists each display field as a bracketed
    ''' extraction field name, each followed by ", ". Display fields are matched by lowercased
    ''' capture name. Unmapped ones, and ones whose extraction field is absent from oClass, are
    ''' skipped, while the one mapped to ClsResultField becomes [ClsResult]. For example, display
    ''' fields Name and Total, mapped to CustName (present in the class) and to the ClsResult field,
    ''' give "{0}: [CustName], [ClsResult]".
    ''' </summary>
    Friend Function GetDisplayTextTemplate(ByVal oClass As GaltarixCascade.Project.CscClass) As String

        Dim sReturn As String
        sReturn = "{0}: "

        Dim aFields As List(Of String)
        Dim sAcFieldName As String
        Dim sCscFieldName As String
        
        ' With no display fields configured, the form type name stands in for them, e.g. "{0}:
        ' Invoice".
        aFields = GetDisplayFields()
        If aFields.Count = 0 Then
            sReturn = sReturn & Me.FormTypeName
        Else
            'Build it just like datalink display name computation
            For Each sAcFieldName In aFields
                'first get acfield name
                
                If Me.FieldMappings.ContainsKey(sAcFieldName.ToLower()) Then
                    sCscFieldName = Me.FieldMappings(sAcFieldName.ToLower()).XDocFieldName
                    If sCscFieldName = ClsResultField Then
                        sReturn = sReturn & "[ClsResult]" & ", "
                    ElseIf oClass.Fields.ItemExists(sCscFieldName) Then
                        sReturn = sReturn & String.Format("[{0}], ", sCscFieldName)
                    End If
                End If
                
            Next
            
            ' Drops the ", " left by the last appended field. If no field was appended, the ": "
            ' after {0} is removed instead, leaving "{0}".
            If Len(sReturn) > 0 Then
                sReturn = sReturn.Remove(sReturn.Length - 2, 2)
            End If
        End If

        Return sReturn

    End Function
    Public Function GetDisplayFields() As List(Of String)
        Return m_oACBatchMapping.GetDocClassFieldMapping(m_sDocumentClassName).GetDisplayFields()
    End Function

    Public Property ExtractionClass() As String
        Get
            Return m_ExtractionClass
        End Get
        Set(ByVal value As String)
            m_ExtractionClass = value
        End Set
    End Property

    Public Property FormTypeName() As String
        Get
            Return m_FormTypeName
        End Get
        Set(ByVal value As String)
            m_FormTypeName = value
        End Set
    End Property

    Public Property DocumentClassName() As String
        Get
            Return m_sDocumentClassName
        End Get
        Set(ByVal value As String)
            m_sDocumentClassName = value
        End Set
    End Property

    Public ReadOnly Property ClsResultField() As String
        Get
            Return m_oACBatchMapping.GetDocClassFieldMapping(m_sDocumentClassName).ClsResultField
        End Get
    End Property

    Private Function InternalGetFieldMappings() As DiagnosticSortedList(Of String, ACFieldMapping)

        Return m_oACBatchMapping.GetDocClassFieldMapping(m_sDocumentClassName).FieldMappings

    End Function

    ''' <summary>
    ''' Linear, case-sensitive search by extraction field name over mappings that are keyed by
    ''' capture field name; returns Nothing when no mapping matches.
    ''' </summary>
    Default Public ReadOnly Property FieldMapping(ByVal XDocFieldName As String) As ACFieldMapping
        Get
            Dim nFieldMappingIndex As Integer
            Dim oFieldMapping As DiagnosticSortedList(Of String, ACFieldMapping) = InternalGetFieldMappings()
            For nFieldMappingIndex = 0 To oFieldMapping.Count - 1
                If oFieldMapping.Values(nFieldMappingIndex).XDocFieldName = XDocFieldName Then
                    Return oFieldMapping.Values(nFieldMappingIndex)
                End If
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The position follows the list's key order, not the order in which mappings were added.
    ''' </summary>
    Default Public ReadOnly Property FieldMapping(ByVal FieldIndex As Integer) As ACFieldMapping
        Get
            Dim oFieldMapping As DiagnosticSortedList(Of String, ACFieldMapping) = InternalGetFieldMappings()
            Return oFieldMapping.Values(FieldIndex)
        End Get
    End Property

    Public ReadOnly Property FieldMappings() As DiagnosticSortedList(Of String, ACFieldMapping)
        Get
            Return InternalGetFieldMappings()
        End Get
    End Property

    ''' <summary>
    ''' False both when the batch mapping returns no list and when the list is empty.
    ''' </summary>
    Public ReadOnly Property IsFieldMappingPresent() As Boolean
        Get
            Dim oFieldMapping As DiagnosticSortedList(Of String, ACFieldMapping) = InternalGetFieldMappings()
            If Not oFieldMapping Is Nothing AndAlso oFieldMapping.Count > 0 Then
                Return True
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' BatchMapping object containing this document mapping, for internal use
    ''' </summary>
    Private m_oACBatchMapping As ACBatchMapping

    ''' <summary>
    ''' Form Type name of the mapped document
    ''' </summary>
    Private m_FormTypeName As String

    ''' <summary>
    ''' Class Name name of the mapped document
    ''' </summary>
    Private m_sDocumentClassName As String

    ''' <summary>
    ''' Extraction Class value to mark to associated standard columns in Galtarix Ascent Capture.
    ''' </summary>
    Private m_ExtractionClass As String

End Class
