' Exposes localized strings for the result display through read-only properties over one
' ResourceManager, created on first use, for the "frmResult_lng" resource set. The form reads the
' same keys by name through its own manager. A shared Culture value applies to every lookup here;
' when it is Nothing, the current UI culture decides.
Option Strict Off
Option Explicit On

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module frmResult_lng
	Private resourceMan As System.Resources.ResourceManager
	
	Private resourceCulture As System.Globalization.CultureInfo
	
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
	Friend ReadOnly Property ResourceManager() As System.Resources.ResourceManager
		Get
			' The manager is created on first access and cached, so all properties share it and
			' its loaded resource sets.
			If Object.ReferenceEquals(resourceMan, Nothing) Then
				Dim temp As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.frmResult_lng", GetType(frmResult_lng).Assembly)
				resourceMan = temp
			End If
			Return resourceMan
		End Get
	End Property
	
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
	Friend Property Culture() As System.Globalization.CultureInfo
		Get
			Return resourceCulture
		End Get
		Set(ByVal Value As System.Globalization.CultureInfo)
			resourceCulture = value
		End Set
	End Property
	
	''' <summary>
	''' The key contains a space. If the key is renamed in the resources, this literal must change
	''' too, or the property returns Nothing.
	''' </summary>
	Friend ReadOnly Property Class_Name() As String
		Get
			Return ResourceManager.GetString("Class Name", resourceCulture)
		End Get
	End Property
	
	''' <summary>
	''' The form reads this same key to label a row whose class ID has no matching project class.
	''' </summary>
	Friend ReadOnly Property ClassId() As String
		Get
			Return ResourceManager.GetString("ClassId", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Confidence() As String
		Get
			Return ResourceManager.GetString("Confidence", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Image() As String
		Get
			Return ResourceManager.GetString("Image", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Page() As String
		Get
			Return ResourceManager.GetString("Page", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Text() As String
		Get
			Return ResourceManager.GetString("Text", resourceCulture)
		End Get
	End Property
End Module
