' Draws one classification result as a row: a label with the confidence as a percentage, a colored
' bar whose width is that share of a background strip, and a text box holding the class name.
' Confidence is passed in as a fraction but stored on a 0–100 scale, and the threshold field is
' kept on that same percent scale. In the property setters the bar color comes from comparing
' confidence with the threshold. In SetClassState it comes from the low bit of the result type,
' and that method also shows a class icon and description through the parent results control.
' Resizing lays out the strip and text box again and rescales the bar to the stored confidence.
Option Strict Off
Option Explicit On 

Imports System
Imports Microsoft.VisualBasic
Imports Galtarix.Cascade.Project

<Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> Partial Public Class CscResultGraph
    Inherits System.Windows.Forms.UserControl

#Region "Constants"
    ''' <summary>
    ''' These constants are on the fraction scale that the ClassConfidence setter accepts, while
    ''' m_ClassConfidence and m_ConfidenceThreshold hold percentages, so 0.7 here corresponds to 70
    ''' there.
    ''' </summary>
    Public Const CONFIDENCE_THRESHOLD As Double = 0.7
    Public Const MAX_CLASS_CONFIDENCE As Double = 1
#End Region

#Region "Private Fields"
    Private m_Stretch As Boolean = True
    ''' <summary>
    ''' Percent scale: 100 means the bar fills the whole background strip.
    ''' </summary>
    Private m_ClassConfidence As Double = 100
    ''' <summary>
    ''' Percent, compared directly with m_ClassConfidence; the ConfidenceThreshold setter stores its
    ''' argument unscaled, so callers must pass a percentage such as 70.
    ''' </summary>
    Private m_ConfidenceThreshold As Double = 70
    Private m_InvalidGraphColor As Color = SystemColors.HotTrack         'Color of graph when class confidence is below threshold level
    Private m_ValidGraphColor As Color = Color.Green      'Color of graph when class confidence is equal or over the threshold level
    ''' <summary>
    ''' Replaces the valid color whenever m_bUnconfidentClass is set and the bar is not in the
    ''' invalid state.
    ''' </summary>
    Private m_ValidUnconfidentGraphColor As Color = Color.Yellow
    Private m_MyParentCtl As ctlClassificationResults
    ''' <summary>
    ''' Set by SetClassState or IsUnconfidentClass and read by the color logic to choose between the
    ''' two valid colors.
    ''' </summary>
    Private m_bUnconfidentClass As Boolean
#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Property ParentCtrl() As ctlClassificationResults
        Get
            ParentCtrl = m_MyParentCtl
        End Get
        Set(ByVal Value As ctlClassificationResults)
            m_MyParentCtl = Value
        End Set
    End Property

    Public Property ControlBackColor() As System.Drawing.Color
        Get
            ControlBackColor = BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' The text box and label get the same color so the row reads as one surface; the
            ' getter reads back only the control's own BackColor.
            txtClass.BackColor = Value
            lblResult.BackColor = Value
            BackColor = Value
        End Set
    End Property

