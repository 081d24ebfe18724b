Imports System.Windows.Forms
Imports Galtarix.OEM
Imports Galtarix.Licensing
Imports Xunit

Public Class OEMLicensingTests

    ' The programs' folder: the branding assembly lies there, and no licence file.
    Private ReadOnly m_sBinPath As String = IO.Path.GetDirectoryName(GetType(OEMLicensingTests).Assembly.Location)

    <Fact>
    Public Sub InitServerResources_TheCaptureLicenceClientRefusesTheHardwareKey()
        ' The refusal surfaces as an InvalidOperationException, and its message is compared word
        ' for word, so rewording that message breaks this test.
        Dim Refused = Assert.Throws(Of InvalidOperationException)(Sub() Call New OEMInfo().InitServerResources(m_sBinPath))
        Assert.Equal("No hardware key was found.", Refused.Message)
    End Sub

    <Fact>
    Public Sub InitProjectBuilderResources_WithoutLicenceFile_GivesNothing()
        Dim Info As New OEMInfo
        Dim Builder As IOEM_ProjectBuilder = Nothing
        ' Builder is assigned inside the lambda so it can be checked after the call ends; Titles
        ' holds the title of each message box shown during the call.
        Dim Titles = RunClosingMessageBoxes(Sub() Builder = Info.InitProjectBuilderResources(m_sBinPath)).Select(Function(Box) Box.Title)
        Assert.Null(Builder)
        ' Exactly one message box is expected, with the Project Builder branding as its title; a
        ' second box or any other title fails the test.
        Assert.Equal({"Galtarix Transformation Project Builder"}, Titles)
        Assert.False(Info.License.Exists())
    End Sub

    <Fact>
    Public Sub InitResources_WithoutLicenceCheck_GiveTheBrandingOfEachModule_AValidationCheckWithoutLicenceFileGivesNothing()
        Dim Info As New OEMInfo
        ' The first three calls take no licence flag, and the last four pass False, so each call
        ' returns its branding object and its MsgBoxTitle can be read directly.
        Dim Titles As String() = {Info.InitNeutralResources(m_sBinPath, "Sorter").MsgBoxTitle,
                                  Info.InitSyncToolResources(m_sBinPath, m_sBinPath).MsgBoxTitle,
                                  Info.InitStatisticalViewerResources(m_sBinPath).MsgBoxTitle,
                                  Info.InitValidationResources(m_sBinPath, m_sBinPath, False).MsgBoxTitle,
                                  Info.InitVerificationResources(m_sBinPath, m_sBinPath, False).MsgBoxTitle,
                                  Info.InitCorrectionResources(m_sBinPath, m_sBinPath, False).MsgBoxTitle,
                                  Info.InitDocumentReviewResources(m_sBinPath, m_sBinPath, False).MsgBoxTitle}
        ' Each expected title is the module name with the common prefix in front; the order must
        ' match the order of the calls above.
        Assert.Equal({"Sorter", "Sync Tool", "Statistical Viewer", "Validation", "Verification", "Correction", "Document Review"}.Select(Function(s) "Galtarix Transformation " & s), Titles)

        Dim Validation As IOEM_Validation = Nothing
        ' The same validation call with the flag set to True shows one message box and returns
        ' Nothing, because no licence file is found.
        Dim Shown = RunClosingMessageBoxes(Sub() Validation = Info.InitValidationResources(m_sBinPath, m_sBinPath, True)).Select(Function(Box) Box.Title)
        Assert.Null(Validation)
        Assert.Equal({"Galtarix Transformation Validation"}, Shown)
    End Sub

    <Fact>
    Public Sub IsExpired_FollowsTheExpiryDateOfTheLicenceData()
        ' The licensing object is built directly on the binaries folder, so these checks need no
        ' licence file.
        Dim License As New Licensing(m_sBinPath, Licensing.eApplicationType.Production, "Test", True, False)
        Dim Data As New clsLicenceData50
        Data.LicType = clsLicenceData50.eLicType.ltEval
        ' A past expiry string makes IsExpired(True) return True, and ExpirationDate2 parses that
        ' string into the same calendar day.
        Data.Expires = "2001-02-03"
        License.SetLicense(Data)
        Assert.True(License.IsExpired(True))
        Assert.Equal(New Date(2001, 2, 3), License.ExpirationDate2)

        ' The same Data object is cleared and passed to SetLicense again; with no expiry,
        ' IsExpired(True) returns False.
        Data.Expires = ""
        License.SetLicense(Data)
        Assert.False(License.IsExpired(True))
    End Sub

    <Fact>
    Public Sub GetLicDataAC_TheCaptureLicenceClientRefuses_GivesNoLicence()
        Dim Data As clsLicenceData50 = New clsLicenceData50
        ' Data starts as a real object, so the Null assertion proves that GetLicDataAC replaced
        ' it; the single box shown takes the title passed in.
        Dim Titles = RunClosingMessageBoxes(Sub() Data = New clsLicenseProvider().GetLicDataAC("Test")).Select(Function(Box) Box.Title)
        Assert.Equal({"Test"}, Titles)
        Assert.Null(Data)
    End Sub

    <Fact>
    Public Sub SALLicenceService_Refuses_NoVolumeNoEvaluationNoLicenceData()
        Dim Provider As ILicenseProvider = New clsSALLicenseProvider
        ' A new SAL provider reports no evaluation mode and no volume licence for the value
        ' passed.
        Assert.False(Provider.IsEvaluationMode)
        Assert.False(Provider.VolumeLicenseExists(208))
        Assert.Null(New clsLicenseProvider().GetLicDataSAL(""))
    End Sub
End Class
