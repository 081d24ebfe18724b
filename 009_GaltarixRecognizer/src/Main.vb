' Holds one module-wide RegSection string that any code in the assembly can read or replace
' through a plain property.
Option Strict On
Option Explicit On 

Public Module Main
    Private m_sRegSection As String
    Public Property RegSection() As String
        Get
            RegSection = m_sRegSection
        End Get
        Set(ByVal Value As String)
            m_sRegSection = Value
        End Set
    End Property
End Module
