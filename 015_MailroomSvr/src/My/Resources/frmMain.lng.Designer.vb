Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")>  _
    Friend Class frmMain_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MailroomSvr.frmMain_lng", GetType(frmMain_lng).Assembly)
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
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Polling.
        '</summary>
        Friend Shared ReadOnly Property CaptionMinimized_Polling() As String
            Get
                Return ResourceManager.GetString("CaptionMinimized_Polling", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Field.
        '</summary>
        Friend Shared ReadOnly Property Column_Field() As String
            Get
                Return ResourceManager.GetString("Column_Field", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Value.
        '</summary>
        Friend Shared ReadOnly Property Column_Value() As String
            Get
                Return ResourceManager.GetString("Column_Value", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Error in function.
        '</summary>
        Friend Shared ReadOnly Property ErrorPrefix_ErrorInFunction() As String
            Get
                Return ResourceManager.GetString("ErrorPrefix_ErrorInFunction", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Logging into Ascent...
        '</summary>
        Friend Shared ReadOnly Property LogInfo_LoginToAscent() As String
            Get
                Return ResourceManager.GetString("LogInfo_LoginToAscent", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Polling Interval changed to {0} minutes.
        '</summary>
        Friend Shared ReadOnly Property LogInfo_PollingIntervalChangedTo() As String
            Get
                Return ResourceManager.GetString("LogInfo_PollingIntervalChangedTo", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Polling interval must be between 1 and 30 minutes.
        '</summary>
        Friend Shared ReadOnly Property MsgError_PollingIntervalOutOfRange() As String
            Get
                Return ResourceManager.GetString("MsgError_PollingIntervalOutOfRange", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Waiting on Batch Manager.
        '</summary>
        Friend Shared ReadOnly Property StatusInfo_CheckingBatchList() As String
            Get
                Return ResourceManager.GetString("StatusInfo_CheckingBatchList", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Waiting on pending calls to complete...
        '</summary>
        Friend Shared ReadOnly Property StatusInfo_Closing() As String
            Get
                Return ResourceManager.GetString("StatusInfo_Closing", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Idle.
        '</summary>
        Friend Shared ReadOnly Property StatusInfo_Idle() As String
            Get
                Return ResourceManager.GetString("StatusInfo_Idle", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Processing..
        '</summary>
        Friend Shared ReadOnly Property StatusInfo_Processing() As String
            Get
                Return ResourceManager.GetString("StatusInfo_Processing", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Switching Active Batch Manager and rebuilding the batch list.
        '</summary>
        Friend Shared ReadOnly Property SwitchActiveBatchManager() As String
            Get
                Return ResourceManager.GetString("SwitchActiveBatchManager", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to About.
        '</summary>
        Friend Shared ReadOnly Property TOOL_About() As String
            Get
                Return ResourceManager.GetString("TOOL_About", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Batch.
        '</summary>
        Friend Shared ReadOnly Property TOOL_Batch() As String
            Get
                Return ResourceManager.GetString("TOOL_Batch", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Exit.
        '</summary>
        Friend Shared ReadOnly Property TOOL_Exit() As String
            Get
                Return ResourceManager.GetString("TOOL_Exit", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Help.
        '</summary>
        Friend Shared ReadOnly Property TOOL_Help() As String
            Get
                Return ResourceManager.GetString("TOOL_Help", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Window.
        '</summary>
        Friend Shared ReadOnly Property TOOL_Index() As String
            Get
                Return ResourceManager.GetString("TOOL_Index", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Options.
        '</summary>
        Friend Shared ReadOnly Property TOOL_Options() As String
            Get
                Return ResourceManager.GetString("TOOL_Options", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Polling.
        '</summary>
        Friend Shared ReadOnly Property TOOL_Polling() As String
            Get
                Return ResourceManager.GetString("TOOL_Polling", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Process next batch.
        '</summary>
        Friend Shared ReadOnly Property TOOL_ProcessNextBatch() As String
            Get
                Return ResourceManager.GetString("TOOL_ProcessNextBatch", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
