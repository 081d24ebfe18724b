Option Strict On
Option Explicit On

''' <summary>
''' The configuration folder of the capture server path.
''' </summary>
Public Class ACConfig

    Private m_sConfigPath As String

    Public Sub New(ByVal sServerPath As String)
        m_sConfigPath = sServerPath & "\Config"
    End Sub

End Class
