' Enforces page-volume licensing when documents are processed with a project. It first checks
' which licensed features the project uses, then counts and deducts page volumes for each
' document. Validate loads the license data once and calls ValidateFeatures, which gathers the
' volume IDs the project needs into m_VolumeIdList and builds an error message for anything
' unlicensed. StartDocumentProcessing needs that validation to have succeeded. It records, per ID,
' how many pages are already marked paid and how much volume is left. EndDocumentProcessing later
' compares the paid-page counts with that snapshot and books the difference, so the two calls must
' be made as a pair on the same document; evaluation mode skips all counting.
Imports Galtarix.Licensing
Imports Galtarix.OEM
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

Public Class ToolkitLicensing
    ''' <summary>
    ''' Marker ID that goes into the missing-feature list when document separation is needed but not
    ''' licensed. It never enters m_VolumeIdList, so it is never counted or booked, and it appears
    ''' as "-1000" in the error text.
    ''' </summary>
    Private Const LICID_DocumentSeparation As Integer = -1000
    Private m_LicenseProvider As ILicenseProvider = Nothing
    Private m_LicenseData As clsLicenceData50 = Nothing
    ''' <summary>
    ''' Volume IDs the validated project uses, kept free of duplicates by AddVolumeId. Validation
    ''' builds it, and the start, determine and book steps each walk it in this order.
    ''' </summary>
    Private m_VolumeIdList As New List(Of Integer)
    ''' <summary>
    ''' Baseline per ID: the pages already marked paid when StartDocumentProcessing ran.
    ''' DetermineUsedLicenses subtracts it from the count after processing.
    ''' </summary>
    Private m_JoiningVolumeCounter As New Dictionary(Of Integer, Integer)
    Private m_UsedVolumeCount As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Volume left per ID, read at document start and overwritten with the return value of each
    ''' UseVolumeLicense call in BookUsedLicenses.
    ''' </summary>
    Private m_VolumeLeft As New Dictionary(Of Integer, Integer)
    Private m_bUnitTestMode As Boolean
    Private m_ErrorMessage As String
    Private m_bValid As Boolean = False

    Public Sub New()
        m_LicenseProvider = New clsSALLicenseProvider
        m_bUnitTestMode = False
    End Sub

    Public Sub New(ByVal LicenseProvider As ILicenseProvider)
        m_LicenseProvider = LicenseProvider
        ' Any non-null injected provider turns on unit test mode, so Initialize skips loading
        ' license data and ValidateFeatures only registers 208 and 209.
        m_bUnitTestMode = (Not (m_LicenseProvider Is Nothing))
    End Sub

    Public ReadOnly Property ErrorMessage() As String
        Get
            Return m_ErrorMessage
        End Get
    End Property

    Public Function Validate(ByVal Project As CscProject) As Boolean
        ' Reset first so a failed load also leaves StartDocumentProcessing refusing documents.
        m_bValid = False
        ' License data is fetched only once and then reused. In unit test mode it stays Nothing,
        ' so Initialize runs on every call but returns True at once.
        If m_LicenseData Is Nothing Then
            If Not Initialize() Then
                Return False
            End If
        End If
        m_bValid = ValidateFeatures(Project)
        Return m_bValid
    End Function

    Public Function StartDocumentProcessing(ByVal XDocument As CscXDocument) As Boolean
        ' // Evaluation is always ok
        If m_LicenseProvider.IsEvaluationMode Then
            Return True
        End If
        ' // ValidateFeatures() should already have been called and returned true, but check anyway
        If Not m_bValid Then
            Return False
        End If

        m_UsedVolumeCount.Clear()

        ' // Store the joining state for Base, JavaScript & Kadmos before calling XDocument.IsLicensePayed() for each page
        '    this performs validable licence counting
        m_JoiningVolumeCounter.Clear()
        ' Baselines for 208, 209 and 210 are always taken, even when those IDs are not in the
        ' volume list, because DetermineUsedLicenses reads the 208 and 209 entries whenever 209 is
        ' listed.
        m_JoiningVolumeCounter.Add(208, GetLicenseCounter(XDocument, 208))
        m_JoiningVolumeCounter.Add(209, GetLicenseCounter(XDocument, 209))
        m_JoiningVolumeCounter.Add(210, GetLicenseCounter(XDocument, 210))

        Dim iId As Integer
        For Each iId In m_VolumeIdList
            ' These three are skipped here because Dictionary.Add throws ArgumentException on a
            ' key that is already present.
            If iId <> 208 And iId <> 209 And iId <> 210 Then
                m_JoiningVolumeCounter.Add(iId, GetLicenseCounter(XDocument, iId))
            End If
        Next

        ' // Check to see if any volumes are used up
        Dim NoVolume As New List(Of Integer)
        Dim iLeft As Integer
        m_VolumeLeft.Clear()
        For Each iId In m_VolumeIdList
            ' GetVolume passes zero to UseVolumeLicense and treats the result as the volume
            ' remaining. An ID with no license returns 0 and so counts as used up.
            iLeft = GetVolume(iId)
            m_VolumeLeft(iId) = iLeft
            ' // 525 is locator for base version locators but can be used also as a separate locator license. QC3645
            If iLeft <= 0 Then
                ' An exhausted 525 still passes while 202 has volume, and an exhausted 209 passes
                ' while 210 has volume. This matches the redirects in BookUsedLicenses.
                If iId = 525 Then
                    If GetVolume(202) <= 0 Then
                        NoVolume.Add(iId)
                    End If
                ElseIf iId = 209 Then
                    If GetVolume(210) <= 0 Then
                        NoVolume.Add(iId)
                    End If
                Else
                    NoVolume.Add(iId)
                End If
            End If
        Next

        ' // Return an error message
        If NoVolume.Count > 0 Then
            m_ErrorMessage = "Insufficient licenses available for: "
            If NoVolume.Count = 1 Then
                m_ErrorMessage &= NoVolume(0).ToString
            Else
                ' iLeft is reused as a position counter. For [525, 201, 200] it builds "525, 201
                ' and 200": the last item gets " and " and the earlier ones get ", ".
                iLeft = 0
                For Each iId In NoVolume
                    If iLeft > 0 Then
                        If iLeft >= NoVolume.Count - 1 Then
                            m_ErrorMessage &= " and "
                        Else
                            m_ErrorMessage &= ", "
                        End If
                    End If
                    m_ErrorMessage &= iId.ToString
                    iLeft = iLeft + 1
                Next
            End If
            m_ErrorMessage &= "."
            Return False
        End If

        Return True
    End Function

    Public Sub EndDocumentProcessing(ByVal XDocument As CscXDocument)
        ' // No document license counting for evaluation
        If m_LicenseProvider.IsEvaluationMode Then
            Return
        End If

        ' Usage must be worked out before booking, since BookUsedLicenses only charges IDs that
        ' have an entry in m_UsedVolumeCount.
        DetermineUsedLicenses(XDocument)
        BookUsedLicenses()
    End Sub

    Private Function Initialize() As Boolean
        If m_bUnitTestMode Then
            Return True
        End If

        Dim localScopeLicenseProvider As New clsLicenseProvider

        ' A separate provider instance supplies the feature flags (clsLicenceData50). Volume
        ' existence and deduction go through m_LicenseProvider.
        m_LicenseData = localScopeLicenseProvider.GetLicDataSAL("")
        If Not (Object.ReferenceEquals(m_LicenseData, Nothing)) Then
            Return True
        End If
        Return False
    End Function

    Public Function ValidateFeatures(ByVal Project As CscProject) As Boolean
        If m_bUnitTestMode Then
            ' The test path registers only these IDs and neither clears the list nor reads license
            ' data.
            AddVolumeId(208)
            AddVolumeId(209)
            Return True
        End If


        If m_LicenseProvider.IsEvaluationMode Then
            Return True
        End If

        ' Rebuilt on every validation, so IDs from an earlier project do not carry over into
        ' counting.
        m_VolumeIdList.Clear()

        ' // Make project is licensed for toolkit and base volume, which is used implicitly by Kadmos/JavaScript
        Dim Missing As New List(Of Integer)
        If Not m_LicenseProvider.VolumeLicenseExists(208) Then
            Missing.Add(208)
        End If
        ' 208 is always counted, even when it was also reported missing.
        AddVolumeId(208)

        ' // Check any protected features in project
        Dim iFeature As Integer
        Dim Id As Integer
        ' Protected license IDs are only checked for existence; they are not added to the volume
        ' list, so they are never counted or booked.
        For iFeature = 0 To Project.GetProtectedLicensesCount() - 1
            Id = Project.GetProtectedLicense(iFeature)
            If Not m_LicenseProvider.VolumeLicenseExists(Id) Then
                Missing.Add(Id)
            End If
        Next

        ' // Insufficient license. Toolkit can run without ADS license but fails feature validation
        If Project.ADSEnabled Then
            ' The document-separation requirement is reported through the marker ID, while 186 is
            ' counted whenever separation is enabled, licensed or not.
            If Not m_LicenseData.DocumentSeparation Then
                Missing.Add(LICID_DocumentSeparation)
            End If
            AddVolumeId(186)
        End If

        ' // Kadmos is used?
        If FeatureUsed(14, Project.RecogProfiles) Then
            If Not m_LicenseData.Kadmos Then
                Missing.Add(527)
            End If
            AddVolumeId(527)
        End If

        ' // Arabic A2iA is used
        If FeatureUsed(106, Project.RecogProfiles) Then
            If Not m_LicenseData.ArabicOCR Then
                Missing.Add(201)
            End If
            AddVolumeId(201)
        End If

        ' // A2iA Documents Recognition is used
        If FeatureUsed(105, Project.RecogProfiles) Then
            If Not m_LicenseData.Loc_A2iA_Document Then
                Missing.Add(200)
            End If
            AddVolumeId(200)
        End If

        ' // Check locator features
        ' // Form Finder. QC3140
        CheckLocator(Project, Missing, m_LicenseData, 104, 199)
        ' // Anchors
        CheckLocator(Project, Missing, m_LicenseData, 103, 197)
        ' // Utility locators, simple computation
        CheckLocator(Project, Missing, m_LicenseData, 33, 202)
        ' Feature IDs 33 and 34 both map to volume 202, which AddVolumeId keeps only once in the
        ' counting list.
        CheckLocator(Project, Missing, m_LicenseData, 34, 202)
        ' // Utility locators, linear computation
        CheckLocator(Project, Missing, m_LicenseData, 35, 203)

        ' // Table locator contains two features
        CheckTableLocator(Project, Missing, m_LicenseData)

        Dim maxfieldsCount As Integer
        Dim iSize As Integer
        Dim bUnlimited As Boolean
        Dim bBaseVolume As Boolean

        maxfieldsCount = GetMaxFieldCount(Project)
        bUnlimited = False
        bBaseVolume = False
        ' The unlimited flag takes precedence; bBaseVolume stays False when both flags are set,
        ' which is fine because both checks below also accept bUnlimited.
        If m_LicenseData.Base_UnlimitedFields Then
            bUnlimited = True
        ElseIf m_LicenseData.Base_5Fields Then
            bBaseVolume = True
        Else
            bUnlimited = False
            bBaseVolume = False
        End If

        ' Example: a class tree holding 7 fields needs the unlimited license and counts both 209
        ' and 210. With 4 fields, 209 is counted, and 210 is also counted when unlimited is held.
        If maxfieldsCount > 5 Then
            ' // We dont have enough fields, we need to check if unlimited volume
            If Not bUnlimited Then
                ' Field-count failures return before the missing-feature list is reported, so this
                ' message replaces any feature message.
                m_ErrorMessage = "The project has at least one class with more than 5 fields. To process this batch, an unlimited base volume license is required."
                Return False
            End If

            ' // unlimited volume , so we add "209-vol" and "210-vol" for license counting
            AddVolumeId(209)
            AddVolumeId(210)
        Else
            ' // We have enough with the 5 fields volume, check if we have it or unlimited volume
            If Not bBaseVolume And Not bUnlimited Then
                m_ErrorMessage = "To process a batch, at least one of base volume license is required."
                Return False
            End If

            AddVolumeId(209)
            If m_LicenseData.Base_UnlimitedFields Then
                AddVolumeId(210)
            End If
        End If

        ' // Return error
        If Missing.Count > 0 Then
            ' Same joining as in StartDocumentProcessing. For [208, -1000] the text reads
            ' "Following feature id's are not licensed: 208 and -1000."
            If Missing.Count = 1 Then
                m_ErrorMessage = "Following feature id is not licensed: "
            Else
                m_ErrorMessage = "Following feature id's are not licensed: "
            End If

            If Missing.Count = 1 Then
                m_ErrorMessage &= Missing(0).ToString
            Else
                iSize = 0
                For Each Id In Missing
                    If iSize > 0 Then
                        If iSize >= Missing.Count - 1 Then
                            m_ErrorMessage &= " and "
                        Else
                            m_ErrorMessage &= ", "
                        End If
                    End If
                    m_ErrorMessage &= Id.ToString
                    iSize = iSize + 1
                Next
            End If
            m_ErrorMessage &= "."
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Keeps m_VolumeIdList free of duplicates so that no volume is booked twice per document.
    ''' </summary>
    Private Sub AddVolumeId(ByVal Id As Integer)
        If Not m_VolumeIdList.Contains(Id) Then
            m_VolumeIdList.Add(Id)
        End If
    End Sub

    ''' <summary>
    ''' Linear scan; an empty profile collection means the feature is unused.
    ''' </summary>
    Private Function FeatureUsed(ByVal Id As Integer, ByVal Profiles As IMpsRecogProfiles) As Boolean
        Dim iProfile As Integer
        For iProfile = 0 To Profiles.Count - 1
            If Profiles.Item(iProfile).FeatureLicenseId = Id Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Base classes are searched only when the root class tree does not use the feature. The
    ''' license is checked by feature ID, while the reported and counted ID is LicenseId.
    ''' </summary>
    Private Sub CheckLocator(ByVal Project As CscProject, ByRef NotLicensed As List(Of Integer), ByVal LicenseData As clsLicenceData50, ByVal FeatureId As Integer, ByVal LicenseId As Integer)
        Dim bUsed As Boolean = False
        Dim ClassName As String = ""
        CheckLocatorsRecursiveFeatureId(Project.RootClass, FeatureId, bUsed, ClassName)
        If Not bUsed Then
            Dim iClass As Integer
            For iClass = 1 To Project.BaseClasses.Count
                CheckLocatorsRecursiveFeatureId(Project.BaseClasses.Item(iClass), FeatureId, bUsed, ClassName)
            Next
        End If
        If ClassName = "" Then
            ClassName = "Project"
        End If
        If bUsed Then
            If LicenseData.IsFeatureIDLicensed(FeatureId) = False Then
                NotLicensed.Add(LicenseId)
            End If
            AddVolumeId(LicenseId)
        End If
    End Sub

    ''' <summary>
    ''' Depth-first walk over locators and then subclasses. bUsed is only ever set True, never
    ''' reset, so one match anywhere keeps it True, and ClassName ends up holding the last matching
    ''' class.
    ''' </summary>
    Private Sub CheckLocatorsRecursiveFeatureId(ByVal oClass As CscClass, ByVal FeatureId As Integer, ByRef bUsed As Boolean, ByRef ClassName As String)
        Dim iLoc As Integer
        For iLoc = 0 To oClass.Locators.Count - 1
            Dim locator As CscLocatorDef = oClass.Locators.Item(iLoc)
            If locator.FeatureLicenseId = FeatureId Then
                bUsed = True
                ClassName = oClass.Name
            End If
        Next

        Dim iSubclass As Integer
        For iSubclass = 1 To oClass.SubClasses.Count
            CheckLocatorsRecursiveFeatureId(oClass.SubClasses.Item(iSubclass), FeatureId, bUsed, ClassName)
        Next
    End Sub

    ''' <summary>
    ''' Locator feature 12 needs the 525 flag and is counted under volume 525.
    ''' </summary>
    Private Sub CheckTableLocator(ByVal Project As CscProject, ByRef NotLicensed As List(Of Integer), ByVal LicenseData As clsLicenceData50)
        Dim bUsed As Boolean = False
        Dim ClassName As String = ""
        CheckLocatorsRecursiveFeatureId(Project.RootClass, 12, bUsed, ClassName)
        If Not bUsed Then
            Dim iClass As Integer
            For iClass = 1 To Project.BaseClasses.Count
                CheckLocatorsRecursiveFeatureId(Project.BaseClasses.Item(iClass), 12, bUsed, ClassName)
            Next
        End If
        If ClassName = "" Then
            ClassName = "Project"
        End If
        If bUsed Then
            If LicenseData.Loc_Table = False Then
                NotLicensed.Add(525)
            End If
            AddVolumeId(525)
            ' // A table locators use pattern locator too, but do not have own licence id.
            '    When Table Locator is found, license counter needs counting for pattern locator too.
            '    GetVolume() is needed for update the volume counter for pattern locator.
            If GetVolume(202) > 0 Then
                AddVolumeId(202)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes the largest Fields.Count of any single class in any base class tree. Example: a base
    ''' class with 3 fields whose subclass has 7 gives 7.
    ''' </summary>
    Private Function GetMaxFieldCount(ByVal Project As CscProject) As Integer
        Dim iFields As Integer
        Dim count As Integer = 0
        Dim iClass As Integer

        ' // Get maximum field count in direct parent class, not only a subclass of some other parent class
        '    QC4040 works strange. Code taken from the old Possible.
        For iClass = 1 To Project.BaseClasses.Count
            iFields = 0
            GetMaxFieldCountRecursive(Project.BaseClasses.Item(iClass), iFields)
            count = Math.Max(count, iFields)
        Next
        Return count
    End Function

    ''' <summary>
    ''' Post-order recursion; max is shared across the whole tree through ByRef.
    ''' </summary>
    Private Sub GetMaxFieldCountRecursive(ByVal [Class] As CscClass, ByRef max As Integer)
        Dim iClass As Integer
        For iClass = 1 To [Class].SubClasses.Count
            GetMaxFieldCountRecursive([Class].SubClasses.Item(iClass), max)
        Next
        max = Math.Max(max, [Class].Fields.Count)
    End Sub

    ''' <summary>
    ''' Counts pages marked paid for the ID; a document without pages gives 0.
    ''' </summary>
    Private Function GetLicenseCounter(ByVal XDocument As CscXDocument, ByVal Id As Integer) As Integer
        Dim pages As Integer = 0
        Dim iPage As Integer
        Dim XDocPage As CscCDocPage
        For iPage = 0 To XDocument.CDoc.Pages.Count - 1
            XDocPage = XDocument.CDoc.Pages.ItemByIndex(iPage)
            If XDocPage.IsLicensePayed(Id) Then
                pages = pages + 1
            End If
        Next
        Return pages
    End Function

    ''' <summary>
    ''' No license for the ID yields 0 instead of calling the provider.
    ''' </summary>
    Private Function GetVolume(ByVal Id As Integer) As Integer
        If m_LicenseProvider.VolumeLicenseExists(Id) Then
            Dim ReleaseExceeded As Integer = 0
            Return m_LicenseProvider.UseVolumeLicense(Id, ReleaseExceeded)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Needs StartDocumentProcessing on the same document first, because the baseline dictionary
    ''' indexer throws KeyNotFoundException for IDs that were never recorded.
    ''' </summary>
    Private Sub DetermineUsedLicenses(ByVal XDocument As CscXDocument)
        ' // Give the additional 208 license counts to the 209 base volume because only one counting is allowed per page.
        If m_VolumeIdList.Contains(209) Then
            Dim joiningBase As Integer = m_JoiningVolumeCounter(208)
            Dim joining5Fields As Integer = m_JoiningVolumeCounter(209)
            Dim pages As Integer = GetLicenseCounter(XDocument, 208)
            Dim pages5Fields As Integer = GetLicenseCounter(XDocument, 209)
            Dim joinedBase As Integer = pages - joiningBase
            ' Example: baselines 208=2 and 209=2, with 5 and 5 pages after processing, gives
            ' joinedBase 3 and joined5Fields 3. If 209 pages stayed at 2, joined5Fields is 0 and
            ' it falls back to joinedBase, 3.
            Dim joined5Fields As Integer = pages5Fields - Math.Max(joining5Fields, joiningBase)
            Dim joinedUnlimited As Integer
            Dim pagesUnlimited As Integer
            Dim joiningUnlimited As Integer
            If m_VolumeIdList.Contains(210) Then
                joiningUnlimited = m_JoiningVolumeCounter(210)
                pagesUnlimited = GetLicenseCounter(XDocument, 210)
                ' With 210 baseline 0, no 210 pages and a 208 baseline of 2, the result is -2,
                ' which is clamped to 0 below.
                joinedUnlimited = pagesUnlimited - Math.Max(joiningUnlimited, joiningBase)
                If joined5Fields <= 0 And joinedUnlimited <= 0 Then
                    joined5Fields = joinedBase
                End If
                joined5Fields = Math.Max(0, joined5Fields)
                joinedUnlimited = Math.Max(0, joinedUnlimited)
                If m_UsedVolumeCount.ContainsKey(209) Then
                    m_UsedVolumeCount(209) += joined5Fields
                Else
                    m_UsedVolumeCount(209) = joined5Fields
                End If
                If m_UsedVolumeCount.ContainsKey(210) Then
                    m_UsedVolumeCount(210) += joinedUnlimited
                Else
                    m_UsedVolumeCount(210) = joinedUnlimited
                End If
            Else
                If joined5Fields <= 0 Then
                    joined5Fields = joinedBase
                End If
                joined5Fields = Math.Max(0, joined5Fields)
                If m_UsedVolumeCount.ContainsKey(209) Then
                    m_UsedVolumeCount(209) += joined5Fields
                Else
                    m_UsedVolumeCount(209) = joined5Fields
                End If
            End If
        End If

        ' // Give neasured amount licenses to other volumes
        Dim iVolume As Integer
        Dim pagesVol As Integer
        Dim joiningVol As Integer
        Dim joinedVol As Integer
        ' Every other listed ID, 208 included, is charged its own page growth. These values are
        ' not clamped and may be negative.
        For Each iVolume In m_VolumeIdList
            If iVolume = 209 Or iVolume = 210 Then
                ' // Account separately as calculated above
            Else
                pagesVol = GetLicenseCounter(XDocument, iVolume)
                joiningVol = m_JoiningVolumeCounter(iVolume)
                joinedVol = pagesVol - joiningVol
                If m_UsedVolumeCount.ContainsKey(iVolume) Then
                    m_UsedVolumeCount(iVolume) += joinedVol
                Else
                    m_UsedVolumeCount(iVolume) = joinedVol
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Charges each used volume once per document and stores the provider's return value as the new
    ''' volume left.
    ''' </summary>
    Private Sub BookUsedLicenses()
        ' // Deduct license amount needed for processing the given batch. Here the Evaluation mode is obsolete
        '    but let's keep it anyway to avoid confusion.
        If m_LicenseProvider.IsEvaluationMode Then
            Return
        End If
        Dim iVolume As Integer
        For Each iVolume In m_VolumeIdList
            Dim iPerform As Integer = iVolume
            If m_UsedVolumeCount.ContainsKey(iVolume) Then
                If m_UsedVolumeCount(iVolume) <> 0 Then
                    'QC3645
                    If iVolume = 525 Then
                        ' 525 usage is charged to 202 when 525 had no volume left, matching the
                        ' allowance in StartDocumentProcessing.
                        If m_VolumeLeft.Item(iVolume) <= 0 Then
                            iPerform = 202
                        End If
                    End If

                    'if Base volume is <= 0, then calculate License for Unlimited field License
                    'if BaseUnlimited is used it will have a leftover >0 
                    Dim Id5Fields As Integer = 209
                    Dim idUnlimited As Integer = 210
                    If iVolume = Id5Fields Then
                        iPerform = iVolume
                        ' Usage of 209 moves to 210 when 209 is exhausted and 210 still has
                        ' volume. Otherwise iPerform becomes -1 and nothing is booked.
                        If m_VolumeLeft.Item(Id5Fields) <= 0 Then
                            If m_VolumeLeft.ContainsKey(idUnlimited) AndAlso m_VolumeLeft.Item(idUnlimited) > 0 Then
                                iPerform = idUnlimited
                            Else
                                iPerform = -1
                            End If
                        End If
                    End If
                    If iPerform > -1 Then
                        ' The key is iPerform, so a redirected charge updates the remaining volume
                        ' of the volume that actually paid.
                        m_VolumeLeft(iPerform) = m_LicenseProvider.UseVolumeLicense(iPerform, m_UsedVolumeCount(iVolume))
                    End If
                End If
            End If
        Next
    End Sub

End Class
