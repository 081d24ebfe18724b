Imports System.IO
Imports DBLiteOpt
Imports Galtarix.AC7.BatchDef
Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.Cascade.XDoc

''' <summary>
''' The knowledge base learning step: it takes the batches waiting for it on the capture host and adds their documents,
''' each under its document class, to the learn set of the batch class's project: the folder Learnset beside the
''' project, one sub-folder a class, as the document engine reads a learn set.
''' </summary>
Public Class clsKBModule

    Private m_oLogin As ACDB.Login2

    Public Sub New(ByVal oOwner As Object, ByVal sPrivateFolder As String)
    End Sub

    ''' <summary>
    ''' Logs in to the capture host; False with the reason in strError when it fails.
    ''' </summary>
    Public Function Login(ByRef strError As String, ByVal bInteractive As Boolean, ByVal sUsername As String, ByVal sPassword As String) As Boolean
        Try
            m_oLogin = New ACDB.Login2
            m_oLogin.Login(sUsername, sPassword)
            Return True
        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try
    End Function

    Public Sub Logout()
        If m_oLogin IsNot Nothing Then m_oLogin.Logout()
    End Sub

    ''' <summary>
    ''' Learns the batch lBatchId, or with 0 the next batch waiting for learning. Documents without a document class
    ''' are not learned. A failed batch stays in the queue with its error.
    ''' </summary>
    Public Sub ProcessBatch(ByVal lBatchId As Integer, ByVal bShowNoBatchMessage As Boolean)
        Dim oBatch As ACDB.Batch = m_oLogin.OpenBatch(lBatchId, MODULE_KBMODULE_UNIQUEID)
        If oBatch Is Nothing Then Return

        Try
            Using oSetup As New ACSetup(oBatch)
                Dim sProject As String = Path.Combine(AscentInfo.ServerPath, LocalDBFolder, PublishFolder, oSetup.GetBatchClassCSSValue(CSS_BC_PROJECT))
                Dim oDocuments As ACDataElementCollection = oBatch.ExtractRuntimeACDataElement(0).FindChildElementByName("Documents").FindChildElementsByName("Document")
                For i As Integer = 1 To oDocuments.Count
                    Dim sClass As String = oSetup.GetDocClassName(oDocuments(i).AttributeValue("FormTypeName"))
                    If sClass.Length > 0 Then
                        Dim oXDoc As New CscXDocument
                        Dim oPages As ACDataElementCollection = oDocuments(i).FindChildElementsByName("Page")
                        For nPage As Integer = 1 To oPages.Count
                            oXDoc.CDoc.SourceFiles.AppendFile(Path.Combine(AscentInfo.ServerPath, oPages(nPage).AttributeValue("ImageFile")), "")
                        Next
                        oXDoc.ExtractionClass = sClass
                        Dim sClassFolder As String = Path.Combine(Path.GetDirectoryName(sProject), "Learnset", sClass)
                        Directory.CreateDirectory(sClassFolder)
                        oXDoc.Save(Path.Combine(sClassFolder, String.Format("{0}_{1}_{2}.xdc", oBatch.ID, oBatch.Name, i)))
                    End If
                Next
            End Using
            oBatch.Close(True, "")
        Catch ex As Exception
            oBatch.Close(False, ex.Message)
        End Try
    End Sub

End Class
