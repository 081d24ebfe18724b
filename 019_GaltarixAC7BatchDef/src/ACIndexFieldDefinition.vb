Option Strict On
Option Explicit On

Imports DBLiteOpt
Imports Galtarix.Shared

''' <summary>
''' An index field definition of a document or folder class. Table columns are index fields too;
''' they carry the name of their table.
''' </summary>
Public Class ACIndexFieldDefinition

    Private m_sName As String
    Private m_sTableName As String

    Public Sub New(ByVal oIndexFieldElement As ACDataElement)
        m_sName = oIndexFieldElement.AttributeValue("Name")
        m_sTableName = oIndexFieldElement.AttributeValue("TableName")
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return m_sName
        End Get
    End Property

    Public ReadOnly Property TableName() As String
        Get
            Return m_sTableName
        End Get
    End Property

    Public ReadOnly Property IsTableColumn() As Boolean
        Get
            Return Len(m_sTableName) > 0
        End Get
    End Property

    ''' <summary>
    ''' The index field definitions of a class element, keyed by field name.
    ''' </summary>
    Friend Shared Function ReadIndexFields(ByVal oClassElement As ACDataElement) As DiagnosticSortedList(Of String, ACIndexFieldDefinition)
        Dim oIndexFields As New DiagnosticSortedList(Of String, ACIndexFieldDefinition)
        Dim oDefinitionsElement As ACDataElement = oClassElement.FindChildElementByName("IndexFieldDefinitions")

        If oDefinitionsElement IsNot Nothing Then
            Dim oDefinitions As ACDataElementCollection = oDefinitionsElement.FindChildElementsByName("IndexFieldDefinition")
            For i As Integer = 1 To oDefinitions.Count
                Dim oACIndexField As New ACIndexFieldDefinition(oDefinitions(i))
                oIndexFields.Add(oACIndexField.Name, oACIndexField)
            Next
        End If

        Return oIndexFields
    End Function

End Class
