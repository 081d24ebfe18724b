' Wraps a single System.Drawing.Pen so that its color, dash style and width can be edited as
' nested properties, and hands the same pen to drawing code. Two enums alongside it define named
' integer modes.
Option Explicit On
Imports System.ComponentModel
Imports Infragistics.Win
Imports System.Drawing.Drawing2D

''' <summary>
''' The expandable converter lets a property grid show Color, DashStyle and Width as child entries
''' under one ChartPen value.
''' </summary>
<TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class ChartPen
	Private m_Pen As System.Drawing.Pen
	Public Sub New()
		MyBase.new()
		' A pen built from a color alone starts one unit wide with a solid dash style.
		m_Pen = New System.Drawing.Pen(System.Drawing.Color.Black)
	End Sub
	Public Property Color() As Color
		Get
			Return m_Pen.Color
		End Get
		Set(ByVal Value As Color)
			m_Pen.Color = Value
		End Set
	End Property
	Public Property DashStyle() As DashStyle
		Get
			Return m_Pen.DashStyle
		End Get
		Set(ByVal Value As DashStyle)
			m_Pen.DashStyle = Value
		End Set
	End Property
	Public Property Width() As Single
		Get
			Return m_Pen.Width
		End Get
		Set(ByVal Value As Single)
			m_Pen.Width = Value
		End Set
	End Property
	''' <summary>
	''' Returns the live pen rather than a copy, so drawing code sees every change made through the
	''' setters; it is hidden from browsing and code completion.
	''' </summary>
	<Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
	Public ReadOnly Property Pen() As Pen
		Get
			Return m_Pen
		End Get
	End Property
End Class
Public Enum TimerMode
	Disabled = 0
	Simple = 1
	SynchronizedAverage = 2
	SynchronizedSum = 3
End Enum

Public Enum ScaleMode
	Absolute = 0
	Relative = 1
End Enum
