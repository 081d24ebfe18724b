Namespace My.Resources

''' <summary>
'''   A strongly-typed resource class, for looking up localized strings, etc.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class dlgCompareClassBenchmarks_lng
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgCompareClassBenchmarks_lng", GetType(dlgCompareClassBenchmarks_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Benchmark 1.
    '''</summary>
    Friend Shared ReadOnly Property Grid1_Column_Benchmark1() As String
        Get
            Return ResourceManager.GetString("Grid1_Column_Benchmark1", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Benchmark 2.
    '''</summary>
    Friend Shared ReadOnly Property Grid1_Column_Benchmark2() As String
        Get
            Return ResourceManager.GetString("Grid1_Column_Benchmark2", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Difference.
    '''</summary>
    Friend Shared ReadOnly Property Grid1_Column_Difference() As String
        Get
            Return ResourceManager.GetString("Grid1_Column_Difference", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Value.
    '''</summary>
    Friend Shared ReadOnly Property Grid1_Column_Value() As String
        Get
            Return ResourceManager.GetString("Grid1_Column_Value", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to precision.
    '''</summary>
    Friend Shared ReadOnly Property Grid1_Item_Precision() As String
        Get
            Return ResourceManager.GetString("Grid1_Item_Precision", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to recall.
    '''</summary>
    Friend Shared ReadOnly Property Grid1_Item_Recall() As String
        Get
            Return ResourceManager.GetString("Grid1_Item_Recall", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to threshold settings.
    '''</summary>
    Friend Shared ReadOnly Property Grid1_Item_ThresholdSettings() As String
        Get
            Return ResourceManager.GetString("Grid1_Item_ThresholdSettings", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Precision.
    '''</summary>
    Friend Shared ReadOnly Property Grid2_Column_Benchmark1_Precision() As String
        Get
            Return ResourceManager.GetString("Grid2_Column_Benchmark1_Precision", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Recall.
    '''</summary>
    Friend Shared ReadOnly Property Grid2_Column_Benchmark1_Recall() As String
        Get
            Return ResourceManager.GetString("Grid2_Column_Benchmark1_Recall", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Precision.
    '''</summary>
    Friend Shared ReadOnly Property Grid2_Column_Benchmark2_Precision() As String
        Get
            Return ResourceManager.GetString("Grid2_Column_Benchmark2_Precision", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Recall.
    '''</summary>
    Friend Shared ReadOnly Property Grid2_Column_Benchmark2_Recall() As String
        Get
            Return ResourceManager.GetString("Grid2_Column_Benchmark2_Recall", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Class.
    '''</summary>
    Friend Shared ReadOnly Property Grid2_Column_Class() As String
        Get
            Return ResourceManager.GetString("Grid2_Column_Class", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Difference in precision.
    '''</summary>
    Friend Shared ReadOnly Property Grid2_Column_Precision_Difference() As String
        Get
            Return ResourceManager.GetString("Grid2_Column_Precision_Difference", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Difference in recall.
    '''</summary>
    Friend Shared ReadOnly Property Grid2_Column_Recall_Difference() As String
        Get
            Return ResourceManager.GetString("Grid2_Column_Recall_Difference", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Error loading benchmark file..
    '''</summary>
    Friend Shared ReadOnly Property Message_ErrorLoadingBenchmark() As String
        Get
            Return ResourceManager.GetString("Message_ErrorLoadingBenchmark", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Error while loading the benchmark precision/recall graph..
    '''</summary>
    Friend Shared ReadOnly Property Message_ErrorLoadingBenchmarkGraph() As String
        Get
            Return ResourceManager.GetString("Message_ErrorLoadingBenchmarkGraph", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Result matrix does not exist.
    '''</summary>
    Friend Shared ReadOnly Property Message_ResultMatrixNotExist() As String
        Get
            Return ResourceManager.GetString("Message_ResultMatrixNotExist", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Displays the precision and recall graph..
    '''</summary>
    Friend Shared ReadOnly Property Tooltip_BenchmarkGraphButton() As String
        Get
            Return ResourceManager.GetString("Tooltip_BenchmarkGraphButton", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Compare all classes.
    '''</summary>
    Friend Shared ReadOnly Property Tooltip_MasterCheckbox() As String
        Get
            Return ResourceManager.GetString("Tooltip_MasterCheckbox", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Precision/recall graph.
    '''</summary>
    Friend Shared ReadOnly Property Tooltip_TitleBenchmarkGraphButton() As String
        Get
            Return ResourceManager.GetString("Tooltip_TitleBenchmarkGraphButton", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Compare Classes.
    '''</summary>
    Friend Shared ReadOnly Property Tooltip_TitleMasterCheckBox() As String
        Get
            Return ResourceManager.GetString("Tooltip_TitleMasterCheckBox", resourceCulture)
        End Get
    End Property
End Class

End Namespace
