Option Strict On
Option Explicit On

Imports DBLiteOpt

''' <summary>
''' The batch class of the batch, as found by ACSetup.
''' </summary>
Public Class ACBatchClass
    Implements IDisposable

    Private m_oBatchClassElement As ACDataElement

    Public Sub New(ByVal oBatchClassElement As ACDataElement)
        m_oBatchClassElement = oBatchClassElement
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_oBatchClassElement = Nothing
    End Sub

End Class
