' Stacks several single-result bars vertically to show a classification result: the final class
' first, then the other best-scoring classes that still exist in the active project. Bars are kept
' in m_vResGraph. Each is created with this control's colors, its parent control and, when a
' project is set, its confidence threshold, and later changes to colors or project are pushed to
' bars that already exist. ShowCscResult counts how many rows a result needs, rebuilds the bars
' only when that count changes, fills them, and then widens each bar to the control width so it
' lays itself out. Until a result is shown, three placeholder bars with sample values appear once
' the window handle is created.
Option Strict Off

Option Explicit On 
Imports Galtarix.Cascade.Project

Partial Public Class CscResultsGraph
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    ' Default sizings for graph bar component
    Public Const DFLT_CLASSCOUNT As Integer = 3
    ''' <summary>
    ''' Vertical gap in pixels above the first bar.
    ''' </summary>
    Public Const DFLT_BORDEROFFSET As Integer = 10

#Region "Private Members"
    ''' <summary>
    ''' Supplies the localized "Class" and "classdeleted" strings used for bar names.
    ''' </summary>
    Private m_oResMgr As System.Resources.ResourceManager

    ' Array for results graph bars
    Private m_vResGraph() As CscResultGraph
    ''' <summary>
    ''' Number of bars currently built; ShowCscResult rebuilds only when the count it needs differs
    ''' from this.
    ''' </summary>
    Private m_CurrentClassCount As Integer
    Private m_InvalidGraphColor As Color = SystemColors.HotTrack   'Color of graph when class confidence is below threshold level
    Private m_ValidGraphColor As Color = Color.Green      'Color of graph when class confidence is equal or over the threshold level
    Private m_ValidUnconfidentGraphColor As Color = Color.Yellow

    ' pointer to the active project
    Private m_CscProject As CscProject = Nothing

    ''' <summary>
    ''' Percentage (MinConfidence * 100), and 0 until a project is set. It is pushed to bars that
    ''' exist when CscProject is assigned and to bars built later while a project is set.
    ''' </summary>
    Private m_ConfidenceThreshold As Double
    ''' <summary>
    ''' Upper limit on the rows ShowCscResult fills; changing it builds nothing new until the next
    ''' result is shown.
    ''' </summary>
    Private m_ClassCount As Integer = DFLT_CLASSCOUNT
    Private m_MyParentCtl As ctlClassificationResults
#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Looks up the named resource set in the assembly that contains frmMain.
        m_oResMgr = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.CscResultsGraph_lng", GetType(frmMain).Module.Assembly)
    End Sub

