Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class frmScriptVariablesEditor_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '<summary>
        'Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.frmScriptVariablesEditor_lng", GetType(frmScriptVariablesEditor_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        'Overrides the current thread's CurrentUICulture property for all
        'resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property ColDefault() As String
            Get
                Return ResourceManager.GetString("ColDefault", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ColKey() As String
            Get
                Return ResourceManager.GetString("ColKey", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ColName() As String
            Get
                Return ResourceManager.GetString("ColName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ColValue() As String
            Get
                Return ResourceManager.GetString("ColValue", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Empty() As String
            Get
                Return ResourceManager.GetString("Empty", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmptyKey() As String
            Get
                Return ResourceManager.GetString("EmptyKey", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property enter() As String
            Get
                Return ResourceManager.GetString("enter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Exists() As String
            Get
                Return ResourceManager.GetString("Exists", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property KeyAlreadyExists() As String
            Get
                Return ResourceManager.GetString("KeyAlreadyExists", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Localizations_Label_Property() As String
            Get
                Return ResourceManager.GetString("Localizations_Label_Property", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property QuestionDeleteResource() As String
            Get
                Return ResourceManager.GetString("QuestionDeleteResource", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property QuestionDeleteResources() As String
            Get
                Return ResourceManager.GetString("QuestionDeleteResources", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property QuestionDeleteVariable() As String
            Get
                Return ResourceManager.GetString("QuestionDeleteVariable", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property QuestionDeleteVariables() As String
            Get
                Return ResourceManager.GetString("QuestionDeleteVariables", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property QuestionSave() As String
            Get
                Return ResourceManager.GetString("QuestionSave", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReallyReload() As String
            Get
                Return ResourceManager.GetString("ReallyReload", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ScriptResourceKey() As String
            Get
                Return ResourceManager.GetString("ScriptResourceKey", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ScriptVariableKey() As String
            Get
                Return ResourceManager.GetString("ScriptVariableKey", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Title_Localizations() As String
            Get
                Return ResourceManager.GetString("Title_Localizations", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Title_Resources() As String
            Get
                Return ResourceManager.GetString("Title_Resources", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Title_Variables() As String
            Get
                Return ResourceManager.GetString("Title_Variables", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_Add() As String
            Get
                Return ResourceManager.GetString("TOOL_Add", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_Delete() As String
            Get
                Return ResourceManager.GetString("TOOL_Delete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_Reload() As String
            Get
                Return ResourceManager.GetString("TOOL_Reload", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_Translations() As String
            Get
                Return ResourceManager.GetString("TOOL_Translations", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOLTIP_Add() As String
            Get
                Return ResourceManager.GetString("TOOLTIP_Add", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOLTIP_Add_Resource() As String
            Get
                Return ResourceManager.GetString("TOOLTIP_Add_Resource", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOLTIP_Delete() As String
            Get
                Return ResourceManager.GetString("TOOLTIP_Delete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOLTIP_Delete_Resource() As String
            Get
                Return ResourceManager.GetString("TOOLTIP_Delete_Resource", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOLTIP_Reload() As String
            Get
                Return ResourceManager.GetString("TOOLTIP_Reload", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOLTIP_Translations() As String
            Get
                Return ResourceManager.GetString("TOOLTIP_Translations", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
