' Stores the outcome of a classification benchmark in a form XmlSerializer can write and read. The
' matrix constructor copies project-level precision, recall and both thresholds from the error
' matrix. SetProjectLevelCustomValues adds name, comment, master flag and date, and
' SetClassLevelValues derives per-class precision and recall from the same matrix. SaveXML and
' LoadXML persist the public fields under a root element named Benchmark through one shared
' serializer. The matrix itself is never written, so SetClassLevelValues needs an instance built
' from a matrix, not one loaded from file.
Option Strict On
Option Explicit On

Imports Galtarix.Cascade.Util
Imports Galtarix.Cascade.DlgUtil
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Stat

Imports System.Xml.Serialization
Imports Galtarix.Cascade.XDoc
Imports OEM
Imports System.IO
Imports System.Resources
Imports System.Windows.Forms
Imports Galtarix.ProjectBuilder.frmMain


<Serializable()> _
Public Class clsBenchmarkClassification

    ''' <summary>
    ''' Fields marked XmlAttribute become attributes of the Benchmark root; clsBenchmarkCommon reads
    ''' and rewrites the IsMaster attribute directly by that name.
    ''' </summary>
    <XmlAttribute()> _
    Public Name As String
    <XmlAttribute()> _
    Public CreatedDate As String
    <XmlAttribute()> _
    Public Comment As String
    <XmlAttribute()> _
    Public IsMaster As Boolean

    <XmlAttribute()> _
    Public Precision As Double
    <XmlAttribute()> _
    Public Recall As Double

    ''' <summary>
    ''' Private, so the serializer skips it; only the matrix constructor sets it, and it stays
    ''' Nothing after LoadXML.
    ''' </summary>
    Private m_ResultMatrix As AxCscErrorMatrix = Nothing

    <XmlAttribute()> _
    Public RelativeThreshold As Double
    <XmlAttribute()> _
    Public AbsoluteThreshold As Double

    ''' <summary>
    ''' Written as child elements; SetClassLevelValues and LoadXML replace the whole list rather
    ''' than adding to it.
    ''' </summary>
    Public BenchmarkClasses As New List(Of BenchmarkClass)
    <Serializable()>
    Public Class BenchmarkClass
        <XmlAttribute()> _
        Public Name As String
        Public Precision As Double
        Public Recall As Double
        ''' <summary>
        ''' Parameterless constructor required by XmlSerializer.
        ''' </summary>
        Public Sub New()

        End Sub

        Public Sub New(ByVal _name As String, ByVal _precision As Double, ByVal _recall As Double)
            Name = _name
            Precision = _precision
            Recall = _recall
        End Sub


    End Class

    Private Shared m_SerializerCached As XmlSerializer = Nothing

    Private Shared m_oResMgr As ResourceManager = New ResourceManager("Galtarix.ProjectBuilder.clsBenchmarkClassification_lng", GetType(clsBenchmarkClassification).Module.Assembly)

    ''' <summary>
    ''' Used by the serializer; it leaves the matrix Nothing and all figures at zero.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal _resultMatrix As AxCscErrorMatrix)
        m_ResultMatrix = _resultMatrix
        SetProjectLevelValues()
    End Sub

    Private Sub SetProjectLevelValues()
        If m_ResultMatrix IsNot Nothing Then
            Precision = m_ResultMatrix.Precision
            Recall = m_ResultMatrix.Recall
            RelativeThreshold = m_ResultMatrix.RelativeThreshold
            AbsoluteThreshold = m_ResultMatrix.AbsoluteThreshold
        End If
    End Sub

    Public Sub SetProjectLevelCustomValues(ByVal _name As String, ByVal _comment As String, ByVal _isMaster As Boolean, ByVal _createdDate As String)

        Name = _name
        CreatedDate = _createdDate
        Comment = _comment
        IsMaster = _isMaster

    End Sub

    ''' <summary>
    ''' For each project class with ID c, Correct is matrix cell (c, c) and DocCnt is the class's
    ''' reference count, and the false-positive sum adds cells (c, r) for every other class r.
    ''' Precision = Correct / (Correct + FalsePos) and Recall = Correct / DocCnt, so Correct 8,
    ''' FalsePos 2 and DocCnt 10 give 0.8 and 0.8.
    ''' </summary>
    Public Sub SetClassLevelValues(ByVal project As CscProject, ByVal rootNode As CscDocNode)
        Dim ActClass As CscClass
        BenchmarkClasses = New List(Of BenchmarkClass)
        Dim DocCnt As Integer
        Dim Row As Integer
        Dim nCol As Integer

        Dim NumDocs As Integer

        Dim Class_ID As Integer
        Dim ClassCnt As Integer
        Dim Correct As Integer
        Dim FalseNeg As Integer
        Dim FalsePos As Integer

        Dim strName As String
        Dim CorrSum As Integer

        ' These locals shadow the Precision and Recall fields, so the project-level figures are
        ' left unchanged.
        Dim Precision As Double
        Dim Recall As Double

        Dim FNSum As Integer
        Dim FPSum As Integer

        Dim RowClassID As Integer

        ClassCnt = project.ClassCount
        NumDocs = 0
        CorrSum = 0
        FNSum = 0
        FPSum = 0
        For nCol = 0 To ClassCnt - 1
            DocCnt = 0
            Correct = 0

            FalseNeg = 0
            FalsePos = 0
            Class_ID = project.ClassByIndex(nCol).ClassID

            ' Throws when the instance was built without a result matrix.
            Correct = m_ResultMatrix.GetDocumentCount((Class_ID), (Class_ID))
            DocCnt = m_ResultMatrix.RefDocCount((Class_ID))

            For Row = 0 To ClassCnt - 1
                RowClassID = project.ClassByIndex(Row).ClassID

                If RowClassID <> Class_ID Then
                    FalseNeg = (FalseNeg + m_ResultMatrix.GetDocumentCount((RowClassID), (Class_ID)))
                End If
            Next
            For Row = 0 To ClassCnt - 1
                RowClassID = project.ClassByIndex(Row).ClassID

                If RowClassID <> Class_ID Then
                    FalsePos = (FalsePos + m_ResultMatrix.GetDocumentCount((Class_ID), (RowClassID)))
                End If
            Next

            ' From here on, any error in this procedure, in this or any later iteration, is
            ' skipped and execution moves to the next statement.
            On Error Resume Next
            ActClass = project.ClassByID((Class_ID))
            If ActClass IsNot Nothing Then
                strName = ActClass.Name
            Else
                ' Fallback name made of the localized word for class plus the ID, used when the
                ' project has no class with that ID.
                strName = m_oResMgr.GetString("Class") & " " & CStr(Class_ID)
            End If
            ' Dividing with / would give NaN for a class never predicted or with no reference
            ' documents; these guards give such classes 0 instead.
            If (Correct + FalsePos) > 0 Then
                Precision = Correct / (Correct + FalsePos)
            Else
                Precision = 0
            End If

            If DocCnt > 0 Then
                Recall = Correct / DocCnt
            Else
                Recall = 0
            End If

            BenchmarkClasses.Add(New BenchmarkClass(strName, Precision, Recall))
            NumDocs += DocCnt
            CorrSum += Correct
            FNSum += FalseNeg
            FPSum += FalsePos
        Next
    End Sub

    Private Function GetSerializer() As XmlSerializer
        ' Cache serializer object for better performance.
        If (IsNothing(m_SerializerCached)) Then
            ' The root element name Benchmark matches what clsBenchmarkCommon looks for when it
            ' searches benchmark files.
            m_SerializerCached = New System.Xml.Serialization.XmlSerializer(GetType(clsBenchmarkClassification), New XmlRootAttribute("Benchmark"))

        End If
        Return m_SerializerCached
    End Function


    ' Load instance of settings from an XML file. 
    Public Sub LoadXML(ByVal fileName As String)
        Dim settings As clsBenchmarkClassification
        Dim fileStream As FileStream

        ' Only attempt to open the file here. This is the one place we'll handle
        ' errors here, and then only to pass an Exception with its own errorr message
        ' to the caller (so they will know which settings file can't be read).
        Try
            fileStream = New FileStream(fileName, FileMode.Open)
        Catch e As Exception
            Throw (e)
        End Try
        Try

            settings = New clsBenchmarkClassification()

            ' Deserialized into a separate instance whose values are then copied onto this one,
            ' since an object can't replace itself.
            settings = DirectCast(GetSerializer().Deserialize(fileStream), clsBenchmarkClassification)

        Catch e As Exception
            Throw (e)
        Finally
            ' Closes the stream whether or not deserialization succeeded.
            fileStream.Close()
        End Try

        CreatedDate = settings.CreatedDate
        Name = settings.Name
        Comment = settings.Comment
        IsMaster = settings.IsMaster
        Precision = settings.Precision
        Recall = settings.Recall
        RelativeThreshold = settings.RelativeThreshold
        AbsoluteThreshold = settings.AbsoluteThreshold

        ' The matrix isn't restored, so per-class figures come only from the file.
        BenchmarkClasses = settings.BenchmarkClasses
    End Sub


    ' Save instance of settings to an XML file.
    Public Sub SaveXML(ByVal fileName As String)
        Dim outFile As Xml.XmlTextWriter
        ' Only attempt to open the file here. This is the one place we'll handle
        ' errors here, and then only to pass an Exception with its own errorr message
        ' to the caller (so they will know which settings file can't be read).
        Try
            ' Creates or overwrites the file as UTF-8 with indented output.
            outFile = New Xml.XmlTextWriter(fileName, System.Text.Encoding.UTF8)

            outFile.Formatting = Xml.Formatting.Indented

        Catch e As Exception
            Throw (e)

        End Try

        Try

            GetSerializer().Serialize(outFile, Me)

        Catch e As Exception
            Throw (e)
        Finally
            outFile.Close()
        End Try

    End Sub


End Class