#End Region

    ''' <summary>
    ''' Replaces the array with lCnt new bars but neither removes nor disposes the previous ones, so
    ''' callers clear first, as ShowCscResult does through ClearControl. With lCnt 0 the array is
    ''' empty and the loop does nothing.
    ''' </summary>
    Private Sub CreateResultGraphs(ByVal lCnt As Integer, Optional ByVal bSetDefaults As Boolean = True)
        Dim lRow As Integer

        Dim OriginalConfidence As Double
        OriginalConfidence = 1

        ReDim m_vResGraph(lCnt - 1)
        For lRow = LBound(m_vResGraph) To UBound(m_vResGraph)
            m_vResGraph(lRow) = New CscResultGraph
            ' Each bar is one pixel taller than its default, and that height is the row pitch
            ' ResultStackOrder uses.
            Me.m_vResGraph(lRow).Size = New System.Drawing.Size(m_vResGraph(lRow).Width, m_vResGraph(lRow).Height + 1)


            With m_vResGraph(lRow)
                .ValidGraphColor = m_ValidGraphColor
                .ValidUnconfidentGraphColor = m_ValidUnconfidentGraphColor
                .InvalidGraphColor = m_InvalidGraphColor
                .ParentCtrl = m_MyParentCtl
                ' Without a project each bar keeps its own default threshold of 70.
                If Not m_CscProject Is Nothing Then .ConfidenceThreshold = m_ConfidenceThreshold

                If bSetDefaults Then
                    ' Set the default screen data
                    .ClassName = m_oResMgr.GetString("Class") & lRow
                    ' Make sure the last value isn't 0
                    .ClassConfidence = OriginalConfidence / 1.3
                    ' Each sample bar takes 1/1.3 of what remains, so three rows show about 76.9%,
                    ' 17.8% and 4.1%, falling but never reaching 0.
                    OriginalConfidence = OriginalConfidence - (OriginalConfidence / 1.3)
                Else
                    .ClassName = ""
                    ' Blank rows start at 0%, so their bars have zero width until ShowCscResult
                    ' fills them.
                    .ClassConfidence = 0
                End If
            End With
        Next lRow

        Me.Controls.AddRange(m_vResGraph)

        ResultStackOrder()

        m_CurrentClassCount = lCnt
    End Sub

    Private Sub ResultStackOrder()
        ' Positions the graph bar objects
        Dim lRow As Integer

        ' Arrange the bar objects
        For lRow = LBound(m_vResGraph) To UBound(m_vResGraph)
            With m_vResGraph(lRow)
                ' Row y is the row index times the bar height plus the 10-pixel offset; with
                ' 25-pixel bars, row index 2 sits at y = 60.
                .Location = New System.Drawing.Point(0, (lRow * m_vResGraph(lRow).Height) + DFLT_BORDEROFFSET)
            End With
        Next lRow
    End Sub

    Public Property ParentCtrl() As ctlClassificationResults
        Get
            ParentCtrl = m_MyParentCtl
        End Get
        Set(ByVal Value As ctlClassificationResults)
            m_MyParentCtl = Value
        End Set
    End Property
    Public Property InvalidGraphColor() As System.Drawing.Color
        Get
            Return m_InvalidGraphColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_InvalidGraphColor = Value

            ' Bars built later copy the stored color in CreateResultGraphs, so only existing bars
            ' need updating here.
            If Not m_vResGraph Is Nothing Then
                Dim lRow As Integer

                For lRow = LBound(m_vResGraph) To UBound(m_vResGraph)
                    m_vResGraph(lRow).InvalidGraphColor = m_InvalidGraphColor
                Next lRow
            End If
        End Set
    End Property

    Public Property ValidGraphColor() As System.Drawing.Color
        Get
            Return m_ValidGraphColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_ValidGraphColor = Value

            If Not m_vResGraph Is Nothing Then
                Dim lRow As Integer

                For lRow = LBound(m_vResGraph) To UBound(m_vResGraph)
                    m_vResGraph(lRow).ValidGraphColor = m_ValidGraphColor
                Next lRow
            End If
        End Set
    End Property

    Public Property ValidUnconfidentGraphColor() As System.Drawing.Color
        Get
            Return m_ValidUnconfidentGraphColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_ValidUnconfidentGraphColor = Value

            If Not m_vResGraph Is Nothing Then
                Dim lRow As Integer

                For lRow = LBound(m_vResGraph) To UBound(m_vResGraph)
                    m_vResGraph(lRow).ValidUnconfidentGraphColor = m_ValidUnconfidentGraphColor
                Next lRow
            End If
        End Set
    End Property


    Public Property CscProject() As CscProject
        Get
            CscProject = m_CscProject
        End Get
        Set(ByVal Value As CscProject)
            m_CscProject = Value
            ' when activating a project, reset the graph values
            If Not m_CscProject Is Nothing Then
                ' Assigning Nothing leaves the previous threshold and the bars untouched.
                m_ConfidenceThreshold = m_CscProject.MinConfidence * 100
                If Not m_vResGraph Is Nothing Then
                    Dim lRow As Integer

                    For lRow = LBound(m_vResGraph) To UBound(m_vResGraph)
                        m_vResGraph(lRow).ConfidenceThreshold = m_ConfidenceThreshold
                    Next lRow
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ConfidenceThreshold() As Double
        Get
            ConfidenceThreshold = m_ConfidenceThreshold
        End Get
    End Property

    Public Property ClassCount() As Integer
        Get
            ClassCount = m_ClassCount
        End Get
        Set(ByVal Count As Integer)
            m_ClassCount = Count
        End Set
    End Property

    ''' <summary>
    ''' Skips removal when m_vResGraph is not yet allocated. It leaves an empty array rather than
    ''' Nothing, so later loops simply skip.
    ''' </summary>
    Public Sub ClearControl()
        Dim lRow As Integer
        If Not m_vResGraph Is Nothing Then
            For lRow = LBound(m_vResGraph) To UBound(m_vResGraph)
                ' Each bar is detached from this control's Controls collection before it is
                ' disposed.
                Me.Controls.Remove(m_vResGraph(lRow))
                m_vResGraph(lRow).Dispose()
            Next lRow
        End If
        ReDim m_vResGraph(-1)
        m_CurrentClassCount = 0
    End Sub

    Public Sub ShowCscResult(ByVal pRes As CscResult, ByVal bUnconfidentClass As Boolean)
        Dim lRow As Integer
        Dim i As Integer
        Dim nClassID As Integer
        Dim ActualClassCount As Integer
        Dim FinalResClassID As Integer
        Dim pClass As CscClass

        ' Without a project, class ids cannot be resolved, so the display is left as it is.
        If m_CscProject Is Nothing Then
            Exit Sub
        End If

        ' A missing result empties the graph entirely.
        If pRes Is Nothing Then
            ClearControl()

            CscResultsGraph_Resize(Me, System.EventArgs.Empty)
            Exit Sub
        End If

        ActualClassCount = 0
        ' When a final class exists it always takes the first row; otherwise FinalResClassID stays
        ' 0, which both passes skip like any id 0.
        If pRes.FinalClassCount > 0 Then
            ' the result has sure a final class
            ' so don't overwrite this item in the result array !
            FinalResClassID = pRes.FinalClassId(0)
            ActualClassCount = 1
        End If

        ' This first pass only counts rows, skipping the final class, id 0 and ids the project no
        ' longer knows, and stops once the limit is reached. With a limit of 3, final id 5 and
        ' best ids 5, 2, 0, 7, 9 all known, the count goes 1, then 2 for id 2 and 3 for id 7, and
        ' id 9 is never reached.
        For i = 0 To pRes.NumberOfConfidences - 1
            nClassID = pRes.BestClassId(i)
            If nClassID <> FinalResClassID And nClassID <> 0 Then
                ' Make sure the class is still valid
                pClass = m_CscProject.ClassById(nClassID)
                If Not pClass Is Nothing Then
                    ActualClassCount = ActualClassCount + 1
                End If
            End If

            ' Have we exceeded the expected number of classes?
            If ActualClassCount >= m_ClassCount Then
                Exit For
            End If
        Next i

        ' Rebuilding yields blank rows; when the count is unchanged the existing rows are reused
        ' and overwritten below.
        If ActualClassCount <> m_CurrentClassCount Then
            ClearControl()

            CreateResultGraphs(ActualClassCount, False)
        End If

        With pRes
            ' Display the results for the final result from the cscresult object
            lRow = 0
            ' FinalResClassID is nonzero only when the final class was counted, so row 0 exists
            ' here; only this row receives the caller's unconfident flag.
            If FinalResClassID > 0 Then
                ' Get the result for each class from the confidences
                m_vResGraph(0).SetClassState(.Confidence(FinalResClassID), .ResultType(FinalResClassID), bUnconfidentClass)
                pClass = m_CscProject.ClassById(FinalResClassID)

                If pClass Is Nothing Then
                    ' Shows the localized placeholder name when the class lookup fails.
                    m_vResGraph(0).ClassName = m_oResMgr.GetString("classdeleted")
                Else
                    m_vResGraph(0).ClassName = m_CscProject.ClassById(FinalResClassID).Name
                End If

                lRow = 1
            End If

            ' The second pass applies the same filter in the same order as the first, so the rows
            ' line up with the counted classes, and the UBound check stops it at the row limit.
            For i = 0 To pRes.NumberOfConfidences - 1
                nClassID = pRes.BestClassId(i)

                ' Make sure the class is still valid
                pClass = m_CscProject.ClassById(nClassID)

                If lRow <= UBound(m_vResGraph) And
                   nClassID <> FinalResClassID And
                   nClassID <> 0 And
                   Not pClass Is Nothing Then
                    If nClassID <> FinalResClassID Then
                        ' Get the result for each class from the confidences
                        m_vResGraph(lRow).SetClassState(.Confidence(nClassID), .ResultType(nClassID), False)
                        pClass = m_CscProject.ClassById(nClassID)

                        If pClass Is Nothing Then
                            m_vResGraph(lRow).ClassName = m_oResMgr.GetString("classdeleted")
                        Else
                            m_vResGraph(lRow).ClassName = m_CscProject.ClassById(nClassID).Name
                        End If

                        lRow = lRow + 1
                    End If
                End If
            Next i
        End With

        ' New bars need the control width applied so that their own Resize handler lays out the
        ' strip and the name box.
        CscResultsGraph_Resize(Me, System.EventArgs.Empty)
    End Sub

    Private Sub CscResultsGraph_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleCreated
        ' Builds the sample rows only if no array exists yet, using DFLT_CLASSCOUNT rather than
        ' ClassCount. After ClearControl the array is empty rather than Nothing, so a recreated
        ' handle does not bring the samples back.
        If m_vResGraph Is Nothing Then
            CreateResultGraphs(DFLT_CLASSCOUNT)
        End If
    End Sub

    Private Sub CscResultsGraph_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ParentChanged

    End Sub

    Private Sub CscResultsGraph_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Not m_vResGraph Is Nothing Then
            Dim lRow As Integer

            For lRow = LBound(m_vResGraph) To UBound(m_vResGraph)
                ' Setting each bar one pixel narrower than this control fires that bar's own
                ' Resize layout.
                m_vResGraph(lRow).Width = Me.Width - 1
            Next lRow
        End If
    End Sub

    Private Sub CscResultsGraph_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load and DockChanged reuse the resize logic so the bars fit the control's current width.
        CscResultsGraph_Resize(sender, e)
    End Sub

    Private Sub CscResultsGraph_DockChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DockChanged
        CscResultsGraph_Resize(sender, e)
    End Sub

End Class
