Option Strict On
Option Explicit On

Imports System


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
Friend Module clsAppStarter_lng
    
    Private resourceMan As Global.System.Resources.ResourceManager
    
    Private resourceCulture As Global.System.Globalization.CultureInfo
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.clsAppStarter_lng", GetType(clsAppStarter_lng).Assembly)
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
    '''  Looks up a localized string similar to Error contacting your administrator..
    '''</summary>
    Friend ReadOnly Property ErrorContactYourAdministrator() As String
        Get
            Return ResourceManager.GetString("ErrorContactYourAdministrator", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Error while loading Assistant application: Assembly {0} could not be found in {1}..
    '''</summary>
    Friend ReadOnly Property ErrorGaltarixOEMProductDllMissing() As String
        Get
            Return ResourceManager.GetString("ErrorGaltarixOEMProductDllMissing", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Error starting application. .
    '''</summary>
    Friend ReadOnly Property ErrorStartingApplication() As String
        Get
            Return ResourceManager.GetString("ErrorStartingApplication", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Error starting application. The Software license you are using is expired..
    '''</summary>
    Friend ReadOnly Property ErrorStartingApplicationLicenseIsExpired() As String
        Get
            Return ResourceManager.GetString("ErrorStartingApplicationLicenseIsExpired", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Error starting application. The Software license you are using is not valid..
    '''</summary>
    Friend ReadOnly Property ErrorStartingApplicationLicenseMissing() As String
        Get
            Return ResourceManager.GetString("ErrorStartingApplicationLicenseMissing", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Error starting application. OEM configuration files not found..
    '''</summary>
    Friend ReadOnly Property ErrorStartingApplicationOEM() As String
        Get
            Return ResourceManager.GetString("ErrorStartingApplicationOEM", resourceCulture)
        End Get
    End Property
End Module
