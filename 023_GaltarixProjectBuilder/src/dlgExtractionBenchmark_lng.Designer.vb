Option Strict On
Option Explicit On

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module dlgExtractionBenchmark_lng
	
	Private resourceMan As global.System.Resources.ResourceManager
	
	Private resourceCulture As global.System.Globalization.CultureInfo
	
	'<summary>
	'  Returns the cached ResourceManager instance used by this class.
	'</summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
	Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
		Get
			If Object.ReferenceEquals(resourceMan, Nothing) Then
				Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgExtractionBenchmark_lng", GetType(dlgExtractionBenchmark_lng).Assembly)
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
	
	Friend ReadOnly Property AllFields() As String
		Get
			Return ResourceManager.GetString("AllFields", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property AllFieldsTooltip() As String
		Get
			Return ResourceManager.GetString("AllFieldsTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property AscSortByXApplied() As String
		Get
			Return ResourceManager.GetString("AscSortByXApplied", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Benchmark() As String
		Get
			Return ResourceManager.GetString("Benchmark", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property BenchmarkClass() As String
		Get
			Return ResourceManager.GetString("BenchmarkClass", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property BenchmarkDate() As String
		Get
			Return ResourceManager.GetString("BenchmarkDate", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CellToolTip() As String
		Get
			Return ResourceManager.GetString("CellToolTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property ClassDoesNotHaveFieldTooltip() As String
		Get
			Return ResourceManager.GetString("ClassDoesNotHaveFieldTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property ClassToolTip() As String
		Get
			Return ResourceManager.GetString("ClassToolTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareAllFields() As String
		Get
			Return ResourceManager.GetString("CompareAllFields", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareAllFieldsTooltip() As String
		Get
			Return ResourceManager.GetString("CompareAllFieldsTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareBenchmarkClass() As String
		Get
			Return ResourceManager.GetString("CompareBenchmarkClass", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareCellToolTip() As String
		Get
			Return ResourceManager.GetString("CompareCellToolTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareClassToolTip() As String
		Get
			Return ResourceManager.GetString("CompareClassToolTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareFalseNegativesPerDocTooltip() As String
		Get
			Return ResourceManager.GetString("CompareFalseNegativesPerDocTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareFalseNegativesSummaryTooltip() As String
		Get
			Return ResourceManager.GetString("CompareFalseNegativesSummaryTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareFalsePositivesPerDocTooltip() As String
		Get
			Return ResourceManager.GetString("CompareFalsePositivesPerDocTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareFalsePositivesSummaryTooltip() As String
		Get
			Return ResourceManager.GetString("CompareFalsePositivesSummaryTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareFieldNotExist() As String
		Get
			Return ResourceManager.GetString("CompareFieldNotExist", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareFieldsCellToolTip() As String
		Get
			Return ResourceManager.GetString("CompareFieldsCellToolTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareFieldSummaryTooltip() As String
		Get
			Return ResourceManager.GetString("CompareFieldSummaryTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareFilename() As String
		Get
			Return ResourceManager.GetString("CompareFilename", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareFilenameToolTip() As String
		Get
			Return ResourceManager.GetString("CompareFilenameToolTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareHeaderToolTip() As String
		Get
			Return ResourceManager.GetString("CompareHeaderToolTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareTrueNegativesPerDocTooltip() As String
		Get
			Return ResourceManager.GetString("CompareTrueNegativesPerDocTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareTrueNegativesSummaryTooltip() As String
		Get
			Return ResourceManager.GetString("CompareTrueNegativesSummaryTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareTruePositivesPerDocTooltip() As String
		Get
			Return ResourceManager.GetString("CompareTruePositivesPerDocTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property CompareTruePositivesSummaryTooltip() As String
		Get
			Return ResourceManager.GetString("CompareTruePositivesSummaryTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property DescSortByXApplied() As String
		Get
			Return ResourceManager.GetString("DescSortByXApplied", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property DetailsSortByStatusMode() As String
		Get
			Return ResourceManager.GetString("DetailsSortByStatusMode", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property DetailsSortByTextMode() As String
		Get
			Return ResourceManager.GetString("DetailsSortByTextMode", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property DialogTitleAllClasses() As String
		Get
			Return ResourceManager.GetString("DialogTitleAllClasses", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property DialogTitleOnlySelectedClass() As String
		Get
			Return ResourceManager.GetString("DialogTitleOnlySelectedClass", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property DialogTitleSelClassAndSubClasses() As String
		Get
			Return ResourceManager.GetString("DialogTitleSelClassAndSubClasses", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property ElapsedTime() As String
		Get
			Return ResourceManager.GetString("ElapsedTime", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property ExtractionBenchmark() As String
		Get
			Return ResourceManager.GetString("ExtractionBenchmark", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property FalseNegatives() As String
		Get
			Return ResourceManager.GetString("FalseNegatives", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property FalseNegativesPerDocTooltip() As String
		Get
			Return ResourceManager.GetString("FalseNegativesPerDocTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property FalseNegativesSummaryTooltip() As String
		Get
			Return ResourceManager.GetString("FalseNegativesSummaryTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property FalseNegativesTooltip() As String
		Get
			Return ResourceManager.GetString("FalseNegativesTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property FalsePositives() As String
		Get
			Return ResourceManager.GetString("FalsePositives", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property FalsePositivesPerDocTooltip() As String
		Get
			Return ResourceManager.GetString("FalsePositivesPerDocTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property FalsePositivesSummaryTooltip() As String
		Get
			Return ResourceManager.GetString("FalsePositivesSummaryTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property FalsePositivesTooltip() As String
		Get
			Return ResourceManager.GetString("FalsePositivesTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property FieldIsMissingInTheDocument() As String
		Get
			Return ResourceManager.GetString("FieldIsMissingInTheDocument", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property FieldSummaryTooltip() As String
		Get
			Return ResourceManager.GetString("FieldSummaryTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Filename() As String
		Get
			Return ResourceManager.GetString("Filename", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property FilenameToolTip() As String
		Get
			Return ResourceManager.GetString("FilenameToolTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property HeaderDefaultButtonTooltip() As String
		Get
			Return ResourceManager.GetString("HeaderDefaultButtonTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property HeaderToolTip() As String
		Get
			Return ResourceManager.GetString("HeaderToolTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property MESSAGE_ChooseClassForExtractionBenchmark() As String
		Get
			Return ResourceManager.GetString("MESSAGE_ChooseClassForExtractionBenchmark", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property MESSAGE_NoClasses() As String
		Get
			Return ResourceManager.GetString("MESSAGE_NoClasses", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property MESSAGE_NoDocuments() As String
		Get
			Return ResourceManager.GetString("MESSAGE_NoDocuments", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property ProcessedDocuments3() As String
		Get
			Return ResourceManager.GetString("ProcessedDocuments3", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property RowSelectorButtonTooltip() As String
		Get
			Return ResourceManager.GetString("RowSelectorButtonTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property SaveFileFilter() As String
		Get
			Return ResourceManager.GetString("SaveFileFilter", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property SortedByDefault() As String
		Get
			Return ResourceManager.GetString("SortedByDefault", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Summary() As String
		Get
			Return ResourceManager.GetString("Summary", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property TestFolder() As String
		Get
			Return ResourceManager.GetString("TestFolder", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property TrueNegatives() As String
		Get
			Return ResourceManager.GetString("TrueNegatives", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property TrueNegativesPerDocTooltip() As String
		Get
			Return ResourceManager.GetString("TrueNegativesPerDocTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property TrueNegativesSummaryTooltip() As String
		Get
			Return ResourceManager.GetString("TrueNegativesSummaryTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property TrueNegativesTooltip() As String
		Get
			Return ResourceManager.GetString("TrueNegativesTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property TruePositives() As String
		Get
			Return ResourceManager.GetString("TruePositives", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property TruePositivesPerDocTooltip() As String
		Get
			Return ResourceManager.GetString("TruePositivesPerDocTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property TruePositivesSummaryTooltip() As String
		Get
			Return ResourceManager.GetString("TruePositivesSummaryTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property TruePositivesTooltip() As String
		Get
			Return ResourceManager.GetString("TruePositivesTooltip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property XFolderStructureNotValid() As String
		Get
			Return ResourceManager.GetString("XFolderStructureNotValid", resourceCulture)
		End Get
	End Property
	
End Module
