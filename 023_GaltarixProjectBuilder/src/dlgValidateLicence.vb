' Builds a modal grid that compares what the licence data allows with what a project uses, with
' one row per feature, and marks each row as passing or failing. Start stores the project and
' chooses a licence provider from m_IOEM.Hardware. It then reads the licence through GetLicData,
' fills the grid through InitGrid, and shows the dialog. InitGrid first works out the field-count
' rights, including a legacy allowance that later rows reuse. It then adds fixed rows for
' classifiers, keying modules and recognition engines, and CheckLocator adds one row per locator
' feature ID. Clicking the link label re-reads the licence and rebuilds the grid while the dialog
' stays open.
Imports Infragistics.Win.UltraWinGrid

Public Class dlgValidateLicence
    ''' <summary>
    ''' Licence flags read by InitGrid and CheckLocator; set by Start and by the link label, and
    ''' Nothing when no key was returned, in which case InitGrid leaves the grid untouched.
    ''' </summary>
    Dim m_oLicData As OEM.clsLicenceData50
    ''' <summary>
    ''' Project being checked; it is passed to every LicenseHelper query so each row reflects what
    ''' this project actually uses.
    ''' </summary>
    Dim m_oProject As Cascade.Project.CscProject
    Private m_oLicProvider As New Licensing.clsLicenseProvider
    ''' <summary>
    ''' Chooses which provider call GetLicData makes; Start sets it from the hardware type, and for
    ''' any other hardware type it keeps its previous value, initially False.
    ''' </summary>
    Private m_bUsingSAL As Boolean = False
    '---------------------------------------------------------------------
    ' Notes:
    '   Added new "Documentation Separation module."
    'Obsolete Notes"
    ' Implemented context-sensitive Help.
    ' Added new "Module KTM for forms."
    ' Added new "Validation Form Designer."
    ' Added new "Document Review Rule Designer."
    ' Added new "Correction form designer."
    ' Added new "Verification form designer."
    ' Added new Module Hydra Integration Toolkit.
    ' Added codeset Kadmos handwriting recognition engine
    '---------------------------------------------------------------------

    Const nCONTEXTID As Integer = 56

    ''' <summary>
    ''' Localised text for row labels, column values, headers and error messages, looked up by key;
    ''' several keys are the English text itself, and some contain format placeholders filled by
    ''' String.Format.
    ''' </summary>
    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgValidateLicence_lng", GetType(dlgValidateLicence).Module.Assembly)

    ''' <summary>
    ''' Queries the provider chosen by m_bUsingSAL and shows either the dongle number or the
    ''' localised "No key" text, so the label is refreshed on every call, including the one from the
    ''' link label.
    ''' </summary>
    Private Function GetLicData() As OEM.clsLicenceData50

        Dim oLic As OEM.clsLicenceData50

        If (m_bUsingSAL) Then
            oLic = m_oLicProvider.GetLicDataSAL(m_IOEM.MsgBoxTitle)
        Else
            oLic = m_oLicProvider.GetLicDataAC(m_IOEM.MsgBoxTitle)
        End If

        If oLic Is Nothing Then
            Me.lblACDongle.Text = m_oResMgr.GetString("No key")
        Else
            Me.lblACDongle.Text = oLic.DongleNumber
        End If

        Return oLic

    End Function

    ''' <summary>
    ''' InitGrid runs before ShowDialog, so the rows already exist when the Load handler sets the
    ''' column captions; the call then blocks until the dialog is closed.
    ''' </summary>
    Public Overloads Sub Start(ByVal owner As Form, ByVal oProj As Cascade.Project.CscProject)

        m_oProject = oProj

        ' For this hardware the header names the installed application, read from the registry;
        ' the version string is removed from the title and the rest trimmed, so a title "App 3.0"
        ' with version "3.0" becomes "App"; an empty title leaves the header unchanged.
        If m_IOEM.Hardware = OEM.HardwareType.AC_3_0_Hardware Then
            Dim title As String = ""
            title = [Shared].Registry.ReadRegistry([Shared].Registry.RegistryRoot.HKEY_LOCAL_MACHINE _
                       , "SOFTWARE\Galtarix Image Products\Ascent Capture\3.0" _
                       , "AppTitle", "")
            Dim version As String = [Shared].Registry.ReadRegistry([Shared].Registry.RegistryRoot.HKEY_LOCAL_MACHINE _
                      , "SOFTWARE\Galtarix Image Products\Ascent Capture\3.0" _
                      , "CurrentVersion", "")
            If Len(title) > 0 Then
                title = title.Replace(version, String.Empty).Trim()
                Me.UltraLabel1.Text = String.Format(m_oResMgr.GetString("GrpHeaderWithAppName"), title)
            End If
            m_bUsingSAL = False
        End If

        ' This hardware reads the licence through the other provider and uses the generic header
        ' text with an empty argument.
        If m_IOEM.Hardware = OEM.HardwareType.KfxLicenseService Then
            m_bUsingSAL = True
            Me.UltraLabel1.Text = String.Format(m_oResMgr.GetString("GrpHeader"), "")
        End If

        'Get license data
        m_oLicData = GetLicData()

        'Init grid
        InitGrid()

        Me.ShowDialog(owner)

    End Sub


    ''' <summary>
    ''' True when any of the three base field flags is set; the content and layout classification
    ''' rows use it as their licence test.
    ''' </summary>
    Private Function AnyBaseLicenseExists() As Boolean
        Return m_oLicData.Base_5Fields Or m_oLicData.Base_OldPageCount Or m_oLicData.Base_UnlimitedFields
    End Function

    ''' <summary>
    ''' Each row is a five-string array: feature label, what the licence allows, whether the project
    ''' uses it, "True" or "False" for OK, and a comment filled only when the row fails. Rows are
    ''' added in a fixed order, so the grid order follows this method and the CheckLocator calls.
    ''' </summary>
    Private Sub InitGrid()

        If m_oLicData Is Nothing Then Exit Sub

        'clean the grid
        GridDataSource.Rows.Clear()
        ' Clearing the data source first lets the link label call this method again without
        ' duplicating rows; the grid is updated now so it shows the empty state before the rows
        ' are rebuilt.
        Grid.UpdateData()
        Grid.Update()

        'Needs to be declared outside of the function call below
        Dim BadFormName As String = ""
        ' BadFormName is filled by reference and shown in the field-count error message;
        ' UsesValidationForm later receives the same variable for the validation message.
        Dim MaxFieldCount As Integer = Galtarix.Mailroom.Common.LicenseHelper.GetMaximumFieldCount(m_oProject, BadFormName)
        Dim bFieldCountLicensed As Boolean = False
        Dim bUnlimitedFields As Boolean = False
        Dim bFiveFieldsLicensed As Boolean = False

        ''''''''''''''''''''''''''''''''''
        '' 5 or unlimited fields check ''
        ''''''''''''''''''''''''''''''''''

        '/* Structure For Ascent Capture 5, 4.X and 3.0
        '   Structure For Ascent Capture 2.0
        '    5 Fields License                   Unlimited Fields License        Couldn't Work Out
        'OldLicense(-dw to +dw)     NewLicense   OldLicense(-dw to +dw)  NewLicense   Invalid
        'Both Ascent and Invoice    Both Ascent and Invoice              Both Ascent and Invoice
        'Together                   Together                             Together
        '    [ACB5]                 [ACB5UF]         [ACB, AIU]          [ACBUFU]         0
        'AIU-30                    ACB-40             ACB-34               ACBU-22
        '[ACB5AIU5]                [ACB5UFAIUUF]    [ACB_AIU]           [ACBUFU_AIUU]
        '       ACB SPM                AAC SPM     PCAPT SPM             AAC SPM
        ' 0 = Ascent Unlimited Fields, 1 = Ascent 5 Fields, 2 = Couldn't Work OUT
        'End of VB6.0 Help file comments.

        bUnlimitedFields = False
        ' The flags are tested in priority order below, so an unlimited-fields flag wins over a
        ' five-field flag when both are set.
        bFiveFieldsLicensed = False

        'UnlimitedFields means License = [ACB5UF] OR [ACB] (direct from 2.0)

        If m_oLicData.Base_UnlimitedFields Then
            bUnlimitedFields = True
            'If the 2.0 license exists both AI5 and Ascent 5 fields are licensed.
        ElseIf m_oLicData.Base_5Fields Then
            bFiveFieldsLicensed = True
            'If it is Ascent 2.0 upgrading to 4.0 and the license is not invalid...
            'In such cases [ACB] license does not give AI unlimited fields
        ElseIf m_oLicData.Base_OldPageCount Then
            'then this is an upgraded 4.0
            If m_oLicData.Legacy_AutoIndexBase Then
                'unlimited fields license is there
                If m_oLicData.Legacy_UnlimitedFieldsUpgrade Then
                    ' With the legacy auto-index flag present, the upgrade flag decides between
                    ' unlimited and five fields.
                    bUnlimitedFields = True
                Else
                    bUnlimitedFields = False
                    bFiveFieldsLicensed = True
                End If
            Else
                ' An old page-count licence without the legacy auto-index flag grants unlimited
                ' fields.
                bUnlimitedFields = True
            End If
        Else
            ' With no base flag at all, neither right is granted, so any project that uses fields
            ' fails the field-count row.
            bUnlimitedFields = False
            bFiveFieldsLicensed = False
        End If

        ' bFieldCountLicensed is fixed here, before the override below, so it does not include
        ' LegacyDocSets; the bFRUsed row tests LegacyDocSets separately, while the bRecoStarUsed
        ' row does not.
        If bUnlimitedFields Or bFiveFieldsLicensed Then
            bFieldCountLicensed = True
        End If

        ' Workaround for TFS 30295 - "There is no such thing as "theoretical" field count" it is just something marketing came up with. As such, we should
        ' treat forms and documents for the purposes of field count the same way. Thus, we will assume that if a license exists for documents that it also
        ' exists for forms for the purposes of validating that the field count is appropriate.
        Dim bSimpleProject As Boolean = Galtarix.Mailroom.Common.LicenseHelper.IsSimpleProject(m_oProject)
        ' When set, the layout classification, validation, document review, correction and
        ' verification rows, the bFRUsed row and locator IDs 20 and 29 accept it in place of their
        ' own licence flag.
        Dim LegacyDocSets As Boolean = False

        If m_oLicData.KTMForForms Then
            ' If this is a simple project or a project that was considered simple before the form/document licenses were mixed then we
            ' will legacy form licenses as well if they exist.
            If (bSimpleProject Or Not (bUnlimitedFields Or bFiveFieldsLicensed)) Then
                ' With the forms flag set, a simple project, or any project with no field licence,
                ' gets unlimited fields and the legacy allowance; a non-simple project with a
                ' field licence keeps its earlier result.
                LegacyDocSets = True
                bUnlimitedFields = True
            End If
        End If

        'Fields
        Dim strRowVal(4) As String
        ' Index 4 is the comment cell; it stays blank unless the row fails.
        strRowVal(4) = ""

        strRowVal(0) = m_oResMgr.GetString("Number of fields")
        If bUnlimitedFields Then
            strRowVal(1) = m_oResMgr.GetString("unlimited")
        ElseIf bFiveFieldsLicensed Then
            ' The licence column shows the limit as text, and the same limits 5 and 0 are passed
            ' to the error message below.
            strRowVal(1) = 5.ToString()
        Else
            strRowVal(1) = 0.ToString()
        End If

        strRowVal(2) = MaxFieldCount.ToString()

        ' Worked example: MaxFieldCount 8 with only a five-field licence gives "False" and a
        ' message formatted with 5, BadFormName and 8, while an unlimited licence gives "True";
        ' counts from 1 to 5 need either licence, and a count of 0 always passes.
        If MaxFieldCount > 5 Then
            If bUnlimitedFields Then
                strRowVal(3) = "True"
            Else
                strRowVal(3) = "False"
                strRowVal(4) = String.Format(m_oResMgr.GetString("LicNumOfFields"), 5, BadFormName, MaxFieldCount)
            End If
        Else
            If MaxFieldCount > 0 Then
                If bFiveFieldsLicensed = True Or bUnlimitedFields = True Then
                    strRowVal(3) = "True"
                Else
                    strRowVal(3) = "False"
                    strRowVal(4) = String.Format(m_oResMgr.GetString("LicNumOfFields"), 0, BadFormName, MaxFieldCount)
                End If
            Else
                strRowVal(3) = "True"
            End If
        End If

        GridDataSource.Rows.Add(strRowVal)

        'A2iA License for AIU and PCAPT customers for Content Classification
        Dim bUseA2ia As Boolean = False

        ''''''''''''''''''''''''''''''''''
        ' Content Classification Engine
        ''''''''''''''''''''''''''''''''''
        bUseA2ia = Galtarix.Mailroom.Common.LicenseHelper.UsesContentClassifier(m_oProject)

        ' The same array is reused for every row, and only a failing row writes the comment, so
        ' each block clears it first.
        strRowVal(4) = ""
        strRowVal(0) = m_oResMgr.GetString("Content Classification")

        ' Content classification has no legacy allowance, unlike the layout classification row
        ' below.
        If (AnyBaseLicenseExists()) Then
            strRowVal(1) = m_oResMgr.GetString("Allowed")
        Else
            strRowVal(1) = m_oResMgr.GetString("Not allowed")
        End If
        If bUseA2ia Then
            strRowVal(2) = m_oResMgr.GetString("Used")
        Else
            strRowVal(2) = m_oResMgr.GetString("Not used")
        End If

        ' A row fails only when the feature is used and not allowed; an unused feature passes even
        ' when the licence does not allow it.
        If (bUseA2ia And Not AnyBaseLicenseExists()) Then
            strRowVal(3) = "False"
            strRowVal(4) = m_oResMgr.GetString("There is a content classifier in the project.")
        Else
            strRowVal(3) = "True"
        End If
        GridDataSource.Rows.Add(strRowVal)
        ''''''''''''''''''''''''''''''''''
        ' Layout Classification Engine
        ''''''''''''''''''''''''''''''''''

        Dim bUseLayoutClass As Boolean = False
        bUseLayoutClass = Galtarix.Mailroom.Common.LicenseHelper.UsesLayoutClassifier(m_oProject)

        strRowVal(4) = ""
        strRowVal(0) = m_oResMgr.GetString("Layout Classification")
        ' Layout classification also accepts the legacy allowance, and the same combined test is
        ' repeated in the failure check below.
        If (AnyBaseLicenseExists() Or LegacyDocSets) Then
            strRowVal(1) = m_oResMgr.GetString("Allowed")
        Else
            strRowVal(1) = m_oResMgr.GetString("Not allowed")
        End If
        If bUseLayoutClass Then
            strRowVal(2) = m_oResMgr.GetString("Used")
        Else
            strRowVal(2) = m_oResMgr.GetString("Not used")
        End If

        If (bUseLayoutClass And Not (AnyBaseLicenseExists() Or LegacyDocSets)) Then
            strRowVal(3) = "False"
            strRowVal(4) = m_oResMgr.GetString("There is a layout classifier in the project.")
        Else
            strRowVal(3) = "True"
        End If
        GridDataSource.Rows.Add(strRowVal)

        ''''''''''''''''''''''''''''''''''
        ' VALIDATION
        ''''''''''''''''''''''''''''''''''
        Dim bUseVal As Boolean = False

        ' BadFormName is passed again, so the validation message names whatever form this query
        ' reports.
        bUseVal = Galtarix.Mailroom.Common.LicenseHelper.UsesValidationForm(m_oProject, BadFormName)

        strRowVal(4) = ""
        strRowVal(0) = m_oResMgr.GetString("KeyingModulesVal")
        If (m_oLicData.Module_Validation Or LegacyDocSets) Then
            strRowVal(1) = m_oResMgr.GetString("Allowed")
        Else
            strRowVal(1) = m_oResMgr.GetString("Not allowed")
        End If
        If bUseVal Then
            strRowVal(2) = m_oResMgr.GetString("Used")
        Else
            strRowVal(2) = m_oResMgr.GetString("Not used")
        End If

        ' This is the same rule as the Allowed column, written as used and not (licensed or
        ' legacy).
        If (bUseVal AndAlso Not m_oLicData.Module_Validation AndAlso Not LegacyDocSets) Then
            strRowVal(3) = "False"
            strRowVal(4) = String.Format(m_oResMgr.GetString("validation form"), BadFormName)
        Else
            strRowVal(3) = "True"
        End If

        GridDataSource.Rows.Add(strRowVal)

        ''''''''''''''''''''''''''''''''''
        ' DOCUMENT REVIEW
        ''''''''''''''''''''''''''''''''''

        Dim bDocRev As Boolean = False
        Dim docReviewClassName As String = ""
        Dim docReviewBatchClassName As String = ""

        ' Both names are filled by reference; the message prefers the class name when it is
        ' non-empty and otherwise uses the batch class name.
        bDocRev = Galtarix.Mailroom.Common.LicenseHelper.UsesDocumentReviewRules(m_oProject, docReviewClassName, docReviewBatchClassName)

        strRowVal(4) = ""
        strRowVal(0) = m_oResMgr.GetString("KeyingModulesDR")
        If (m_oLicData.Module_DocumentReview Or LegacyDocSets) Then
            strRowVal(1) = m_oResMgr.GetString("Allowed")
        Else
            strRowVal(1) = m_oResMgr.GetString("Not allowed")
        End If
        If bDocRev Then
            strRowVal(2) = m_oResMgr.GetString("Used")
        Else
            strRowVal(2) = m_oResMgr.GetString("Not used")
        End If

        If (bDocRev AndAlso Not m_oLicData.Module_DocumentReview AndAlso Not LegacyDocSets) Then
            strRowVal(3) = "False"
            If docReviewClassName.Length > 0 Then
                strRowVal(4) = String.Format(m_oResMgr.GetString("docreviewclass"), docReviewClassName)
            Else
                strRowVal(4) = String.Format(m_oResMgr.GetString("docreviewbatch"), docReviewBatchClassName)
            End If
        Else
            strRowVal(3) = "True"
        End If

        GridDataSource.Rows.Add(strRowVal)

        ''''''''''''''''''''''''''''''''
        ' CORRECTION
        ''''''''''''''''''''''''''''''''

        Dim bCorrection As Boolean = False
        Dim batchClassName As String = ""
        Dim queueName As String = ""

        ' The batch class and queue names are filled by reference for the message, whose format
        ' arguments take the queue first and the batch class second.
        bCorrection = Galtarix.Mailroom.Common.LicenseHelper.UsesCorrection(m_oProject, batchClassName, queueName)

        strRowVal(4) = ""
        strRowVal(0) = m_oResMgr.GetString("KeyingModulesCor")
        If (m_oLicData.Module_Correction Or LegacyDocSets) Then
            strRowVal(1) = m_oResMgr.GetString("Allowed")
        Else
            strRowVal(1) = m_oResMgr.GetString("Not allowed")
        End If
        If bCorrection Then
            strRowVal(2) = m_oResMgr.GetString("Used")
        Else
            strRowVal(2) = m_oResMgr.GetString("Not used")
        End If

        If (bCorrection AndAlso Not m_oLicData.Module_Correction AndAlso Not LegacyDocSets) Then
            strRowVal(3) = "False"
            strRowVal(4) = String.Format(m_oResMgr.GetString("correction"), queueName, batchClassName)
        Else
            strRowVal(3) = "True"
        End If

        GridDataSource.Rows.Add(strRowVal)

        ''''''''''''''''''''''''''''''''
        ' VERIFICATION
        ''''''''''''''''''''''''''''''''

        Dim bVerification As Boolean = False
        ' The correction row has already been added, so these variables are reused here; clearing
        ' them keeps a correction name out of the verification message if this query leaves them
        ' unset.
        batchClassName = ""
        queueName = ""
        bVerification = Galtarix.Mailroom.Common.LicenseHelper.UsesVerification(m_oProject, batchClassName, queueName)

        strRowVal(4) = ""
        strRowVal(0) = m_oResMgr.GetString("KeyingModulesVer")
        If (m_oLicData.Module_Verification Or LegacyDocSets) Then
            strRowVal(1) = m_oResMgr.GetString("Allowed")
        Else
            strRowVal(1) = m_oResMgr.GetString("Not allowed")
        End If
        If bVerification Then
            strRowVal(2) = m_oResMgr.GetString("Used")
        Else
            strRowVal(2) = m_oResMgr.GetString("Not used")
        End If
        If (bVerification AndAlso Not m_oLicData.Module_Verification AndAlso Not LegacyDocSets) Then
            strRowVal(3) = "False"
            strRowVal(4) = String.Format(m_oResMgr.GetString("verification"), queueName, batchClassName)
        Else
            strRowVal(3) = "True"
        End If

        GridDataSource.Rows.Add(strRowVal)

        ''''''''''''''''''''''''''''''''
        ' FineReader
        ''''''''''''''''''''''''''''''''
        Dim bFRUsed As Boolean = False
        Dim FR_Profile_Use As String = ""
        bFRUsed = Galtarix.Mailroom.Common.LicenseHelper.UsesFineReaderOCR(m_oProject, FR_Profile_Use)

        strRowVal(4) = ""
        strRowVal(0) = m_oResMgr.GetString("FineReader")
        ' The bFRUsed row is allowed by any field-count licence or by the legacy allowance, and
        ' its message names the recognition profile returned by the helper.
        If (bFieldCountLicensed Or LegacyDocSets) Then
            strRowVal(1) = m_oResMgr.GetString("Allowed")
        Else
            strRowVal(1) = m_oResMgr.GetString("Not allowed")
        End If
        If bFRUsed Then
            strRowVal(2) = m_oResMgr.GetString("Used")
        Else
            strRowVal(2) = m_oResMgr.GetString("Not used")
        End If
        If (bFRUsed AndAlso Not (bFieldCountLicensed) AndAlso Not LegacyDocSets) Then
            strRowVal(3) = "False"
            strRowVal(4) = String.Format(m_oResMgr.GetString("FineReaderUsedButNotLicensed"), FR_Profile_Use)
        Else
            strRowVal(3) = "True"
        End If
        GridDataSource.Rows.Add(strRowVal)

        ''''''''''''''''''''''''''''''''
        ' RecoStar
        ''''''''''''''''''''''''''''''''
        Dim bRecoStarUsed As Boolean = False
        Dim RS_Profile_Use As String = ""
        bRecoStarUsed = Galtarix.Mailroom.Common.LicenseHelper.UsesRecoStarOCR(m_oProject, RS_Profile_Use)

        strRowVal(4) = ""
        strRowVal(0) = m_oResMgr.GetString("RecoStar")
        ' The bRecoStarUsed row relies only on the field-count licence and has no legacy
        ' allowance.
        If (bFieldCountLicensed) Then
            strRowVal(1) = m_oResMgr.GetString("Allowed")
        Else
            strRowVal(1) = m_oResMgr.GetString("Not allowed")
        End If
        If bRecoStarUsed Then
            strRowVal(2) = m_oResMgr.GetString("Used")
        Else
            strRowVal(2) = m_oResMgr.GetString("Not used")
        End If
        If (bRecoStarUsed AndAlso Not (bFieldCountLicensed)) Then
            strRowVal(3) = "False"
            strRowVal(4) = String.Format(m_oResMgr.GetString("RecoStarUsedButNotLicensed"), RS_Profile_Use)
        Else
            strRowVal(3) = "True"
        End If
        GridDataSource.Rows.Add(strRowVal)

        ''''''''''''''''''''''''''''''''
        ' Kadmos
        ''''''''''''''''''''''''''''''''
        Dim bKadmosUsed As Boolean = False
        Dim Kadmos_Profile_Use As String = ""

        bKadmosUsed = Galtarix.Mailroom.Common.LicenseHelper.UsesKadmosOCR(m_oProject, Kadmos_Profile_Use)

        strRowVal(4) = ""
        strRowVal(0) = m_oResMgr.GetString("Kadmos")
        ' This row and the three after it each test one dedicated licence flag instead of the
        ' field-count rights, and each message names the profile that uses the engine.
        If (m_oLicData.Kadmos) Then
            strRowVal(1) = m_oResMgr.GetString("Allowed")
        Else
            strRowVal(1) = m_oResMgr.GetString("Not allowed")
        End If
        If bKadmosUsed Then
            strRowVal(2) = m_oResMgr.GetString("Used")
        Else
            strRowVal(2) = m_oResMgr.GetString("Not used")
        End If
        If (bKadmosUsed AndAlso Not (m_oLicData.Kadmos)) Then
            strRowVal(3) = "False"
            ' The resource key is the English sentence itself; its localised text receives the
            ' profile name as the format argument.
            strRowVal(4) = String.Format(m_oResMgr.GetString("The recognition profile uses the Kadmos engine, but it is not licensed."), Kadmos_Profile_Use)
        Else
            strRowVal(3) = "True"
        End If
        GridDataSource.Rows.Add(strRowVal)

        ''''''''''''''''''''''''''''''''
        ' VERUS
        ''''''''''''''''''''''''''''''''

        Dim bV As Boolean = False
        Dim VER_Profile_Use As String = ""

        bV = Galtarix.Mailroom.Common.LicenseHelper.UsesArabicOCR(m_oProject, VER_Profile_Use)
        strRowVal(4) = ""
        strRowVal(0) = m_oResMgr.GetString("VERUS")
        If (m_oLicData.ArabicOCR) Then
            strRowVal(1) = m_oResMgr.GetString("Allowed")
        Else
            strRowVal(1) = m_oResMgr.GetString("Not allowed")
        End If
        If bV Then
            strRowVal(2) = m_oResMgr.GetString("Used")
        Else
            strRowVal(2) = m_oResMgr.GetString("Not used")
        End If
        If (bV AndAlso Not ((m_oLicData.ArabicOCR))) Then
            strRowVal(3) = "False"
            strRowVal(4) = String.Format(m_oResMgr.GetString("ErrorVERUS"), VER_Profile_Use)
        Else
            strRowVal(3) = "True"
        End If
        GridDataSource.Rows.Add(strRowVal)

        ''''''''''''''''''''''''''''''''
        ' DocReader
        ''''''''''''''''''''''''''''''''
        Dim bD As Boolean = False
        Dim AD_Profile_Use As String = ""
        bD = Galtarix.Mailroom.Common.LicenseHelper.UsesA2IADocumentReaderOCR(m_oProject, AD_Profile_Use)

        strRowVal(4) = ""
        strRowVal(0) = m_oResMgr.GetString("DocReader")
        If (m_oLicData.Loc_A2iA_Document) Then
            strRowVal(1) = m_oResMgr.GetString("Allowed")
        Else
            strRowVal(1) = m_oResMgr.GetString("Not allowed")
        End If
        If bD Then
            strRowVal(2) = m_oResMgr.GetString("Used")
        Else
            strRowVal(2) = m_oResMgr.GetString("Not used")
        End If
        If (bD AndAlso Not ((m_oLicData.Loc_A2iA_Document))) Then
            strRowVal(3) = "False"
            strRowVal(4) = String.Format(m_oResMgr.GetString("ErrorDocReader"), AD_Profile_Use)
        Else
            strRowVal(3) = "True"
        End If
        GridDataSource.Rows.Add(strRowVal)

        ''''''''''''''''''''''''''''''''
        ' TDS
        ''''''''''''''''''''''''''''''''
        Dim bTDS As Boolean = False

        bTDS = Galtarix.Mailroom.Common.LicenseHelper.UsesTDS(m_oProject)
        strRowVal(4) = ""
        strRowVal(0) = m_oResMgr.GetString("TDS")
        ' TDS usage is checked against the document separation flag, and its failure message has
        ' no format argument.
        If (m_oLicData.DocumentSeparation) Then
            strRowVal(1) = m_oResMgr.GetString("Allowed")
        Else
            strRowVal(1) = m_oResMgr.GetString("Not allowed")
        End If
        If bTDS Then
            strRowVal(2) = m_oResMgr.GetString("Used")
        Else
            strRowVal(2) = m_oResMgr.GetString("Not used")
        End If
        If (bTDS AndAlso Not ((m_oLicData.DocumentSeparation))) Then
            strRowVal(3) = "False"
            strRowVal(4) = m_oResMgr.GetString("TDS used but not licensed")
        Else
            strRowVal(3) = "True"
        End If
        GridDataSource.Rows.Add(strRowVal)

        ' Each call appends one row for a locator feature ID, in this order; only IDs 20 and 29
        ' accept the legacy allowance. Labels and messages come from resources keyed by the ID, so
        ' each listed ID needs both a Name_ and an Error_ entry.
        CheckLocator(12, GridDataSource, False)
        CheckLocator(17, GridDataSource, False)
        CheckLocator(38, GridDataSource, False)
        CheckLocator(18, GridDataSource, False)
        CheckLocator(20, GridDataSource, LegacyDocSets)
        CheckLocator(21, GridDataSource, False)
        CheckLocator(22, GridDataSource, False)
        CheckLocator(23, GridDataSource, False)
        CheckLocator(24, GridDataSource, False)
        CheckLocator(25, GridDataSource, False)
        CheckLocator(26, GridDataSource, False)
        CheckLocator(27, GridDataSource, False)
        CheckLocator(28, GridDataSource, False)
        CheckLocator(29, GridDataSource, LegacyDocSets)
        CheckLocator(33, GridDataSource, False)
        CheckLocator(34, GridDataSource, False)
        CheckLocator(35, GridDataSource, False)
        CheckLocator(103, GridDataSource, False)
        CheckLocator(104, GridDataSource, False)

        ' The rows are pushed to the grid before colouring, because the loop below reads grid rows
        ' rather than the data source.
        Grid.UpdateData()
        Grid.Update()

        Dim ind As Integer
        For ind = 0 To Grid.Rows.Count - 1
            ' Cell 3 holds the string "True" or "False", which is converted implicitly to Boolean;
            ' passing rows get one background colour and failing rows another.
            If Grid.Rows(ind).Cells(3).Value Then
                Grid.Rows(ind).Appearance.BackColor = System.Drawing.Color.FromArgb(&H7C, &HE1, &H49)
            Else
                Grid.Rows(ind).Appearance.BackColor = System.Drawing.Color.FromArgb(&HEC, &H74, &H3B)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds one locator row by the same column rules as InitGrid. For example, ID 20 with the
    ''' legacy allowance passed in, when the project uses that locator, shows Allowed and "True"
    ''' even if IsFeatureIDLicensed(20) is False.
    ''' </summary>
    Private Sub CheckLocator(ByVal featureID As Integer, ByRef dataSource As Infragistics.Win.UltraWinDataSource.UltraDataSource, ByVal bAlternativeLicenseAvailable As Boolean)
        Dim bLocatorUsed As Boolean = False
        Dim locatorUsedByString As String = ""

        bLocatorUsed = Galtarix.Mailroom.Common.LicenseHelper.UsesLocatorByLicenseID(m_oProject, featureID, locatorUsedByString)

        ' When the helper reports use but returns no owner name, the message falls back to the
        ' localised "Project" text so its placeholder is not blank.
        If bLocatorUsed = True AndAlso String.IsNullOrEmpty(locatorUsedByString) = True Then
            locatorUsedByString = m_oResMgr.GetString("Project")
        End If

        Dim strRowVal(4) As String
        strRowVal(4) = ""
        ' Resource keys are built from the ID, so 12 reads "Name_12" here and "Error_12" for the
        ' message.
        strRowVal(0) = m_oResMgr.GetString("Name_" + featureID.ToString)
        If m_oLicData.IsFeatureIDLicensed(featureID) OrElse bAlternativeLicenseAvailable Then
            strRowVal(1) = m_oResMgr.GetString("Allowed")
        Else
            strRowVal(1) = m_oResMgr.GetString("Not allowed")
        End If
        If bLocatorUsed Then
            strRowVal(2) = m_oResMgr.GetString("Used")
        Else
            strRowVal(2) = m_oResMgr.GetString("Not used")
        End If
        If (bLocatorUsed AndAlso Not ((m_oLicData.IsFeatureIDLicensed(featureID)) Or bAlternativeLicenseAvailable)) Then
            strRowVal(3) = "False"
            strRowVal(4) = String.Format(m_oResMgr.GetString("Error_" + featureID.ToString), locatorUsedByString)
        Else
            strRowVal(3) = "True"
        End If
        dataSource.Rows.Add(strRowVal)
    End Sub


    Private Sub dlgValidateLicence_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Makes the whole link text clickable; this is skipped when the text is empty.
        If Len(LinkLabel2.Text) > 0 Then LinkLabel2.LinkArea = New System.Windows.Forms.LinkArea(0, Len(LinkLabel2.Text))

        ' The captions follow the order in which InitGrid and CheckLocator fill each row array.
        Me.Grid.DisplayLayout.Bands(0).Columns(0).Header.Caption = m_oResMgr.GetString("Feature")
        Me.Grid.DisplayLayout.Bands(0).Columns(1).Header.Caption = m_oResMgr.GetString("Value")
        Me.Grid.DisplayLayout.Bands(0).Columns(2).Header.Caption = m_oResMgr.GetString("Used")
        Me.Grid.DisplayLayout.Bands(0).Columns(3).Header.Caption = m_oResMgr.GetString("OK")
        Me.Grid.DisplayLayout.Bands(0).Columns(4).Header.Caption = m_oResMgr.GetString("Comment")

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ' Both the Help button and F1 open help with the nCONTEXTID constant and the executing
        ' assembly.
        [Shared].modHelp.ShowHelp(0, nCONTEXTID, Reflection.Assembly.GetExecutingAssembly(), m_IOEM.MsgBoxTitle, "")
    End Sub

    Private Sub dlgValidateLicense_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    ''' <summary>
    ''' Re-reads the licence through the provider that Start chose and rebuilds the grid; when no
    ''' key is returned, the dongle label changes but the existing rows stay.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        m_oLicData = GetLicData()
        If m_oLicData Is Nothing Then Exit Sub
        InitGrid()
    End Sub
End Class
