Imports System.IO
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image

''' <summary>
''' Loads and saves projects, batches, documents and images. With high availability a file operation that
''' fails on file access is tried again every MilliSecondsBetweenTries until MaxRetrySeconds have passed.
''' </summary>
Public Class HAFileOperations

    ''' <summary>
    ''' These three shared settings apply to every later call in the class until
    ''' InitializeHAParameters runs again. Before that first call, high availability is off, so any
    ''' failure is thrown at once.
    ''' </summary>
    Private Shared m_bHighAvailability As Boolean = False
    Private Shared m_MaxRetrySeconds As Integer = 0
    Private Shared m_MilliSecondsBetweenTries As Integer = 0

    Public Shared Sub InitializeHAParameters(ByVal bHighAvailability As Boolean, ByVal MaxRetrySeconds As Integer, ByVal MilliSecondsBetweenTries As Integer)
        m_bHighAvailability = bHighAvailability
        m_MaxRetrySeconds = MaxRetrySeconds
        m_MilliSecondsBetweenTries = MilliSecondsBetweenTries
    End Sub

    ''' <summary>
    ''' Runs FileOperation until it returns. The When filter catches only IOException or
    ''' UnauthorizedAccessException, and only while high availability is on and the deadline has not
    ''' passed; any other failure propagates unchanged. Example: with 10 seconds and 500 ms, it
    ''' makes about twenty retries, fewer when each try takes time itself.
    ''' </summary>
    Private Shared Function Retry(Of T)(ByVal FileOperation As Func(Of T)) As T
        Dim LastTry As Date = Now.AddSeconds(m_MaxRetrySeconds)
        Do
            Try
                Return FileOperation()
            Catch ex As Exception When m_bHighAvailability AndAlso (TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException) AndAlso Now < LastTry
                Threading.Thread.Sleep(m_MilliSecondsBetweenTries)
            End Try
        Loop
    End Function

    Public Shared Sub HA_LoadProject(ByVal oProject As CscProject, ByVal sFilename As String, ByRef sStep As String)
        ' sStep is filled in before the load, so it already names the step and file if the load
        ' throws.
        sStep = "HA_LoadProject(sFilename:" & sFilename & ")"
        ' The lambda returns True only to fit Func(Of T); Retry's result is discarded, as in the
        ' save methods.
        Retry(Function()
                  oProject.Load(sFilename)
                  Return True
              End Function)
    End Sub

    Public Shared Function HA_LoadRootXFolder(ByVal sFilename As String) As Galtarix.Cascade.XDoc.CscXFolder
        Return Retry(Function()
                         ' Each try starts from a new CscXFolder.
                         Dim oFolder As New Galtarix.Cascade.XDoc.CscXFolder
                         oFolder.Load(sFilename)
                         Return oFolder
                     End Function)
    End Function

    Public Shared Function HA_LoadXDocFromXDocInfo(ByVal oXDocInfo As CscXDocInfo) As Galtarix.Cascade.XDoc.CscXDocument
        Return Retry(Function()
                         ' FileNotFoundException derives from IOException, so a document file that
                         ' is missing is retried like a locked one.
                         If Not File.Exists(oXDocInfo.FileName) Then Throw New FileNotFoundException("The document file does not exist.", oXDocInfo.FileName)
                         Return oXDocInfo.XDocument
                     End Function)
    End Function

    Public Shared Sub HA_SaveXDocument(ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument)
        Retry(Function()
                  oXDoc.Save()
                  Return True
              End Function)
    End Sub

    Public Shared Sub HA_SaveImage(ByVal oImage As CscImage, ByVal sFilename As String)
        Retry(Function()
                  oImage.Save(sFilename, oImage.FileFormat)
                  Return True
              End Function)
    End Sub

    Friend Shared Sub HA_SaveRootXFolder(ByVal oFolder As Galtarix.Cascade.XDoc.CscXFolder)
        Retry(Function()
                  ' The folder is saved to the file name it already carries.
                  oFolder.Save(oFolder.FileName)
                  Return True
              End Function)
    End Sub

End Class
