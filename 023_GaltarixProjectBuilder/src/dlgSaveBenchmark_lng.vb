' Gives typed, read-only access to the localized message strings of the benchmark save dialog.
' Each string is looked up by its own key through one shared ResourceManager, using the optional
' Culture override.
Option Strict On
Option Explicit On 

Imports System


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module dlgSaveBenchmark_lng

    ''' <summary>
    ''' Created by the ResourceManager property on first access and reused for every later lookup.
    ''' </summary>
    Private resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Stays Nothing unless Culture is set, and passing Nothing to GetString makes lookups use the
    ''' current thread's CurrentUICulture.
    ''' </summary>
    Private resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name must match the embedded resources of this module's assembly, or
                ' the string lookups fail to find their resource set.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgSaveBenchmark_lng", GetType(dlgSaveBenchmark_lng).Assembly)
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
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            ' Setting Culture affects all later lookups from this module, not just the next one.
            resourceCulture = value
        End Set
    End Property

    ''' <summary>
    ''' Each string property passes its own name as the key together with resourceCulture, and
    ''' GetString returns Nothing when the key is absent from the resolved resource set and its
    ''' fallbacks.
    ''' </summary>
    Friend ReadOnly Property ErrorSavingBenchmark() As String
        Get
            Return ResourceManager.GetString("ErrorSavingBenchmark", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property Exists() As String
        Get
            Return ResourceManager.GetString("Exists", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property InvalidName() As String
        Get
            Return ResourceManager.GetString("InvalidName", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property IsMaster() As String
        Get
            Return ResourceManager.GetString("IsMaster", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property Msg_Info_CharsNotAllowed() As String
        Get
            Return ResourceManager.GetString("Msg_Info_CharsNotAllowed", resourceCulture)
        End Get
    End Property
End Module
