Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class dlgConflictResolution_lng
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgConflictResolution_lng", GetType(dlgConflictResolution_lng).Assembly)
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
        
        Friend Shared ReadOnly Property _Default_() As String
            Get
                Return ResourceManager.GetString("<Default>", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BUTTON_Delete() As String
            Get
                Return ResourceManager.GetString("BUTTON_Delete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BUTTON_DeleteBoth() As String
            Get
                Return ResourceManager.GetString("BUTTON_DeleteBoth", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BUTTON_NextPage() As String
            Get
                Return ResourceManager.GetString("BUTTON_NextPage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BUTTON_PreviousPage() As String
            Get
                Return ResourceManager.GetString("BUTTON_PreviousPage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BUTTON_Untrain() As String
            Get
                Return ResourceManager.GetString("BUTTON_Untrain", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BUTTON_UntrainBoth() As String
            Get
                Return ResourceManager.GetString("BUTTON_UntrainBoth", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Conflict() As String
            Get
                Return ResourceManager.GetString("Conflict", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Conflicted_() As String
            Get
                Return ResourceManager.GetString("Conflicted:", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property conflictsResolved() As String
            Get
                Return ResourceManager.GetString("conflictsResolved", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Could_not_delete_file() As String
            Get
                Return ResourceManager.GetString("Could_not_delete_file", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Done() As String
            Get
                Return ResourceManager.GetString("Done", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DoneTables() As String
            Get
                Return ResourceManager.GetString("DoneTables", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DoneTablesAndVendor() As String
            Get
                Return ResourceManager.GetString("DoneTablesAndVendor", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DoneVendor() As String
            Get
                Return ResourceManager.GetString("DoneVendor", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FileNotFoundPleaseRetrain() As String
            Get
                Return ResourceManager.GetString("FileNotFoundPleaseRetrain", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FixChangedFieldNames() As String
            Get
                Return ResourceManager.GetString("FixChangedFieldNames", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FixChangedFieldNames_Done() As String
            Get
                Return ResourceManager.GetString("FixChangedFieldNames_Done", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HideViewersBecauseFieldNotFound() As String
            Get
                Return ResourceManager.GetString("HideViewersBecauseFieldNotFound", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HideViewersBecauseResolvedByDeletion() As String
            Get
                Return ResourceManager.GetString("HideViewersBecauseResolvedByDeletion", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoConflictsFound() As String
            Get
                Return ResourceManager.GetString("NoConflictsFound", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Page() As String
            Get
                Return ResourceManager.GetString("Page", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReallyDeleteBothDocuments() As String
            Get
                Return ResourceManager.GetString("ReallyDeleteBothDocuments", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReallyDeleteBothField() As String
            Get
                Return ResourceManager.GetString("ReallyDeleteBothField", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReallyDeleteDoc() As String
            Get
                Return ResourceManager.GetString("ReallyDeleteDoc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReallyDeleteField() As String
            Get
                Return ResourceManager.GetString("ReallyDeleteField", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RemainingConflictCount1() As String
            Get
                Return ResourceManager.GetString("RemainingConflictCount1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RemainingConflictCountM() As String
            Get
                Return ResourceManager.GetString("RemainingConflictCountM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResolvedConflictCount1() As String
            Get
                Return ResourceManager.GetString("ResolvedConflictCount1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResolvedConflictCountM() As String
            Get
                Return ResourceManager.GetString("ResolvedConflictCountM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_BestFit() As String
            Get
                Return ResourceManager.GetString("TOOL_BestFit", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_Help() As String
            Get
                Return ResourceManager.GetString("TOOL_Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_NextConflict() As String
            Get
                Return ResourceManager.GetString("TOOL_NextConflict", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_PreviousConflict() As String
            Get
                Return ResourceManager.GetString("TOOL_PreviousConflict", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_ShowAllFields() As String
            Get
                Return ResourceManager.GetString("TOOL_ShowAllFields", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_SyncZoom() As String
            Get
                Return ResourceManager.GetString("TOOL_SyncZoom", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_ZoomIn() As String
            Get
                Return ResourceManager.GetString("TOOL_ZoomIn", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_ZoomOut() As String
            Get
                Return ResourceManager.GetString("TOOL_ZoomOut", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
