' Defines the contract for page profile editor controls: Init before use, Modified events,
' SaveChanges, Deinit and a help context ID.
Option Strict On
Option Explicit On 

Imports Galtarix.Memphis.Forms

Public Interface IPageRecogProfileControl
    Event Modified()
    Sub Init(ByRef Profile As IMpsPageRecogProfile, ByVal Profiles As MpsRecogProfiles)
    Sub Deinit()
    Sub SaveChanges()
    Function GetContextID() As Integer
End Interface
