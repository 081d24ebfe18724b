Namespace My.Resources
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class frmSeparationBenchmark_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
         Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
         Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.frmSeparationBenchmark_lng", GetType(frmSeparationBenchmark_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
         Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property CalculateBenchmarkInProgress() As String
            Get
                Return ResourceManager.GetString("CalculateBenchmarkInProgress", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClassificationInProgress() As String
            Get
                Return ResourceManager.GetString("ClassificationInProgress", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property columnClass() As String
            Get
                Return ResourceManager.GetString("columnClass", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property columnDesiredResult() As String
            Get
                Return ResourceManager.GetString("columnDesiredResult", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property columnDocumentNumber() As String
            Get
                Return ResourceManager.GetString("columnDocumentNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property columnPageCount() As String
            Get
                Return ResourceManager.GetString("columnPageCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property columnResult() As String
            Get
                Return ResourceManager.GetString("columnResult", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ERROR_SaveError() As String
            Get
                Return ResourceManager.GetString("ERROR_SaveError", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ERROR_Saving() As String
            Get
                Return ResourceManager.GetString("ERROR_Saving", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorDesc() As String
            Get
                Return ResourceManager.GetString("ErrorDesc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GBresDocCorrect() As String
            Get
                Return ResourceManager.GetString("GBresDocCorrect", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GBresDocIncorrect() As String
            Get
                Return ResourceManager.GetString("GBresDocIncorrect", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GBresDocRejected() As String
            Get
                Return ResourceManager.GetString("GBresDocRejected", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GBresIncClass() As String
            Get
                Return ResourceManager.GetString("GBresIncClass", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GBresIncMissed() As String
            Get
                Return ResourceManager.GetString("GBresIncMissed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GBresIncSplits() As String
            Get
                Return ResourceManager.GetString("GBresIncSplits", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GBresPageCorrect() As String
            Get
                Return ResourceManager.GetString("GBresPageCorrect", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GBresPageMissed() As String
            Get
                Return ResourceManager.GetString("GBresPageMissed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GBresPageSplits() As String
            Get
                Return ResourceManager.GetString("GBresPageSplits", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property nodeBatch() As String
            Get
                Return ResourceManager.GetString("nodeBatch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property nodeDocument() As String
            Get
                Return ResourceManager.GetString("nodeDocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property nodePage() As String
            Get
                Return ResourceManager.GetString("nodePage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProgressGroupTitle() As String
            Get
                Return ResourceManager.GetString("ProgressGroupTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property resDocCorrect() As String
            Get
                Return ResourceManager.GetString("resDocCorrect", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property resDocCount() As String
            Get
                Return ResourceManager.GetString("resDocCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property resDocIncorrect() As String
            Get
                Return ResourceManager.GetString("resDocIncorrect", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property resDocRejected() As String
            Get
                Return ResourceManager.GetString("resDocRejected", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property resIncClass() As String
            Get
                Return ResourceManager.GetString("resIncClass", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property resIncMissed() As String
            Get
                Return ResourceManager.GetString("resIncMissed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property resIncSplits() As String
            Get
                Return ResourceManager.GetString("resIncSplits", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property resPageCorrect() As String
            Get
                Return ResourceManager.GetString("resPageCorrect", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property resPageCount() As String
            Get
                Return ResourceManager.GetString("resPageCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property resPageMissed() As String
            Get
                Return ResourceManager.GetString("resPageMissed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property resPageSplits() As String
            Get
                Return ResourceManager.GetString("resPageSplits", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ResultGroupNameDefault() As String
            Get
                Return ResourceManager.GetString("ResultGroupNameDefault", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ResultGroupNameFiltered() As String
            Get
                Return ResourceManager.GetString("ResultGroupNameFiltered", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SaveFileFilter() As String
            Get
                Return ResourceManager.GetString("SaveFileFilter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SaveXFolder() As String
            Get
                Return ResourceManager.GetString("SaveXFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SeparationInProgress() As String
            Get
                Return ResourceManager.GetString("SeparationInProgress", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolTipDocCorrect() As String
            Get
                Return ResourceManager.GetString("ToolTipDocCorrect", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolTipDocCount() As String
            Get
                Return ResourceManager.GetString("ToolTipDocCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolTipDocIncorrect() As String
            Get
                Return ResourceManager.GetString("ToolTipDocIncorrect", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolTipDocIncorrectClass() As String
            Get
                Return ResourceManager.GetString("ToolTipDocIncorrectClass", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolTipDocMissed() As String
            Get
                Return ResourceManager.GetString("ToolTipDocMissed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolTipDocRejected() As String
            Get
                Return ResourceManager.GetString("ToolTipDocRejected", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolTipDocSplits() As String
            Get
                Return ResourceManager.GetString("ToolTipDocSplits", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolTipPageCorrect() As String
            Get
                Return ResourceManager.GetString("ToolTipPageCorrect", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolTipPageCount() As String
            Get
                Return ResourceManager.GetString("ToolTipPageCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolTipPageMissed() As String
            Get
                Return ResourceManager.GetString("ToolTipPageMissed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolTipPageSplits() As String
            Get
                Return ResourceManager.GetString("ToolTipPageSplits", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property unclassified() As String
            Get
                Return ResourceManager.GetString("unclassified", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UTM_ShowDocument() As String
            Get
                Return ResourceManager.GetString("UTM_ShowDocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WARNING_NotSupportedFiles() As String
            Get
                Return ResourceManager.GetString("WARNING_NotSupportedFiles", resourceCulture)
            End Get
        End Property

    End Class
End Namespace
