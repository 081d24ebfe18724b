Option Explicit On
Imports System.Drawing.Drawing2D

''' <summary>
''' Colours, pens and grid switches of a PerformanceChartControl.
''' </summary>
Public Class PerformanceChartStyle
	Public AntiAliasing As Boolean
	Public BackgroundColorTop As Color = Color.Black
	Public BackgroundColorBottom As Color = Color.Black
	Public ShowAverageLine As Boolean
	Public ShowHorizontalGridLines As Boolean
	Public ShowVerticalGridLines As Boolean
	Public ChartLinePen As New ChartPen
	Public AverageLinePen As New ChartPen
	Public HorizontalGridPen As New ChartPen
	Public VerticalGridPen As New ChartPen
End Class

''' <summary>
''' A chart that scrolls from right to left: each value added is drawn SpacingInPixels right of
''' the one before, and values that no longer fit drop out on the left. In ScaleMode Absolute the
''' height spans 0 to 100, in Relative 0 to the highest value shown. With TimerMode Disabled each
''' value is drawn as it is added; otherwise the chart takes one value every TimerInterval ms:
''' the last value added (Simple), or the average (SynchronizedAverage) or sum
''' (SynchronizedSum) of the values added since the tick before.
''' </summary>
Public Class PerformanceChartControl
	Inherits UserControl

	Private Const GRID_SPACING As Integer = 12
	Private m_Style As New PerformanceChartStyle
	Private m_BorderStyle As Border3DStyle = Border3DStyle.Sunken
	Private m_Values As New List(Of Decimal)
	Private m_Pending As New List(Of Decimal)
	Private m_nGridOffset As Integer = 0
	Private WithEvents m_Timer As New Timer
	Private m_TimerMode As TimerMode = TimerMode.Disabled

	Public ScaleMode As ScaleMode = ScaleMode.Absolute
	Public SpacingInPixels As Integer = 2

	Public Sub New()
		MyBase.New()
		SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
	End Sub

	Public ReadOnly Property ChartStyle() As PerformanceChartStyle
		Get
			Return m_Style
		End Get
	End Property

	Public Shadows Property BorderStyle() As Border3DStyle
		Get
			Return m_BorderStyle
		End Get
		Set(ByVal Value As Border3DStyle)
			m_BorderStyle = Value
			Invalidate()
		End Set
	End Property

	Public Property TimerInterval() As Integer
		Get
			Return m_Timer.Interval
		End Get
		Set(ByVal Value As Integer)
			m_Timer.Interval = Value
		End Set
	End Property

	Public Property TimerMode() As TimerMode
		Get
			Return m_TimerMode
		End Get
		Set(ByVal Value As TimerMode)
			m_TimerMode = Value
			m_Timer.Enabled = (Value <> TimerMode.Disabled)
		End Set
	End Property

	Public Sub AddValue(ByVal Value As Decimal)
		If m_TimerMode = TimerMode.Disabled Then
			ShowValue(Value)
		Else
			m_Pending.Add(Value)
		End If
	End Sub

	Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
		If m_Pending.Count = 0 Then
			Return
		End If
		Select Case m_TimerMode
			Case TimerMode.Simple
				ShowValue(m_Pending(m_Pending.Count - 1))
			Case TimerMode.SynchronizedAverage
				ShowValue(m_Pending.Sum() / m_Pending.Count)
			Case TimerMode.SynchronizedSum
				ShowValue(m_Pending.Sum())
		End Select
		m_Pending.Clear()
	End Sub

	Private Sub ShowValue(ByVal Value As Decimal)
		m_Values.Add(Value)
		' One value more than fits, so the line runs to the left edge.
		Dim nMax As Integer = Math.Max(1, Width \ Math.Max(1, SpacingInPixels) + 2)
		If m_Values.Count > nMax Then
			m_Values.RemoveRange(0, m_Values.Count - nMax)
		End If
		m_nGridOffset = (m_nGridOffset + SpacingInPixels) Mod GRID_SPACING
		Invalidate()
	End Sub

	Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
		Dim g As Graphics = e.Graphics
		Dim rc As Rectangle = ClientRectangle
		If rc.Width <= 0 OrElse rc.Height <= 0 Then
			Return
		End If
		Using Brush As New LinearGradientBrush(rc, m_Style.BackgroundColorTop, m_Style.BackgroundColorBottom, LinearGradientMode.Vertical)
			g.FillRectangle(Brush, rc)
		End Using
		g.SmoothingMode = If(m_Style.AntiAliasing, SmoothingMode.AntiAlias, SmoothingMode.None)

		If m_Style.ShowVerticalGridLines Then
			For x As Integer = rc.Right - 1 - m_nGridOffset To rc.Left Step -GRID_SPACING
				g.DrawLine(m_Style.VerticalGridPen.Pen, x, rc.Top, x, rc.Bottom)
			Next
		End If
		If m_Style.ShowHorizontalGridLines Then
			For y As Integer = rc.Bottom - 1 To rc.Top Step -GRID_SPACING
				g.DrawLine(m_Style.HorizontalGridPen.Pen, rc.Left, y, rc.Right, y)
			Next
		End If

		If m_Values.Count > 0 Then
			Dim nTop As Decimal = 100
			If ScaleMode = ScaleMode.Relative Then
				nTop = Math.Max(m_Values.Max(), 1D)
			End If
			Dim Points(m_Values.Count - 1) As PointF
			For i As Integer = 0 To m_Values.Count - 1
				Points(i) = New PointF(rc.Right - 1 - (m_Values.Count - 1 - i) * SpacingInPixels, ValueToY(m_Values(i), nTop, rc))
			Next
			If m_Style.ShowAverageLine Then
				Dim y As Single = ValueToY(m_Values.Average(), nTop, rc)
				g.DrawLine(m_Style.AverageLinePen.Pen, rc.Left, y, rc.Right, y)
			End If
			If Points.Length > 1 Then
				g.DrawLines(m_Style.ChartLinePen.Pen, Points)
			End If
		End If

		ControlPaint.DrawBorder3D(g, rc, m_BorderStyle)
	End Sub

	Private Shared Function ValueToY(ByVal Value As Decimal, ByVal Top As Decimal, ByVal rc As Rectangle) As Single
		Return CSng(rc.Bottom - 1 - (rc.Height - 1) * Math.Min(Math.Max(Value, 0D), Top) / Top)
	End Function
End Class
