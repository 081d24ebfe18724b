Option Strict On
Option Explicit On

Imports DBLiteOpt
Imports Galtarix.Shared

''' <summary>
''' A document class of the batch setup: its name, index fields (table columns included) and form
''' types, read on first use.
''' </summary>
Public Class ACDocClass
    Implements IDisposable

    ''' <summary>
    ''' Name and every first read go through this element, so they work only before Dispose.
    ''' </summary>
    Private m_oDocClassElement As ACDataElement
    Private m_oACSetup As ACSetup
    ''' <summary>
    ''' This is Nothing until IndexFields is first read, and the list is cached from then on.
    ''' </summary>
    Private m_oIndexFields As DiagnosticSortedList(Of String, ACIndexFieldDefinition)
    Private m_oACFormTypes As List(Of ACFormType)

    Public Sub New(ByVal oDocClassElement As ACDataElement, ByVal oACSetup As ACSetup)
        m_oDocClassElement = oDocClassElement
        m_oACSetup = oACSetup
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return m_oDocClassElement.AttributeValue("Name")
        End Get
    End Property

    ''' <summary>
    ''' ReadIndexFields keys the definitions by field name and gives an empty list when the class
    ''' has no IndexFieldDefinitions element.
    ''' </summary>
    Public ReadOnly Property IndexFields() As DiagnosticSortedList(Of String, ACIndexFieldDefinition)
        Get
            If m_oIndexFields Is Nothing Then
                m_oIndexFields = ACIndexFieldDefinition.ReadIndexFields(m_oDocClassElement)
            End If

            Return m_oIndexFields
        End Get
    End Property

    Public Function GetACFormTypes() As List(Of ACFormType)
        ' Form types are read once, from the 1-based collection, and the same list is returned on
        ' every later call.
        If m_oACFormTypes Is Nothing Then
            Dim oFormTypes As ACDataElementCollection = modXML.GetFormTypes(m_oDocClassElement)

            m_oACFormTypes = New List(Of ACFormType)
            For i As Integer = 1 To oFormTypes.Count
                m_oACFormTypes.Add(New ACFormType(oFormTypes(i)))
            Next
        End If

        Return m_oACFormTypes
    End Function

    ''' <summary>
    ''' Only the references are dropped, and any cached lists stay in their fields.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        m_oDocClassElement = Nothing
        m_oACSetup = Nothing
    End Sub

End Class
