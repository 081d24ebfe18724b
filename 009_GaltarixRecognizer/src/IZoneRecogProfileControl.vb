' Defines the contract for zone profile editor controls: Init, Modified events, CanClose with a
' reason, SaveChanges and a help context ID.
Option Strict On
Option Explicit On 

Imports Galtarix.Memphis.Forms

Public Interface IZoneRecogProfileControl
    Event Modified()
    Sub Init(ByRef Profile As IMpsZoneRecogProfile)
    Sub SaveChanges()
    Function CanClose(ByRef Msg As String) As Boolean
    Function GetContextID() As Integer
End Interface
