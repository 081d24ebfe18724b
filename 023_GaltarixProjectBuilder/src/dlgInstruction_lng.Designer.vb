Option Strict Off
Option Explicit On

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module dlgInstruction_lng

    Private resourceMan As Global.System.Resources.ResourceManager

    Private resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgInstruction_lng", GetType(dlgInstruction_lng).Assembly)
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
        Set(ByVal Value As Global.System.Globalization.CultureInfo)
            resourceCulture = Value
        End Set
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Any distance.
    '''</summary>
    Friend ReadOnly Property Any_distance() As String
        Get
            Return ResourceManager.GetString("Any distance", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Any location.
    '''</summary>
    Friend ReadOnly Property Any_location() As String
        Get
            Return ResourceManager.GetString("Any location", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property EmptyInstruction() As String
        Get
            Return ResourceManager.GetString("EmptyInstruction", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to First page.
    '''</summary>
    Friend ReadOnly Property First_page() As String
        Get
            Return ResourceManager.GetString("First page", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Inside title or subject.
    '''</summary>
    Friend ReadOnly Property Inside_title_or_subject() As String
        Get
            Return ResourceManager.GetString("Inside title or subject", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MaxPhrases() As String
        Get
            Return ResourceManager.GetString("MaxPhrases", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ModifyPhrase() As String
        Get
            Return ResourceManager.GetString("ModifyPhrase", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ModifyPhraseTitle() As String
        Get
            Return ResourceManager.GetString("ModifyPhraseTitle", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Same page.
    '''</summary>
    Friend ReadOnly Property Same_page() As String
        Get
            Return ResourceManager.GetString("Same page", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Same paragraph.
    '''</summary>
    Friend ReadOnly Property Same_paragraph() As String
        Get
            Return ResourceManager.GetString("Same paragraph", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Same sentence.
    '''</summary>
    Friend ReadOnly Property Same_sentence() As String
        Get
            Return ResourceManager.GetString("Same sentence", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property SaveChanges() As String
        Get
            Return ResourceManager.GetString("SaveChanges", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Selected page(s).
    '''</summary>
    Friend ReadOnly Property Selected_page_s_() As String
        Get
            Return ResourceManager.GetString("Selected page(s)", resourceCulture)
        End Get
    End Property
End Module
