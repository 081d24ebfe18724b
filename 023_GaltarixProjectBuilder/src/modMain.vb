' Holds the builder's shared module state and general helpers: the OEM interface object, the main
' form reference, registry section names, an ancestor test over project classes, copying of a
' document's classification result into a document node, tree width sizing and a handler for
' unhandled thread exceptions. The helpers do not call each other. ResumeStartUp and the license
' module both use m_IOEM, so it has to be assigned before either runs.
#Region "  Imports  "

Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Management
Imports Galtarix.Cascade

#End Region

Public Module modMain

#Region " Declarations "

   Friend Const ROOT_NAMESPACE As String = "Galtarix.ProjectBuilder"

	Public Const REG_SEC_PROJECT_BUILDER As String = "ProjectBuilder"
	Public Const REG_SEC_EXTRACTION_BENCHMARK As String = "ExtractionBenchmark"
   Public Const REG_SEC_SCRIPT As String = "Script"
	Public Const REG_SEC_APPLICATIONSETTINGS As String = "Settings"
	Public Const REG_SEC_TRAINING As String = "Training"

	Public Const CLASSIFCATION_RESULT_FIELDNAME As String = "Classification Result"

   ''' <summary>
   ''' Shared OEM interface object used by ResumeStartUp and by the license checks; nothing here
   ''' assigns it, so it must be set before they are called.
   ''' </summary>
   Public m_IOEM As OEM.IOEM_ProjectBuilder
   Friend pfrmMain As frmMain
   Friend g_ClosingApplication As Boolean = False

#End Region

   Public Sub ResumeStartUp()
     m_IOEM.HideSplash()
   End Sub


#Region " Class functions : Checks if a class is a parent of another class in a tree structure "

       ''' <summary>
       ''' Walks upward from pChild's parent through ParentClass and returns True at the first
       ''' ancestor whose Name equals pParent's Name, so a direct parent counts and the class itself
       ''' does not; returns False once the chain ends. For A &gt; B &gt; C, IsChild(A, C) checks B,
       ''' then A, and returns True.
       ''' </summary>
       Public Function IsChild(ByVal pParent As Project.CscClass, ByVal pChild As Project.CscClass) As Boolean

           'No parent at all -> can't be a child
           If pChild.ParentClass Is Nothing Then Return False

           Dim Cls As Project.CscClass = pChild.ParentClass
           Do While Not Cls Is Nothing
               If Cls Is Nothing Then
                   'oops, we've reached the end of the parent chain
                   Return True
               ElseIf Cls.Name = pParent.Name Then
                   'We've found our match -> is a child
                   Return True
               End If
               Cls = Cls.ParentClass
           Loop

           Return False
       End Function

#End Region

#Region " XDoc: Update representations from classification result "

   ''' <summary>
   ''' Rebuilds the node's classification representation from the XDoc's result; the old
   ''' representation with the project's tag is removed and ClsClassID is reset to 0 first, so a
   ''' document without a result ends up with neither.
   ''' </summary>
   Public Sub CopyClsResult(ByVal oProject As Project.CscProject, _
                            ByVal SubNode As Project.CscDocNode, _
                            ByVal XDocNode As Project.CscXDocNode)
     Dim iId As Integer
     Dim NewResult As New Project.CscResultClass
     Dim ClsResult As Project.CscResult = XDocNode.XDoc.ClassificationResult
     If SubNode.Representations.ItemByType(oProject.ClsResultRepTag) Is Nothing = False Then
       SubNode.Representations.Remove(oProject.ClsResultRepTag)
     End If

     SubNode.ClsClassID = 0
     If ClsResult Is Nothing = False Then
       ' Sized MaxClassId + 1 and filled for ids 1 to MaxClassId; with MaxClassId 3 the result
       ' gets 4 slots, and ids 1, 2 and 3 are copied with their confidence and result type.
       NewResult.Initialize(oProject.MaxClassId + 1)

       For iId = 1 To oProject.MaxClassId
         NewResult.SetResultItem(iId, ClsResult.Confidence(iId), ClsResult.ResultType(iId))
       Next iId

       NewResult.RepType = oProject.ClsResultRepTag
       SubNode.Representations.Append(NewResult)

       ' Only the first final class becomes the node's class; with no final class, ClsClassID
       ' stays 0.
       If ClsResult.FinalClassCount > 0 Then
         SubNode.ClsClassID = ClsResult.FinalClassId(0)
       End If
     End If
   End Sub

#End Region

#Region " Gui functions "

	Public Sub SetTreeWidth(ByVal pTree As Memphis.TreeGrid.MpsTreeGrid)

     Dim lWidth As Integer 'width to fit all columns
     Dim lColumn As Integer

     For lColumn = 0 To pTree.Columns - 1
       lWidth = lWidth + pTree.ColumnWidth(CShort(lColumn))
     Next lColumn

     ' Sum of all column widths plus a 100-unit margin, so columns of 120 and 80 give an extent of
     ' 300.
     pTree.HorizontalExtent = lWidth + 100

   End Sub

#End Region

#Region " CustomExceptionHandler - Handles the unexpected Exceptions "
	Friend Class CustomExceptionHandler
		''' <summary>
		''' The answer starts as Cancel, so only an explicit Abort from the dialog ends the program;
		''' if the dialog itself fails, a plain fatal message is shown and the application exits
		''' whatever button is picked.
		''' </summary>
		Public Sub OnThreadException(ByVal sender As System.Object, ByVal t As System.Threading.ThreadExceptionEventArgs)

               Dim theErrorDialog As Galtarix.Shared.dlgErrorMessage
               Dim theAnswer As DialogResult
               theAnswer = DialogResult.Cancel
               theErrorDialog = New Galtarix.Shared.dlgErrorMessage()
               Try
                   theAnswer = theErrorDialog.ShowError(t.Exception, "", "", True)
               Catch
                   ' Fatal Error
                   Try
                       MessageBox.Show("Fatal Error", "Fatal Error", MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Stop)
                   Finally
                       Application.Exit()
                   End Try
               End Try

               If theAnswer = DialogResult.Abort Then
                   Application.Exit()
               End If


           End Sub
	End Class
	Public Enum DocViewerSource
		DocViewerFromUnknown = 0
		DocViewerFromTrainset = 2
		DocViewerFromSelection = 3
           DocViewerFromExtrationTrainset = 4
           DocViewerFromMyNewSamples = 5
           DocViewerFromXFolder = 6
	End Enum
#End Region
   End Module
