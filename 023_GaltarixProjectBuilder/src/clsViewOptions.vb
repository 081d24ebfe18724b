Imports Galtarix.Cascade.Project

''' <summary>
''' The settings of a classifier view that the project does not keep itself: its classifier, and
''' where its learn set comes from.
''' </summary>
Public Class clsViewOptions

    Public Enum eLSManagement
        eLSMEmpty
        eLSMCopy
        eLSMReference
        eLSMShareWithExView
    End Enum

    Public ViewName As String = ""
    Public ClassifierType As String = ""
    Public ClassifierDocType As String = ""
    Public ExistingLearnsetPath As String = ""
    Public ExistingLearnsetFilemask As String = ""
    Public bUseExistingLearnset As Boolean
    Public bCreateAddClasses As Boolean
    Public bSupportLearnset As Boolean
    Public bSupportInstructions As Boolean
    Public LearnsetManagement As eLSManagement = eLSManagement.eLSMEmpty
    Public LearnsetSharedView As String = ""
    Public Learnset As New CscFileDocSet

End Class
