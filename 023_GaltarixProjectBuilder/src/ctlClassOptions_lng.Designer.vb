Option Strict Off
Option Explicit On

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
Friend Module ctlClassOptions_lng
    
    Private resourceMan As Global.System.Resources.ResourceManager
    
    Private resourceCulture As Global.System.Globalization.CultureInfo
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.ctlClassOptions_lng", GetType(ctlClassOptions_lng).Assembly)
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
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to This instance is used by the class view to inherit class settings from the project..
    '''</summary>
    Friend ReadOnly Property DefaultNote() As String
        Get
            Return ResourceManager.GetString("DefaultNote", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to This class is disabled on this project.
    '''</summary>
    Friend ReadOnly Property DisabledOnProject() As String
        Get
            Return ResourceManager.GetString("DisabledOnProject", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to No document separator.
    '''</summary>
    Friend ReadOnly Property DocSepNone() As String
        Get
            Return ResourceManager.GetString("DocSepNone", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Must be from 0 to 999.
    '''</summary>
    Friend ReadOnly Property InvalidConfidence() As String
        Get
            Return ResourceManager.GetString("InvalidConfidence", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Must be a positive integer value..
    '''</summary>
    Friend ReadOnly Property InvalidDistance() As String
        Get
            Return ResourceManager.GetString("InvalidDistance", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to This class does not have any children.
    '''</summary>
    Friend ReadOnly Property NoChildClasses() As String
        Get
            Return ResourceManager.GetString("NoChildClasses", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to No redirection.
    '''</summary>
    Friend ReadOnly Property NoRedirection() As String
        Get
            Return ResourceManager.GetString("NoRedirection", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to No restriction.
    '''</summary>
    Friend ReadOnly Property NoRestriction() As String
        Get
            Return ResourceManager.GetString("NoRestriction", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property NotValidClsAndRedir() As String
        Get
            Return ResourceManager.GetString("NotValidClsAndRedir", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property NotValidClsAndSubtree() As String
        Get
            Return ResourceManager.GetString("NotValidClsAndSubtree", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Must be from 0 to 999.
    '''</summary>
    Friend ReadOnly Property nudDocSepFPLError() As String
        Get
            Return ResourceManager.GetString("nudDocSepFPLError", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to No document separator.  See the item Document Separation.
    '''</summary>
    Friend ReadOnly Property optDocSep0() As String
        Get
            Return ResourceManager.GetString("optDocSep0", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to The first page that matches one of Inbox profiles will start a new document.
    '''</summary>
    Friend ReadOnly Property optDocSep1() As String
        Get
            Return ResourceManager.GetString("optDocSep1", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to The first page after a page matching Start New Document profile will start the new document.
    '''</summary>
    Friend ReadOnly Property optDocSep2() As String
        Get
            Return ResourceManager.GetString("optDocSep2", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to This class has subclasses but the subtree is disabled. To enable this subtree, un-disable it in the project tree..
    '''</summary>
    Friend ReadOnly Property SubTreeDisabled() As String
        Get
            Return ResourceManager.GetString("SubTreeDisabled", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Use default.
    '''</summary>
    Friend ReadOnly Property UseDefault() As String
        Get
            Return ResourceManager.GetString("UseDefault", resourceCulture)
        End Get
    End Property
End Module
