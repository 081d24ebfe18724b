Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

''' <summary>
''' Hands the database lookup and the locator alternatives dialogs to other programs.
''' </summary>
Public Class DatabaseDialogs

    ''' <summary>
    ''' The chosen record's data, or an empty array.
    ''' </summary>
    Public Function ShowSearchDialog(ByVal oDB As CscDatabase) As String()
        Using Dialog As New frmDBLookup
            Return Dialog.ShowSearchDialog(oDB)
        End Using
    End Function

    ''' <summary>
    ''' The 0-based index of the chosen alternative, or -1.
    ''' </summary>
    Public Function ShowSelectionDialog(ByVal oLocatorField As CscXDocField) As Integer
        Using Dialog As New frmLocAlternatives
            Return Dialog.ShowSelectionDialog(oLocatorField)
        End Using
    End Function

End Class
