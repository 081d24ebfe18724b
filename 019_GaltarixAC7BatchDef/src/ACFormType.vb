Option Strict On
Option Explicit On

Imports DBLiteOpt

''' <summary>
''' A form type of a document class.
''' </summary>
Public Class ACFormType

    Private m_sName As String

    Public Sub New(ByVal oFormTypeElement As ACDataElement)
        m_sName = oFormTypeElement.AttributeValue("Name")
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return m_sName
        End Get
    End Property

End Class
