' Defines two Friend constants shared across the assembly, including the root namespace name.
Option Explicit On
Imports Galtarix.AC7.BatchDef.RV

Module Main
    Friend Const ROOT_NAMESPACE As String = "Galtarix.AC7.BatchDef"
    Friend Const ES As String = ""
End Module
