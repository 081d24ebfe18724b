<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
Friend Module frmAutoOpt_lng
    
    Private resourceMan As Global.System.Resources.ResourceManager
    
    Private resourceCulture As Global.System.Globalization.CultureInfo
    
    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.frmAutoOpt_lng", GetType(frmAutoOpt_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend ReadOnly Property ApplyChanges() As String
        Get
            Return ResourceManager.GetString("ApplyChanges", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property LastPrecision() As String
        Get
            Return ResourceManager.GetString("LastPrecision", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property OptReached100() As String
        Get
            Return ResourceManager.GetString("OptReached100", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property PressStop() As String
        Get
            Return ResourceManager.GetString("PressStop", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property SelectTestset() As String
        Get
            Return ResourceManager.GetString("SelectTestset", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property SpecifyBaseDir() As String
        Get
            Return ResourceManager.GetString("SpecifyBaseDir", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property TestMaxFeatureLen() As String
        Get
            Return ResourceManager.GetString("TestMaxFeatureLen", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property TestMaxFeatures() As String
        Get
            Return ResourceManager.GetString("TestMaxFeatures", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property TestMinClassEntropy() As String
        Get
            Return ResourceManager.GetString("TestMinClassEntropy", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property TestMinFeatureLen() As String
        Get
            Return ResourceManager.GetString("TestMinFeatureLen", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property TestMinFrequency() As String
        Get
            Return ResourceManager.GetString("TestMinFrequency", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property TestOrgSettings() As String
        Get
            Return ResourceManager.GetString("TestOrgSettings", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property UseFuzzyMatchFALSE() As String
        Get
            Return ResourceManager.GetString("UseFuzzyMatchFALSE", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property UseFuzzyMatchTRUE() As String
        Get
            Return ResourceManager.GetString("UseFuzzyMatchTRUE", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property UseWordStartFALSE() As String
        Get
            Return ResourceManager.GetString("UseWordStartFALSE", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property UseWordStartTRUE() As String
        Get
            Return ResourceManager.GetString("UseWordStartTRUE", resourceCulture)
        End Get
    End Property
End Module
