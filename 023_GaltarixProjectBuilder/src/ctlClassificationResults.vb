Imports Galtarix.Cascade.Project

''' <summary>
''' The classification result of one document: a bar for each class, with the icon and text of
''' its result type.
''' </summary>
Public Class ctlClassificationResults
    Inherits UserControl

    Friend WithEvents CscResultsGraph1 As New CscResultsGraph

    Public Sub New()
        CscResultsGraph1.Dock = DockStyle.Fill
        CscResultsGraph1.ParentCtrl = Me
        Controls.Add(CscResultsGraph1)
    End Sub

    Public Sub ShowDocNode(ByVal DocNode As CscDocNode, ByVal Project As CscProject)
        ' The graph is cleared first, so a missing node, project or result leaves it empty instead
        ' of showing the previous document.
        CscResultsGraph1.ClearControl()
        If DocNode Is Nothing OrElse Project Is Nothing Then Exit Sub
        ' Only the result stored under the project's classification result tag is shown.
        Dim oResult As CscResult = DocNode.GetResult(Project.ClsResultRepTag)
        If oResult Is Nothing Then Exit Sub
        CscResultsGraph1.CscProject = Project
        CscResultsGraph1.ShowCscResult(oResult, False)
    End Sub

    Public Function GetIconFromResType(ByVal ResType As CscResultType, ByVal bSmall As Boolean) As Icon
        ' Final results get the information icon, and candidates and every other type get the
        ' question icon. With bSmall, a 16 by 16 icon is built from it.
        Dim oIcon As Icon = If(ResType = CscResultType.cscResultTypeFinal, SystemIcons.Information, SystemIcons.Question)
        Return If(bSmall, New Icon(oIcon, 16, 16), oIcon)
    End Function

    Public Function GetStringFromResType(ByVal ResType As CscResultType) As String
        Select Case ResType
            Case CscResultType.cscResultTypeFinal
                Return "Final class"
            Case CscResultType.cscResultTypeCandidate
                Return "Candidate"
            Case Else
                Return "Not classified"
        End Select
    End Function

    Public Function GetStringFromRes(ByVal sText As String) As String
        ' Prefixes a single space to the text, so "Invoice" becomes " Invoice".
        Return " " & sText
    End Function
End Class
