Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis.Forms

''' <summary>
''' What a project uses of the licensed features: field count, classifiers, keying modules, OCR engines, document
''' separation and locators.
''' </summary>
Public Class LicenseHelper

    ''' <summary>
    ''' The largest field count of a class in the trees of the base classes; FormName gets that class.
    ''' </summary>
    Public Shared Function GetMaximumFieldCount(ByVal Project As CscProject, ByRef FormName As String) As Integer
        Dim nMax As Integer = 0
        Dim iClass As Integer
        For iClass = 1 To Project.BaseClasses.Count
            MaximumFieldCount(Project.BaseClasses.Item(iClass), nMax, FormName)
        Next
        Return nMax
    End Function

    Private Shared Sub MaximumFieldCount(ByVal oClass As CscClass, ByRef nMax As Integer, ByRef FormName As String)
        If oClass.Fields.Count > nMax Then
            nMax = oClass.Fields.Count
            FormName = oClass.Name
        End If
        For iClass As Integer = 1 To oClass.SubClasses.Count
            MaximumFieldCount(oClass.SubClasses.Item(iClass), nMax, FormName)
        Next
    End Sub

    ''' <summary>
    ''' A project of one class needs no classification.
    ''' </summary>
    Public Shared Function IsSimpleProject(ByVal Project As CscProject) As Boolean
        Return Project.ClassCount <= 1
    End Function

    Public Shared Function UsesContentClassifier(ByVal Project As CscProject) As Boolean
        Return Project.ContentClassificationType <> CscContentClassificationType.CscContentStructureNone
    End Function

    Public Shared Function UsesLayoutClassifier(ByVal Project As CscProject) As Boolean
        Return Project.LayoutClassificationType <> CscLayoutClassificatonType.CscLayoutStructureNone
    End Function

    ''' <summary>
    ''' A project that has a validation form uses the validation module; FormName gets the form.
    ''' </summary>
    Public Shared Function UsesValidationForm(ByVal Project As CscProject, ByRef FormName As String) As Boolean
        If Len(Project.ValidationForm) = 0 Then Return False
        FormName = Project.ValidationForm
        Return True
    End Function

    ' The project model of this suite holds no review rules or keying queues, so a project uses none of these
    ' modules.
    Public Shared Function UsesDocumentReviewRules(ByVal Project As CscProject, ByRef ClassName As String, ByRef BatchClassName As String) As Boolean
        Return False
    End Function

    Public Shared Function UsesCorrection(ByVal Project As CscProject, ByRef BatchClassName As String, ByRef QueueName As String) As Boolean
        Return False
    End Function

    Public Shared Function UsesVerification(ByVal Project As CscProject, ByRef BatchClassName As String, ByRef QueueName As String) As Boolean
        Return False
    End Function

    Public Shared Function UsesFineReaderOCR(ByVal Project As CscProject, ByRef ProfileName As String) As Boolean
        Return UsesProfile(Project, Function(p) p.Displayname = "FineReader", ProfileName)
    End Function

    Public Shared Function UsesRecoStarOCR(ByVal Project As CscProject, ByRef ProfileName As String) As Boolean
        Return UsesProfile(Project, Function(p) p.Displayname = "RecoStar", ProfileName)
    End Function

    Public Shared Function UsesKadmosOCR(ByVal Project As CscProject, ByRef ProfileName As String) As Boolean
        Return UsesProfile(Project, Function(p) p.FeatureLicenseId = 14, ProfileName)
    End Function

    Public Shared Function UsesArabicOCR(ByVal Project As CscProject, ByRef ProfileName As String) As Boolean
        Return UsesProfile(Project, Function(p) p.FeatureLicenseId = 106, ProfileName)
    End Function

    Public Shared Function UsesA2IADocumentReaderOCR(ByVal Project As CscProject, ByRef ProfileName As String) As Boolean
        Return UsesProfile(Project, Function(p) p.FeatureLicenseId = 105, ProfileName)
    End Function

    ''' <summary>
    ''' The first recognition profile of the project that fits gives its name.
    ''' </summary>
    Private Shared Function UsesProfile(ByVal Project As CscProject, ByVal Fits As Func(Of IMpsRecogProfile, Boolean), ByRef ProfileName As String) As Boolean
        Dim oProfiles As IMpsRecogProfiles = Project.RecogProfiles
        If oProfiles Is Nothing Then Return False
        For i As Integer = 0 To oProfiles.Count - 1
            If Fits(oProfiles.Item(i)) Then
                ProfileName = oProfiles.Item(i).Name
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Trainable document separation.
    ''' </summary>
    Public Shared Function UsesTDS(ByVal Project As CscProject) As Boolean
        Return Project.ADSEnabled
    End Function

    ''' <summary>
    ''' A locator of the feature in the class tree; UsedBy gets the last class found that holds one.
    ''' </summary>
    Public Shared Function UsesLocatorByLicenseID(ByVal Project As CscProject, ByVal FeatureID As Integer, ByRef UsedBy As String) As Boolean
        Dim bUsed As Boolean = False
        UsesLocator(Project.RootClass, FeatureID, bUsed, UsedBy)
        Return bUsed
    End Function

    Private Shared Sub UsesLocator(ByVal oClass As CscClass, ByVal FeatureID As Integer, ByRef bUsed As Boolean, ByRef UsedBy As String)
        For iLoc As Integer = 0 To oClass.Locators.Count - 1
            If oClass.Locators.Item(iLoc).FeatureLicenseId = FeatureID Then
                bUsed = True
                UsedBy = oClass.Name
            End If
        Next
        For iClass As Integer = 1 To oClass.SubClasses.Count
            UsesLocator(oClass.SubClasses.Item(iClass), FeatureID, bUsed, UsedBy)
        Next
    End Sub

End Class
