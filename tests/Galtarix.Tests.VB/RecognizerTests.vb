Imports System.IO
Imports System.Windows.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.FR
Imports Galtarix.Recognizer
Imports Xunit

''' <summary>
''' The recognition-profile controls (009) with the FineReader plug-in (021), and the database dialogs (010).
''' </summary>
Public Class RecognizerTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh instance of this class, so the GUID suffix gives every test its own
    ''' temporary folder; the constructor creates it and Dispose removes it along with everything
    ''' the test wrote into it.
    ''' </summary>
    Private ReadOnly m_sFolder As String = Path.Combine(Path.GetTempPath(), "RecognizerTests" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(m_sFolder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_sFolder, True)
    End Sub

    ''' <summary>
    ''' Runs ShowDialog while a timer hands the dialog, once shown, to Act; a failure in Act closes the dialog
    ''' and is thrown here.
    ''' </summary>
    Private Shared Sub WhenShown(ByVal ShowDialog As Action, ByVal Act As Action(Of Form))
        ' The tick handler sets this on the UI thread and it is read after ShowDialog returns, so
        ' an assertion that fails inside the dialog reaches the test instead of being lost in the
        ' message loop.
        Dim Failure As Exception = Nothing
        ' A Windows Forms timer raises Tick through the message loop, so it keeps firing inside
        ' the modal loop that ShowDialog runs, every 200 ms until a visible form is found.
        Dim Ticker As New Timer With {.Interval = 200}
        AddHandler Ticker.Tick, Sub()
                                    ' The first visible open form is taken as the dialog, so no
                                    ' other visible form may be open while WhenShown runs.
                                    For Each Shown As Form In Application.OpenForms
                                        If Shown.Visible Then
                                            ' The timer is stopped before Act runs, so Act runs
                                            ' only once even if Act itself pumps messages.
                                            Ticker.Stop()
                                            Try
                                                Act(Shown)
                                            Catch ex As Exception
                                                Failure = ex
                                                ' Closing the form ends the modal loop; without
                                                ' this, ShowDialog would not return after a failed
                                                ' assertion.
                                                Shown.Close()
                                            End Try
                                            Exit For
                                        End If
                                    Next
                                End Sub
        Ticker.Start()
        Try
            ShowDialog()
        Finally
            Ticker.Dispose()
        End Try
        If Failure IsNot Nothing Then Throw New Exception("In the dialog", Failure)
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal Parent As Control, ByVal Name As String) As T
        ' All descendants are searched and the first match is taken; a name that is not found
        ' throws at the index (0), and a control of another type fails the cast.
        Return CType(Parent.Controls.Find(Name, True)(0), T)
    End Function

    <Fact>
    Public Sub ZoneDialog_LoadsTheFineReaderPlugIn_OkSavesAChangedSettingIntoTheProfile()
        Dim Registry As New MpsZoneRecogProfileRegistryClass
        Dim Profile As IMpsZoneRecogProfile = Registry.CreateZoneRecogProfileByClassname("MpsZoneRecogProfileFR")
        Using Dialog As New dlgZoneRecogProfile
            Dialog.Init(Registry, Profile, True, False, False, "Amount")
            Dim Result As DialogResult
            ' Result is assigned inside the lambda, and ShowDialog returns only after the OK click
            ' has closed the dialog, so Result holds the dialog result by the time of the
            ' assertion.
            WhenShown(Sub() Result = Dialog.ShowDialog(), Sub(Shown)
                                                               Find(Of CheckBox)(Shown, "chkHandprint").Checked = True
                                                               Find(Of Button)(Shown, "btnOk").PerformClick()
                                                           End Sub)
            Assert.Equal(DialogResult.OK, Result)
            Assert.True(Dialog.Modified)
            ' The dialog edits the profile it was given, not a copy, so the ticked setting is read
            ' back from the caller's own object.
            Assert.Same(Profile, Dialog.Profile)
            Assert.True(CType(Profile, MpsZoneRecogProfileFR).TTHandprint)
        End Using
    End Sub

    <Fact>
    Public Sub ZoneProfileControl_WhereTheSubtypeMayNotChange_RefusesToCloseOnNumericSettings()
        Dim Registry As New MpsZoneRecogProfileRegistryClass
        Using Control As New ctlZoneRecogProfile
            Control.Init(Registry, Registry.CreateZoneRecogProfileByClassname("MpsZoneRecogProfileFR"), False, True)
            Dim Message As String = ""
            ' Message is passed by reference; the default settings are expected to allow closing,
            ' and choosing the numeric option then makes CanClose return False with a non-empty
            ' explanation.
            Assert.True(Control.CanClose(Message))
            Find(Of Infragistics.Win.UltraWinEditors.UltraOptionSet)(Control, "optNumeric").Value = "Numeric"
            Assert.False(Control.CanClose(Message))
            Assert.NotEqual("", Message)
        End Using
    End Sub

    <Fact>
    Public Sub PageProfileControl_LoadsTheFineReaderSettings_ASavedLanguageIsInTheProfile()
        Dim Registry As MpsPageRecogProfileRegistry = New MpsPageRecogProfileRegistryClass
        Using Host As New Form, Control As New ctlPageRecogProfile
            Host.Controls.Add(Control)
            Control.Init(Registry, Registry.CreatePageRecogProfileByClassname("MpsPageRecogProfileFR"), False, New MpsRecogProfiles)
            ' Setting Text is the edit; SaveChanges writes it into the profile's DataXML, and the
            ' assertion looks for the TextLanguage attribute exactly as written.
            Find(Of ComboBox)(Control, "cmbLanguage").Text = "German"
            Control.SaveChanges()
            Assert.Contains("TextLanguage=""German""", Control.Profile.DataXML)
        End Using
    End Sub

    <Fact>
    Public Sub FineReaderSettings_MoreThanTwoAsianLanguages_AreCutToTheFirstTwoWithAMessage()
        Dim Profile As IMpsZoneRecogProfile = New MpsZoneRecogProfileRegistryClass().CreateZoneRecogProfileByClassname("MpsZoneRecogProfileFR")
        ' Four languages, three of them Asian; the expected saved list "ChinesePRC,Japanese" keeps
        ' the last two Asian entries and drops both English and Korean.
        CType(Profile, MpsZoneRecogProfileFR).TextLanguage = "English,Korean,ChinesePRC,Japanese"
        Using PlugIn As New Galtarix.ZR.FineReader.ctlZrProfileFR
            PlugIn.Init(Profile)
            Dim Shown As String = Nothing
            ' SaveChanges shows its message modally, so WhenShown passes that box to the lambda,
            ' which records its caption and closes it so that the save can finish.
            WhenShown(Sub() PlugIn.SaveChanges(), Sub(Box)
                                                      Shown = Box.Text
                                                      Box.Close()
                                                  End Sub)
            ' A non-null caption only proves that a box appeared; its wording is not checked.
            Assert.NotNull(Shown)
            Assert.Equal("ChinesePRC,Japanese", CType(Profile, MpsZoneRecogProfileFR).TextLanguage)
        End Using
    End Sub

    <Fact>
    Public Sub PageProfileManager_SavesAndReloadsTheNamedSettingsOfEachProgram()
        ' Both programs are saved before either is reloaded, so the second save must not overwrite
        ' the first; each reload then finds the name saved under its own program.
        For Each Program As String In {"RecognizerTestsA", "RecognizerTestsB"}
            Dim Manager As New clsPageRecogProfileManager(Program, New MpsPageRecognizingClass)
            Manager.LoadSettings()
            Manager.GetCurrentSettings().Name = Program & " settings"
            Manager.SaveSettings()
        Next
        For Each Program As String In {"RecognizerTestsA", "RecognizerTestsB"}
            Dim Reloaded As New clsPageRecogProfileManager(Program, New MpsPageRecognizingClass)
            Reloaded.LoadSettings()
            Assert.Equal(Program & " settings", Reloaded.GetCurrentSettings().Name)
        Next
    End Sub

    <Fact>
    Public Sub LookupDialog_SearchesTheDatabase_OkReturnsTheChosenRecord()
        Dim Csv As String = Path.Combine(m_sFolder, "Customers.csv")
        ' The file is semicolon-separated with a header row; the _Id column comes back as the last
        ' value of the chosen record.
        File.WriteAllLines(Csv, {"Name;City;_Id", "Meier;Berlin;17", "Schulz;Hamburg;18", "Meyer;Bremen;19"})
        Dim Record As String() = Nothing
        WhenShown(Sub() Record = New DatabaseDialog.DatabaseDialogs().ShowSearchDialog(New CscDatabase(Csv)),
                  Sub(Shown)
                      Dim Grid = Find(Of Galtarix.Memphis.TreeGrid.AxMpsTreeGrid)(Shown, "Tree_Alternatives")
                      ' The search text goes into row 0, column 2 of the grid, and btnSearch runs
                      ' the query with it; three result rows are expected afterwards.
                      Grid.CellText(0, 2) = "me"
                      Find(Of Button)(Shown, "btnSearch").PerformClick()
                      Assert.Equal(3, Grid.ListCount)
                      ' Row index 2 is selected, and OK returns that row as the record's values in
                      ' header order, here the third data line of the file.
                      Grid.ListIndex = 2
                      Find(Of Button)(Shown, "btnOK").PerformClick()
                  End Sub)
        Assert.Equal({"Meyer", "Bremen", "19"}, Record)
    End Sub

    <Fact>
    Public Sub AlternativesDialog_ReturnsThePickedIndex_OrMinusOneOnCancel()
        Dim ProjectFile As String = Path.Combine(m_sFolder, "Project.fpr")
        ' One class with a Format locator named Total; the document holds two pairs of label and
        ' amount words with different T values, which should give the locator more than one
        ' alternative.
        File.WriteAllText(ProjectFile, "<Project><Class ID=""1"" Name=""Invoice""><Locator Name=""Total"" Method=""Format""/></Class></Project>")
        Dim DocFile As String = Path.Combine(m_sFolder, "Invoice.xdc")
        File.WriteAllText(DocFile, "<XDocument><Page><Word Text=""Total"" T=""0""/><Word Text=""10.00"" T=""0""/>" &
                          "<Word Text=""Total:"" T=""40""/><Word Text=""12.50"" T=""40""/></Page></XDocument>")
        Dim Project As New CscProject
        Project.Load(ProjectFile)
        Dim Doc As New Galtarix.Cascade.XDoc.CscXDocument
        Doc.Load(DocFile)
        ' Extract on class ID 1 fills the document's locators, and the selection dialog lists
        ' their alternatives.
        Project.BaseClasses(1).Extract(Doc)
        Dim Field = Doc.Locators.ItemByName("Total")

        Dim Picked As Integer
        WhenShown(Sub() Picked = New DatabaseDialog.DatabaseDialogs().ShowSelectionDialog(Field),
                  Sub(Shown)
                      Dim Grid = Find(Of Galtarix.Memphis.TreeGrid.AxMpsTreeGrid)(Shown, "Tree_Alternatives")
                      ' Grid row 1 is expected to show 12.50; selecting it and pressing OK returns
                      ' 1, the index of that row.
                      Assert.Equal("12.50", Grid.CellText(1, 1))
                      Grid.ListIndex = 1
                      Find(Of Button)(Shown, "btnOK").PerformClick()
                  End Sub)
        Assert.Equal(1, Picked)
        ' The same locator is shown a second time; Cancel must return -1 whatever was picked
        ' before.
        WhenShown(Sub() Picked = New DatabaseDialog.DatabaseDialogs().ShowSelectionDialog(Field),
                  Sub(Shown) Find(Of Button)(Shown, "btnCancel").PerformClick())
        Assert.Equal(-1, Picked)
    End Sub

End Class
