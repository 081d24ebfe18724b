Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
	 System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
	Friend Class FieldChooserDialog_lng
		
		Private Shared resourceMan As System.Resources.ResourceManager
		
		Private Shared resourceCulture As System.Globalization.CultureInfo
		
		<System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
		Friend Sub New()
			MyBase.New
		End Sub
		
		<System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
		Friend Shared ReadOnly Property ResourceManager() As System.Resources.ResourceManager
			Get
				If Object.ReferenceEquals(resourceMan, Nothing) Then
					Dim temp As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.FieldChooserDialog_lng", GetType(FieldChooserDialog_lng).Assembly)
					resourceMan = temp
				End If
				Return resourceMan
			End Get
		End Property
		
		<System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
		Friend Shared Property Culture() As System.Globalization.CultureInfo
			Get
				Return resourceCulture
			End Get
			Set
				resourceCulture = value
			End Set
		End Property
		
		Friend Shared ReadOnly Property SortTypeDate() As String
			Get
				Return ResourceManager.GetString("SortTypeDate", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property SortTypeNumber() As String
			Get
				Return ResourceManager.GetString("SortTypeNumber", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property SortTypePercent() As String
			Get
				Return ResourceManager.GetString("SortTypePercent", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property SortTypeText() As String
			Get
				Return ResourceManager.GetString("SortTypeText", resourceCulture)
			End Get
		End Property
	End Class
End Namespace
