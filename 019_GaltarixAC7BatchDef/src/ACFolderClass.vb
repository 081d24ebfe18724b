Option Strict On
Option Explicit On

Imports DBLiteOpt
Imports Galtarix.Shared

''' <summary>
''' A folder class of the batch setup with its index fields.
''' </summary>
Public Class ACFolderClass
    Implements IDisposable

    Private m_oFolderClassElement As ACDataElement
    Private m_oACSetup As ACSetup
    ''' <summary>
    ''' This is Nothing until GetFields first runs, and cached from then on.
    ''' </summary>
    Private m_oFields As DiagnosticSortedList(Of String, ACIndexFieldDefinition)

    Public Sub New(ByVal oFolderClassElement As ACDataElement, ByVal oACSetup As ACSetup)
        m_oFolderClassElement = oFolderClassElement
        m_oACSetup = oACSetup
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return m_oFolderClassElement.AttributeValue("Name")
        End Get
    End Property

    ''' <summary>
    ''' The fields are keyed by name and are empty when the element has no IndexFieldDefinitions
    ''' child.
    ''' </summary>
    Public Function GetFields() As DiagnosticSortedList(Of String, ACIndexFieldDefinition)
        If m_oFields Is Nothing Then
            m_oFields = ACIndexFieldDefinition.ReadIndexFields(m_oFolderClassElement)
        End If

        Return m_oFields
    End Function

    ''' <summary>
    ''' Only the references are cleared, so Name needs the element, while fields read earlier stay
    ''' cached.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        m_oFolderClassElement = Nothing
        m_oACSetup = Nothing
    End Sub

End Class
