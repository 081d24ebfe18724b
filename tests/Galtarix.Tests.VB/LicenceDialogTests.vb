Imports System.Data
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Galtarix.ProjectBuilder
Imports Xunit

''' <summary>
''' The licence report and the licence change dialog of the Project Builder (023), behind the
''' licence check: the main window is created directly with the branding object. The capture
''' licence client refuses, so there is no licence here.
''' </summary>
Public Class LicenceDialogTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each fact, so every fact gets its own folder,
    ''' and Dispose deletes that folder with the project written into it.
    ''' </summary>
    Private ReadOnly m_sFolder As String = MakeTempFolder("lic")

    ''' <summary>
    ''' The branding object, which the start sets before its licence check opens these dialogs.
    ''' </summary>
    Public Sub New()
        ' Set here rather than in a fact, so the facts that build a dialog without the main window
        ' see the branding too.
        m_IOEM = New Galtarix.OEM.Product.OEMProjectBuilderInfo
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_sFolder, True)
    End Sub

    ''' <summary>
    ''' A project with six fields in Invoice, a locator of feature 12 in Letter, a content
    ''' classifier and document separation.
    ''' </summary>
    Private Function MakeProject() As String
        Dim sFile As String = Path.Combine(m_sFolder, "p.fpr")
        ' Each element gives the report one used feature. The six fields of Invoice are one more
        ' than the five per class that the report's comment quotes. The locator's feature id 12
        ' comes back as the row "Locator 12" naming the class Letter.
        File.WriteAllText(sFile, "<Project ContentClassificationType=""CscContentStructureAll"" ADSEnabled=""True"">" &
            "<Class ID=""1"" Name=""Invoice""><Field Name=""A"" /><Field Name=""B"" /><Field Name=""C"" /><Field Name=""D"" /><Field Name=""E"" /><Field Name=""F"" /></Class>" &
            "<Class ID=""2"" Name=""Letter""><Locator Name=""L"" FeatureLicenseId=""12"" /></Class></Project>")
        Return sFile
    End Function

    ''' <summary>
    ''' Runs Action while a timer hands the topmost open form to Handle (a message box with its
    ''' text, another form with Nothing); Handle closes it or leaves it open.
    ''' </summary>
    Private Shared Sub WithForms(ByVal Action As Action, ByVal Handle As Action(Of Form, String))
        ' A Windows Forms timer ticks on the UI thread only while messages are pumped. The modal
        ' dialogs and message boxes started by Action pump them, so Handle runs inside their loops
        ' about every 100 ms.
        Dim oCloser As New Timer With {.Interval = 100}
        AddHandler oCloser.Tick, Sub()
                                     ' LastOrDefault takes the most recently opened visible form.
                                     ' Leaving out frmMain keeps the main window the fact holds
                                     ' from ever being handed to Handle. When nothing qualifies,
                                     ' the tick does nothing.
                                     Dim oForm As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso Not TypeOf f Is frmMain)
                                     If oForm Is Nothing Then Exit Sub
                                     ' A form that Handle leaves open is handed over again on the
                                     ' next tick, so Handle must keep its own progress, as the
                                     ' bClicked flags below do.
                                     Handle(oForm, MessageText(oForm))
                                 End Sub
        oCloser.Start()
        Try
            ' Action blocks in the modal loop until Handle closes the last form. The timer is
            ' disposed in Finally, so it cannot tick into a later fact even when Action throws.
            Action()
        Finally
            oCloser.Dispose()
        End Try
    End Sub

    Private Shared Sub ClickMenu(ByVal oMain As frmMain, ByVal sText As String)
        Dim oMenu As MenuStrip = oMain.MainMenuStrip
        ' The item is matched on its exact text, including the & mnemonic, in the first top-level
        ' menu only. First throws when no item has that text, which fails the fact.
        CType(oMenu.Items(0), ToolStripMenuItem).DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = sText).PerformClick()
    End Sub

    <Fact>
    Public Sub LicenceReport_FromTheMainWindow_ShowsNoKeyAndBlocksNothing()
        Dim oMessages As New List(Of String)
        Dim sDongle As String = Nothing
        ' These start values make the asserts fail if the report dialog was never handed to
        ' Handle.
        Dim nRows As Integer = -1
        Using oMain As frmMain = StartProjectBuilder()
            oMain.ProjectFilename = MakeProject()
            ' Every form handed over is closed at once: first the message box about the key, then
            ' the report dialog, which is read before it closes.
            WithForms(Sub() ClickMenu(oMain, "&Licence report"),
                      Sub(oForm, sMessage)
                          If sMessage IsNot Nothing Then
                              oMessages.Add(sMessage)
                          Else
                              Dim dlg As dlgValidateLicence = CType(oForm, dlgValidateLicence)
                              sDongle = dlg.lblACDongle.Text
                              nRows = dlg.GridDataSource.Rows.Count
                          End If
                          oForm.Close()
                      End Sub)
            Assert.Equal({"The license could not be read: No hardware key was found."}, oMessages)
            Assert.Equal("No key", sDongle)
            ' The grid stays empty here. The next fact, which puts a licence object into the
            ' dialog by reflection, gets 32 rows over the same project.
            Assert.Equal(0, nRows)
            ' The failed licence read leaves the menu enabled, which is the "blocks nothing" of
            ' the name.
            Assert.True(oMain.MainMenuStrip.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub LicenceReport_MarksEachUsedFeatureUnlicensed()
        Dim oProject As New Galtarix.Cascade.Project.CscProject
        oProject.Load(MakeProject())
        ' This form name comes back as the comment of the "Keying modules val" row.
        oProject.ValidationForm = "Check"
        Using dlg As New dlgValidateLicence
            Dim tDlg As Type = GetType(dlgValidateLicence)
            ' The private fields are set by reflection, so InitGrid runs without showing the
            ' dialog or reading a licence.
            tDlg.GetField("m_oProject", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(dlg, oProject)
            ' A licence that grants nothing.
            tDlg.GetField("m_oLicData", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(dlg, New Galtarix.OEM.clsLicenceData50)
            tDlg.GetMethod("InitGrid", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dlg, Nothing)

            Dim oRows = CType(dlg.GridDataSource.GetList(), DataView).Cast(Of DataRowView).ToList()
            Assert.Equal(13 + 19, oRows.Count)
            ' Each invalid row is flattened to "Feature|Value|Used|Comment", so one assert
            ' compares the whole list in row order. For example, the six fields of Invoice give
            ' "Number of fields|0|6|…".
            Dim oInvalid = oRows.Where(Function(r) Not CBool(r("Valid"))).Select(Function(r) CStr(r("Feature")) & "|" & CStr(r("Value")) & "|" & CStr(r("Used")) & "|" & CStr(r("Comment")))
            Assert.Equal({"Number of fields|0|6|The licence allows 5 fields per class; form Invoice uses 6.",
                          "Content Classification|Not allowed|Used|There is a content classifier in the project.",
                          "Keying modules val|Not allowed|Used|validation form: Check",
                          "Fine reader|Not allowed|Used|Fine reader used but not licensed: FineReader",
                          "TDS|Not allowed|Used|TDS used but not licensed",
                          "Locator 12|Not allowed|Used|Locator 12 is used by Letter but is not licensed"}, oInvalid)
            ' Every row that counts as valid must be unused, so no feature the project uses passes
            ' under a licence that grants nothing.
            Assert.All(oRows.Where(Function(r) CBool(r("Valid"))), Sub(r) Assert.Equal("Not used", CStr(r("Used"))))
        End Using
    End Sub

    <Fact>
    Public Sub LicenceChange_FromTheMainWindow_RefusesOKWithoutAValidLicence()
        Dim oMessages As New List(Of String)
        Dim bClicked As Boolean = False
        Dim bStayedOpen As Boolean = False
        Using oMain As frmMain = StartProjectBuilder()
            WithForms(Sub() ClickMenu(oMain, "Licence &change"),
                      Sub(oForm, sMessage)
                          ' TryCast leaves dlg Nothing for a message box; dlg is only used in the
                          ' branches for the dialog itself.
                          Dim dlg As dlgLicenseChange = TryCast(oForm, dlgLicenseChange)
                          If sMessage IsNot Nothing Then
                              oMessages.Add(sMessage)
                              oForm.Close()
                          ElseIf Not bClicked Then
                              bClicked = True
                              dlg.txtNameNew.Text = "Name"
                              dlg.txtCompanyNew.Text = "Company"
                              ' BeginInvoke queues the click to run after this tick returns,
                              ' instead of nested inside the timer handler.
                              dlg.BeginInvoke(New Action(AddressOf dlg.btnActivate.PerformClick))
                          ElseIf oMessages.Count = 3 Then
                              bStayedOpen = True
                              ' Cancel ends ShowDialog, so the click on the menu returns and
                              ' WithForms finishes.
                              dlg.btnCancel.PerformClick()
                          End If
                      End Sub)
        End Using
        ' The key message comes twice before the refusal, and in this order.
        Assert.Equal({"The license could not be read: No hardware key was found.", "The license could not be read: No hardware key was found.", "No valid lic to activate AC"}, oMessages)
        Assert.True(bStayedOpen)
    End Sub

    <Fact>
    Public Sub LicenceChange_RefusesOKWithAnEmptyName()
        Dim oMessages As New List(Of String)
        Using dlg As New dlgLicenseChange
            ' Init runs under WithForms, so any form it opens is closed at once.
            WithForms(Sub() dlg.Init(New clsRegLicData, False, "Test"), Sub(oForm, sMessage) oForm.Close())
            ' Only to reach the name check: this licence is never set anywhere.
            dlg.RegLicDataNew.Valid = True
            Dim eResult As DialogResult
            Dim bClicked As Boolean = False
            WithForms(Sub() eResult = dlg.ShowDialog(),
                      Sub(oForm, sMessage)
                          If sMessage IsNot Nothing Then
                              oMessages.Add(sMessage)
                              oForm.Close()
                          ElseIf Not bClicked Then
                              bClicked = True
                              ' Only the company is filled in and the name stays empty, so the
                              ' name check is what refuses.
                              dlg.txtCompanyNew.Text = "Company"
                              dlg.BeginInvoke(New Action(AddressOf dlg.btnActivate.PerformClick))
                          ElseIf oMessages.Count = 1 Then
                              dlg.btnCancel.PerformClick()
                          End If
                      End Sub)
            Assert.Equal({"Name needed"}, oMessages)
            ' Cancel as the result shows that Activate never closed the dialog with OK.
            Assert.Equal(DialogResult.Cancel, eResult)
        End Using
    End Sub
End Class