#Region "Public Properties"
    Public Property GraphBackColor() As System.Drawing.Color
        Get
            GraphBackColor = pcbGraphBack.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            pcbGraphBack.BackColor = Value
        End Set
    End Property

    Public Property InvalidGraphColor() As System.Drawing.Color
        Get
            Return m_InvalidGraphColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_InvalidGraphColor = Value

            ' Repaints only while the bar is below threshold, so a bar at or above threshold keeps
            ' its valid color.
            If ClassConfidence < ConfidenceThreshold Then pcbGraph.BackColor = m_InvalidGraphColor
        End Set
    End Property

    Public Property ValidGraphColor() As System.Drawing.Color
        Get
            Return m_ValidGraphColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_ValidGraphColor = Value

            ' Repaints only in the valid state, and the unconfident flag then overrides with the
            ' unconfident color.
            If ClassConfidence >= ConfidenceThreshold Then
                pcbGraph.BackColor = m_ValidGraphColor
                If (m_bUnconfidentClass) Then
                    pcbGraph.BackColor = m_ValidUnconfidentGraphColor
                End If
            End If
        End Set
    End Property

    Public Property ValidUnconfidentGraphColor() As System.Drawing.Color
        Get
            Return m_ValidUnconfidentGraphColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_ValidUnconfidentGraphColor = Value

            If ClassConfidence >= ConfidenceThreshold Then
                pcbGraph.BackColor = m_ValidGraphColor
                If (m_bUnconfidentClass) Then
                    pcbGraph.BackColor = m_ValidUnconfidentGraphColor
                End If
            End If
        End Set
    End Property


    Public Property ClassName() As String
        Get
            ClassName = Trim(txtClass.Text)
        End Get
        Set(ByVal Value As String)
            ' The leading space pads the text inside the box; the getter trims it off again, which
            ' also strips any spaces the caller put at either end.
            txtClass.Text = " " & Value
        End Set
    End Property

    Public Property ClassConfidence() As Double
        Get
            ClassConfidence = m_ClassConfidence
        End Get
        Set(ByVal Value As Double)
            ' Takes a fraction: 0.853 becomes 85.3 and is shown as "85.3%". With a 200-pixel
            ' background the bar becomes 200 * 85.3 / 100 = 170.6, stored as 171 because Width is
            ' an Integer.
            m_ClassConfidence = Value * 100

            lblResult.Text = Format(m_ClassConfidence, "0.0") & "%"
            pcbGraph.Width = pcbGraphBack.Width * m_ClassConfidence / 100

            If m_ClassConfidence >= m_ConfidenceThreshold Then
                pcbGraph.BackColor = m_ValidGraphColor
                If (m_bUnconfidentClass) Then
                    pcbGraph.BackColor = m_ValidUnconfidentGraphColor
                End If
            Else
                pcbGraph.BackColor = m_InvalidGraphColor
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets confidence, bar width and unconfident flag in one call; unlike the ClassConfidence
    ''' setter, the color here follows the result type rather than the threshold.
    ''' </summary>
    Public Sub SetClassState(ByVal Confidence As Double, ByVal ResultType As CscResultType, ByVal bUnconfidentClass As Boolean)
        m_ClassConfidence = Confidence * 100
        lblResult.Text = Format(m_ClassConfidence, "0.0") & "%"
        pcbGraph.Width = pcbGraphBack.Width * m_ClassConfidence / 100
        m_bUnconfidentClass = bUnconfidentClass

        ' Only the lowest bit of the result type decides: a type with value 3 gets the valid color
        ' and one with value 2 the invalid color, whatever the confidence.
        If (CInt(ResultType) And 1) > 0 Then
            pcbGraph.BackColor = m_ValidGraphColor
            If (bUnconfidentClass) Then
                pcbGraph.BackColor = m_ValidUnconfidentGraphColor
            End If
        Else
            pcbGraph.BackColor = m_InvalidGraphColor
        End If

        ' Icon and text come from the parent results control, so a row with no ParentCtrl gets no
        ' icon or description.
        If Not m_MyParentCtl Is Nothing Then
            Dim classIcon As Icon
            Dim classText As String

            classIcon = m_MyParentCtl.GetIconFromResType(ResultType, True)
            classText = m_MyParentCtl.GetStringFromResType(ResultType)

            If bUnconfidentClass Then
                classText = classText & m_MyParentCtl.GetStringFromRes("(unconfident)")
            End If

            ErrorProvider1.Icon = classIcon
            ' The ErrorProvider places the class icon left of the percentage label and shows the
            ' class text as its tooltip.
            ErrorProvider1.SetIconAlignment(lblResult, ErrorIconAlignment.MiddleLeft)
            ErrorProvider1.SetError(lblResult, classText)
        End If
    End Sub

    Public Property ConfidenceThreshold() As Double
        Get
            ConfidenceThreshold = m_ConfidenceThreshold
        End Get
        Set(ByVal Value As Double)
            ' Changing the threshold recolors the bar at once, using the stored confidence.
            m_ConfidenceThreshold = Value

            If m_ClassConfidence >= m_ConfidenceThreshold Then
                pcbGraph.BackColor = m_ValidGraphColor
                If (m_bUnconfidentClass) Then
                    pcbGraph.BackColor = m_ValidUnconfidentGraphColor
                End If
            Else
                pcbGraph.BackColor = m_InvalidGraphColor
            End If
        End Set
    End Property

    Public Property IsUnconfidentClass() As Boolean
        Get
            IsUnconfidentClass = m_bUnconfidentClass
        End Get
        Set(ByVal Value As Boolean)
            ' Below threshold the invalid color is left alone, since the flag only chooses between
            ' the two valid colors.
            m_bUnconfidentClass = Value

            If m_ClassConfidence >= m_ConfidenceThreshold Then
                pcbGraph.BackColor = m_ValidGraphColor
                If (m_bUnconfidentClass) Then
                    pcbGraph.BackColor = m_ValidUnconfidentGraphColor
                End If
            End If
        End Set
    End Property
#End Region

#Region "Private Event Handlers"
    Private Sub CscResultGraph_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' lPos is the right edge of the percentage label; the width to its right is shared between
        ' the background strip and the class name box.
        Dim lPos As Integer = lblResult.Left + lblResult.Width
        Dim lDelta As Integer = Me.Width - lPos - 1

        ' If the control is no wider than the label's right edge plus one pixel, the layout is
        ' left untouched.
        If lDelta > 0 Then
            ' The strip gets 60% of the free width: a 300-pixel control whose label ends at 60
            ' gives lDelta 239 and a 143-pixel strip, in which an 85.3% bar is 122 pixels.
            pcbGraphBack.Width = 0.6 * lDelta
            pcbGraph.Width = pcbGraphBack.Width * m_ClassConfidence / 100

            ' The name box starts where the strip ends and stretches to 2 pixels short of the
            ' right edge.
            txtClass.Left = pcbGraphBack.Left + pcbGraphBack.Width
            txtClass.Width = Me.Width - txtClass.Left - 2
        End If
    End Sub
#End Region
End Class
