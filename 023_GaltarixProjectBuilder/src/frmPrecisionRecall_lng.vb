' Exposes the localized strings for the precision/recall statistics window as read-only
' properties. Each property looks up one fixed key in the "frmPrecisionRecall_lng" resource set
' through a shared ResourceManager that is built on first use. Every property passes the
' module-wide Culture value, so setting Culture once switches all later lookups. Leaving Culture
' as Nothing makes the ResourceManager use the thread's current UI culture. Only the manager is
' cached; each property reads its resource again on every call.
Option Strict Off
Option Explicit On

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module frmPrecisionRecall_lng
	Private resourceMan As System.Resources.ResourceManager
	
	Private resourceCulture As System.Globalization.CultureInfo
	
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
	Friend ReadOnly Property ResourceManager() As System.Resources.ResourceManager
		Get
			' The manager is created on the first property access and reused afterwards. The base
			' name must match the embedded resource name in this assembly, or every lookup fails
			' with a missing-resource exception.
			If Object.ReferenceEquals(resourceMan, Nothing) Then
				Dim temp As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.frmPrecisionRecall_lng", GetType(frmPrecisionRecall_lng).Assembly)
				resourceMan = temp
			End If
			Return resourceMan
		End Get
	End Property
	
	''' <summary>
	''' A new Culture affects only lookups made after it is set. Nothing means the current UI
	''' culture decides which translation is returned.
	''' </summary>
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
	''' The leading underscore is there because Class is a reserved word; the property still reads
	''' the key "Class".
	''' </summary>
	Friend ReadOnly Property _Class() As String
		Get
			Return ResourceManager.GetString("Class", resourceCulture)
		End Get
	End Property
	
	''' <summary>
	''' Property names stand for keys with spaces replaced by underscores, so All_docs reads "All
	''' docs". GetString returns Nothing if the key exists in no resource set.
	''' </summary>
	Friend ReadOnly Property All_docs() As String
		Get
			Return ResourceManager.GetString("All docs", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Class_name() As String
		Get
			Return ResourceManager.GetString("Class name", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Classname() As String
		Get
			Return ResourceManager.GetString("Classname", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Confidence() As String
		Get
			Return ResourceManager.GetString("Confidence", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Correct() As String
		Get
			Return ResourceManager.GetString("Correct", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Exported() As String
		Get
			Return ResourceManager.GetString("Exported", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property FileFilter() As String
		Get
			Return ResourceManager.GetString("FileFilter", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Filename() As String
		Get
			Return ResourceManager.GetString("Filename", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Imported() As String
		Get
			Return ResourceManager.GetString("Imported", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Precision() As String
		Get
			Return ResourceManager.GetString("Precision", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Project() As String
		Get
			Return ResourceManager.GetString("Project", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Recall() As String
		Get
			Return ResourceManager.GetString("Recall", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Rejected() As String
		Get
			Return ResourceManager.GetString("Rejected", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Save_classification_details() As String
		Get
			Return ResourceManager.GetString("Save classification details", resourceCulture)
		End Get
	End Property
	
	''' <summary>
	''' The key contains a slash that the property name drops. Renaming the key in the resources
	''' means changing this literal, not the property name.
	''' </summary>
	Friend ReadOnly Property Save_Precision_Recall_Statistic() As String
		Get
			Return ResourceManager.GetString("Save Precision/Recall Statistic", resourceCulture)
		End Get
	End Property
End Module
