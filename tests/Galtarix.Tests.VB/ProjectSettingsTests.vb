Imports System.IO
Imports System.Windows.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectBuilder
Imports Xunit

''' <summary>
''' The Project Builder's settings pages and dialogs (023) behind its licence check: the main
''' window is created directly with the branding object, and a timer works each dialog it opens.
''' </summary>
Public Class ProjectSettingsTests
    Implements IDisposable

    Private ReadOnly m_sFolder As String = MakeTempFolder("ps")

    Public Sub Dispose() Implements IDisposable.Dispose
        ' OpenMain stores its window in the shared pfrmMain; clearing it stops the next test from
        ' reaching a window that has already been disposed.
        pfrmMain = Nothing
        Directory.Delete(m_sFolder, True)
    End Sub

    ''' <summary>
    ''' The main window on a project with the classes Invoice (vendor name, table of items) and
    ''' Letter, a text classifier view "Words" and the table model "Positions".
    ''' </summary>
    Private Function OpenMain() As frmMain
        Dim sFile As String = Path.Combine(m_sFolder, "p.fpr")
        ' Class 1 holds a table field whose columns match global columns 1 and 2, which the table
        ' model Positions uses; the text classifier view Words already exists, so AddView can test
        ' a duplicate name.
        File.WriteAllText(sFile, "<Project><Class ID=""1"" Name=""Invoice""><Field Name=""VendorName"" /><Field Name=""Items""><Column Name=""Article"" /><Column Name=""Price"" /></Field></Class><Class ID=""2"" Name=""Letter"" />" & _
            "<View Name=""Words"" Type=""TextClassifier"" FDSXmlPath="""" /><GlobalColumn ID=""1"" Name=""Article"" /><GlobalColumn ID=""2"" Name=""Price"" />" & _
            "<TableModel Name=""Positions""><Column GlobalColumnID=""1"" /><Column GlobalColumnID=""2"" /></TableModel></Project>")
        ' The window is stored in pfrmMain before the project is loaded, so any code that reaches
        ' the main window through that field finds this one.
        pfrmMain = StartProjectBuilder()
        pfrmMain.LoadProject(sFile)
        Return pfrmMain
    End Function

    ''' <summary>
    ''' Runs Action while a timer hands the top visible window to Handler, again on each tick until
    ''' Action returns; no error may be shown.
    ''' </summary>
    Private Shared Sub WorkWindows(ByVal Action As Action, ByVal Handler As Action(Of Form))
        ' Errors are collected inside the tick and checked once, after Action has returned.
        Dim oErrors As New List(Of String)
        ' One tick every 150 ms hands the top window to Handler; a window that is still open at
        ' the next tick is handed over again, so Handler must work out which step it has reached.
        Dim oTimer As New Timer With {.Interval = 150}
        AddHandler oTimer.Tick, Sub()
                                    ' The last visible entry of OpenForms is taken to be the
                                    ' window on top.
                                    Dim oTop As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)
                                    ' Error dialogs are recognised by their type name; the text of
                                    ' all their nested controls is recorded and the dialog is
                                    ' closed, so any error fails the test.
                                    If oTop IsNot Nothing AndAlso oTop.GetType().Name = "dlgErrorMessage" Then
                                        oErrors.Add(String.Join(" | ", AllTexts(oTop)))
                                        oTop.Close()
                                    ElseIf oTop IsNot Nothing Then
                                        ' Posted, so that a window it opens does not stop the timer.
                                        oTop.BeginInvoke(Sub()
                                                             Try
                                                                 ' An exception thrown by Handler is stored with its
                                                                 ' stack trace instead of escaping into the message
                                                                 ' loop.
                                                                 Handler(oTop)
                                                             Catch ex As Exception
                                                                 oErrors.Add(ex.ToString())
                                                             End Try
                                                         End Sub)
                                    End If
                                End Sub
        oTimer.Start()
        Try
            ' Action usually opens a modal dialog and returns only once every window it opened has
            ' closed, so Handler must close or accept each one or the test hangs.
            Action()
        Finally
            ' Disposing the timer stops it, so no later tick reaches the windows of the next test.
            oTimer.Dispose()
        End Try
        Assert.Empty(oErrors)
    End Sub

    ''' <summary>
    ''' Clicks an item of the project explorer bar of the main window, as the user does.
    ''' </summary>
    Private Shared Sub ClickProjectTask(ByVal oMain As frmMain, ByVal sKey As String)
        Dim oBar As ctlProjectExBar = Find(Of ctlProjectExBar)(oMain)
        ' Field reads uebProject as a property, public or not; the item is then found by the Tasks
        ' group and its key.
        Dim oItem As Object = Field(Of Object)(oBar, "uebProject").Groups("Tasks").Items(sKey)
        ' The item's link is kept in a non-public field named Link; renaming that field breaks
        ' this helper.
        Dim oLink As LinkLabel = CType(oItem.GetType().GetField("Link", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(oItem), LinkLabel)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oLink, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Clicks a command of the main window's menu.
    ''' </summary>
    Private Shared Sub ClickMenu(ByVal oMain As frmMain, ByVal sText As String)
        ' Only the drop-down items of each top-level menu are searched, not deeper submenus; the
        ' match includes the & accelerator, as in "&Instructions".
        Dim oItems = oMain.MainMenuStrip.Items.Cast(Of ToolStripItem).OfType(Of ToolStripMenuItem).SelectMany(Function(m) m.DropDownItems.Cast(Of ToolStripItem))
        oItems.First(Function(i) i.Text = sText).PerformClick()
    End Sub

    Private Shared Function AllTexts(ByVal c As Control) As IEnumerable(Of String)
        ' The recursion yields the control's own text first, then the text of each child, depth
        ' first.
        Return {c.Text}.Concat(c.Controls.Cast(Of Control).SelectMany(Function(x) AllTexts(x)))
    End Function

    Private Shared Function Field(Of T)(ByVal oForm As Object, ByVal sName As String) As T
        ' GetProperty returns Nothing when no property has that name, and GetValue then throws.
        Return CType(oForm.GetType().GetProperty(sName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(oForm), T)
    End Function

    <Fact>
    Public Sub AddView_RefusesAnExistingNameAndAddsANewView()
        Dim oMessages As New List(Of String)
        Using oMain As frmMain = OpenMain()
            ' nPage counts the settings windows that show the view page, and nTry counts the
            ' add-view dialogs, so each tick knows which step comes next.
            Dim nPage As Integer = 0, nTry As Integer = 0
            Dim oGrid As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid = Nothing
            WorkWindows(Sub() ClickProjectTask(oMain, "Project Settings"),
                        Sub(oForm)
                            If MessageText(oForm) IsNot Nothing Then
                                oMessages.Add(MessageText(oForm))
                                oForm.Close()
                            ElseIf TypeOf oForm Is dlgAddView Then
                                nTry += 1
                                ' The first try uses the existing name "Words" and must be refused
                                ' with one message; the second try uses the new name "Layout".
                                Field(Of Control)(oForm, "txtViewName").Text = If(nTry = 1, "Words", "Layout")
                                Field(Of Button)(oForm, "OKButton").PerformClick()
                            ElseIf Find(Of ctlView)(oForm) IsNot Nothing Then
                                nPage += 1
                                oGrid = Field(Of Galtarix.Memphis.TreeGrid.AxMpsTreeGrid)(Find(Of ctlView)(oForm), "mpsView")
                                ' On the first visit the page's Add button is pressed; on the next
                                ' visit the form's first button is pressed, which saves the
                                ' settings and closes the window.
                                If nPage = 1 Then Field(Of Button)(Find(Of ctlView)(oForm), "btnAdd").PerformClick() Else oForm.Controls.OfType(Of Button).First().PerformClick()
                            End If
                        End Sub)
            Assert.Equal({Galtarix.ProjectBuilder.My.Resources.dlgAddView_lng.dlgAddView_lng.Msg_Error_View_Exists}, oMessages)
            ' The grid lists two views: Words from the project file and the added Layout.
            Assert.Equal(2, oGrid.ListCount)
            Dim oSaved As New CscProject
            oSaved.Load(oMain.ProjectFilename)
            ' The file loaded from disk shows that Layout was saved with the text classifier type.
            Assert.Equal("TextClassifier", oSaved.Views.Item("Layout").TypeName)
        End Using
    End Sub

    <Fact>
    Public Sub RenameView_KeepsTheProjectTrainableAfterReload()
        Using oMain As frmMain = OpenMain()
            WorkWindows(Sub() ClickProjectTask(oMain, "Project Settings"),
                        Sub(oForm)
                            ' Ticks that find no view page on top do nothing.
                            Dim oPage As ctlView = Find(Of ctlView)(oForm)
                            If oPage Is Nothing Then Exit Sub
                            Field(Of Button)(oPage, "btnRename").PerformClick()
                            ' The grid's first child is a DataGridView; btnRename must leave a
                            ' cell in edit mode, or EditingControl is Nothing and the error fails
                            ' the test.
                            Dim oGrid As DataGridView = CType(Field(Of Control)(oPage, "mpsView").Controls(0), DataGridView)
                            oGrid.EditingControl.Text = "Checks"
                            oGrid.EndEdit()
                            oForm.Controls.OfType(Of Button).First().PerformClick()
                        End Sub)
            ' The project is reloaded from disk before training, so training runs on the saved
            ' renamed view and not on the one in memory.
            oMain.LoadProject(oMain.ProjectFilename)
            oMain.DoAction(modHelpers.eAction.ActionTrain)
            Assert.Equal("Checks", oMain.Project.Views.Item(1).Name)
        End Using
    End Sub

    <Fact>
    Public Sub KnowledgeBaseSettings_SaveTheMinimumConfidenceIntoTheProject()
        Using oMain As frmMain = OpenMain()
            WorkWindows(Sub() ClickProjectTask(oMain, "Knowledge Base"),
                        Sub(oForm)
                            Dim oPage As ctlXDocClsOptions = Find(Of ctlXDocClsOptions)(oForm)
                            If oPage Is Nothing Then Exit Sub
                            ' The value is entered as a percentage: 80 is saved as the fraction
                            ' 0.8, which is compared to 6 decimal places.
                            Field(Of Control)(oPage, "txtLayoutMinConf").Text = "80"
                            Find(Of Button)(oForm).PerformClick()
                        End Sub)
            Dim oSaved As New CscProject
            oSaved.Load(oMain.ProjectFilename)
            Assert.Equal(0.8, oSaved.MinLayoutConfidence, 6)
        End Using
    End Sub

    <Fact>
    Public Sub ProjectSettings_SaveTheCorrectionOptions()
        Using oMain As frmMain = OpenMain()
            ' The second save leaves the page as it was shown, so the options saved first stay.
            For Each bChange As Boolean In {True, False}
                WorkWindows(Sub() ClickProjectTask(oMain, "Project Settings"),
                            Sub(oForm)
                                Dim oPage As ctlCorrectionGeneral = Find(Of ctlCorrectionGeneral)(oForm)
                                If oPage Is Nothing Then Exit Sub
                                If bChange Then
                                    Field(Of CheckBox)(oPage, "chkFieldPreviews").Checked = True
                                    Field(Of CheckBox)(oPage, "chkAutodupe").Checked = True
                                    Field(Of CheckBox)(oPage, "chkFastSave").Checked = True
                                End If
                                ' The form's first button saves the settings and closes the
                                ' window.
                                oForm.Controls.OfType(Of Button).First().PerformClick()
                            End Sub)
            Next
            Dim oSaved As New CscProject
            oSaved.Load(oMain.ProjectFilename)
            Assert.True(oSaved.CorrectionSettings.AutoDupe)
            Assert.True(oSaved.CorrectionSettings.FastSaving)
        End Using
    End Sub

    <Fact>
    Public Sub Instruction_KeepsAPhraseWithNot()
        Using oMain As frmMain = OpenMain()
            ' The instruction classifier view is added in memory only, before its dialog is
            ' opened.
            oMain.Project.Views.Add("Rules", "InstructionClassifier")
            Dim tvClasses As TreeView = Find(Of TreeView)(oMain)
            ' The first class node is Invoice, whose ID 1 the new instruction must take.
            tvClasses.SelectedNode = tvClasses.Nodes(0)
            WorkWindows(Sub() ClickMenu(oMain, "&Instructions"),
                        Sub(oForm)
                            ' A message box is closed, and nothing else happens on that tick.
                            If MessageText(oForm) IsNot Nothing Then oForm.Close() : Exit Sub
                            If Not TypeOf oForm Is dlgInstruction Then Exit Sub
                            Dim oGrid As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid = Field(Of Galtarix.Memphis.TreeGrid.AxMpsTreeGrid)(oForm, "MpsPhrases")
                            Dim oDataGrid As DataGridView = CType(oGrid.Controls(0), DataGridView)
                            For Each sText As String In {"Total", "Reminder"}
                                ' Each phrase is dropped as plain text with the Copy effect; the
                                ' protected OnDragDrop is called through reflection, as a real
                                ' drop would call it.
                                Dim oDrop As New DragEventArgs(New DataObject(DataFormats.Text, sText), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
                                GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oDataGrid, {oDrop})
                            Next
                            ' ListIndex 1 selects the second phrase, "Reminder", so only that
                            ' phrase gets the not flag.
                            oGrid.ListIndex = 1
                            Field(Of Button)(oForm, "btnSetNotFlag").PerformClick()
                            Field(Of Button)(oForm, "btnApply").PerformClick()
                            ' Closing the dialog ends the modal call, so WorkWindows can return.
                            Field(Of Button)(oForm, "btnClose").PerformClick()
                        End Sub)
            Dim oRules As Galtarix.Cascade.AFC.CscInstructionClassifier = CType(oMain.Project.Views.Item("Rules"), Galtarix.Cascade.AFC.CscInstructionClassifier)
            Dim oRule As Galtarix.Cascade.AFC.CscInstruction = oRules.Instructions.Item(0)
            Assert.Equal(1, oRule.ClassID)
            Assert.Equal({"Total", "Reminder"}, oRule.Phrases.Cast(Of Galtarix.Cascade.AFC.CscInstructionPhrase).Select(Function(p) p.Phrase))
            ' The flags follow the order of the phrases: Total has none, Reminder has one.
            Assert.Equal({False, True}, oRule.Phrases.Cast(Of Galtarix.Cascade.AFC.CscInstructionPhrase).Select(Function(p) p.NotFlag))
        End Using
    End Sub

    <Fact>
    Public Sub TableWizard_CreatesAClassWithATableLocator()
        Using oMain As frmMain = OpenMain()
            ' A scanned page and its text.
            Using oPage As New System.Drawing.Bitmap(400, 300)
                ' A blank 400 by 300 PNG with the same base name as a.txt serves as the page
                ' image.
                oPage.Save(Path.Combine(m_sFolder, "a.png"), System.Drawing.Imaging.ImageFormat.Png)
            End Using
            ' The class checked at the end is named after the word that follows VendorName on the
            ' first line.
            File.WriteAllText(Path.Combine(m_sFolder, "a.txt"), "Invoice VendorName Acme" & vbLf & "Items" & vbLf & "Pen 2" & vbLf & "Ink 5" & vbLf & "Total is 7")
            ' OCR, then classification, then extraction: the selected document must have its
            ' words, class and fields before the wizard runs.
            oMain.DoAction(modHelpers.eAction.ActionOCRFolder)
            oMain.DoAction(modHelpers.eAction.ActionClassifyXDocs)
            oMain.DoAction(modHelpers.eAction.ActionExtractFolderRecursive)
            oMain.Show()
            Dim oList As ListView = Find(Of ListView)(Find(Of ctlFileLists)(oMain))
            ' The wizard works on the selected document in the file list.
            oList.Items(0).Selected = True
            WorkWindows(Sub() ClickMenu(oMain, "&Table wizard"),
                        Sub(oForm)
                            If Not TypeOf oForm Is dlgTableCreationWizard Then Exit Sub
                            Field(Of Control)(oForm, "txtNewLocName").Text = "Lines"
                            Field(Of Button)(oForm, "btnOK").PerformClick()
                        End Sub)
            Dim oSaved As New CscProject
            oSaved.Load(oMain.ProjectFilename)
            Dim oClass As CscClass = oSaved.ClassByName("Acme")
            Assert.Equal("Tables", oClass.Locators.ItemByName("Lines").LocatorMethod.Name)
            ' The new locator uses the table model Positions from the project that OpenMain
            ' writes.
            Assert.Equal("Positions", oClass.Locators.ItemByName("Lines").TableModel)
        End Using
    End Sub

    <Fact>
    Public Sub AutoOptimisation_KeepsTheBetterOfTwoValues()
        ' Learn set and test set: "due" is a word of letters, but also of the invoice to test.
        For Each oDoc As String() In {({"learn\Invoice\i1.txt", "amount due"}), ({"learn\Letter\l1.txt", "regards due due"}), _
                                      ({"tests\Invoice\t1.txt", "amount due due"}), ({"tests\Letter\t2.txt", "regards"})}
            ' Each subfolder is created before its file is written.
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(m_sFolder, oDoc(0))))
            File.WriteAllText(Path.Combine(m_sFolder, oDoc(0)), oDoc(1))
        Next
        Using oMain As frmMain = OpenMain()
            ' The view Terms uses the learn folder as a referenced learn set of text files.
            oMain.InternalAddView(oMain, New clsViewOptions With {.ViewName = "Terms", .ClassifierType = "TextClassifier", .ClassifierDocType = "Asci", _
                .ExistingLearnsetPath = Path.Combine(m_sFolder, "learn"), .ExistingLearnsetFilemask = "*.txt", .bSupportLearnset = True, _
                .LearnsetManagement = clsViewOptions.eLSManagement.eLSMReference}, False)
            oMain.DoAction(modHelpers.eAction.ActionTrain)
            oMain.DoAction(modHelpers.eAction.ActionClassify)
            ' Index 2 picks the third entry of the result matrix's combo box, so that entry must
            ' exist.
            Find(Of ComboBox)(Find(Of ctlResultMatrixControl)(oMain)).SelectedIndex = 2
            ' Words of 9 letters or more are none, so that trial is worse and the start value stays.
            Dim oKept As New List(Of Integer)
            ' The first round tries only 9, which does worse, so MinFeatureLen keeps its start
            ' value 3; the second round tries 3 and 4 and keeps 4.
            For Each sRange As String() In {({"9", "9"}), ({"3", "4"})}
                ' nStep counts how often the optimisation window appears and is reset for each
                ' round.
                Dim nStep As Integer = 0
                WorkWindows(Sub() ClickMenu(oMain, "&Auto optimisation"),
                            Sub(oForm)
                                If MessageText(oForm) IsNot Nothing Then
                                    ' The & accelerator is removed before the text is compared to
                                    ' "Yes"; a question is answered Yes, and any other message is
                                    ' closed.
                                    Dim oYes As Button = oForm.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                                    If oYes IsNot Nothing Then oYes.PerformClick() Else oForm.Close()
                                ElseIf TypeOf oForm Is frmAutoOptSettings Then
                                    ' Every other parameter is unchecked, so only the minimum
                                    ' feature length is varied.
                                    For Each sCheck As String In {"chkMaxFeatures", "chkMaxFeatureLen", "chkMinFeatureFreq", "chkMinClassEntropy", "chkUseWords", "chkUseFuzzyMatch"}
                                        Field(Of CheckBox)(oForm, sCheck).Checked = False
                                    Next
                                    Field(Of Control)(oForm, "txtMinFeatureLenStart").Text = sRange(0)
                                    Field(Of Control)(oForm, "txtMinFeatureLenEnd").Text = sRange(1)
                                    Field(Of Button)(oForm, "btnOk").PerformClick()
                                ElseIf TypeOf oForm Is frmAutoOpt Then
                                    nStep += 1
                                    ' On the first visit the advanced options are opened; on the
                                    ' second visit the test set is chosen and the run is started
                                    ' and closed.
                                    If nStep = 1 Then
                                        Field(Of Button)(oForm, "btnAdvanced").PerformClick()
                                    ElseIf nStep = 2 Then
                                        ' optTestset is indexed, and element 1 is the second
                                        ' option.
                                        Field(Of Object)(oForm, "optTestset")(1).Checked = True
                                        Field(Of Control)(oForm, "txtTestsetPath").Text = Path.Combine(m_sFolder, "tests")
                                        Field(Of Button)(oForm, "btnStart").PerformClick()
                                        Field(Of Button)(oForm, "btnClose").PerformClick()
                                    End If
                                End If
                            End Sub)
                ' The value is read from the view in memory after each round.
                oKept.Add(CType(oMain.Project.Views.Item("Terms"), Galtarix.Cascade.AFC.CscAFClassifier).MinFeatureLen)
            Next
            Assert.Equal({3, 4}, oKept)
        End Using
    End Sub

    <Fact>
    Public Sub ScriptEvents_KeepTheChoiceForTheNextTest()
        Dim oShown As New List(Of String)
        Using oMain As frmMain = OpenMain()
            ' The first round sees the defaults, and the second sees the choice saved in the first
            ' round.
            For nRound As Integer = 1 To 2
                WorkWindows(Sub() ClickProjectTask(oMain, "Show Script"),
                            Sub(oForm)
                                If Not TypeOf oForm Is dlgScriptEvents Then Exit Sub
                                Dim lstModule As ListBox = Field(Of ListBox)(oForm, "lstModule"), lstEvent As ListBox = Field(Of ListBox)(oForm, "lstEvent"), lstCloseMode As ListBox = Field(Of ListBox)(oForm, "lstCloseMode")
                                ' Each round records module, event and close mode exactly as the
                                ' dialog shows them when it opens.
                                oShown.Add(lstModule.Text & "/" & lstEvent.Text & "/" & lstCloseMode.Text)
                                lstModule.SelectedIndex = 1
                                lstEvent.SelectedItem = "Batch_Close"
                                lstCloseMode.SelectedItem = "Error"
                                Field(Of Button)(oForm, "btnOK").PerformClick()
                            End Sub)
            Next
        End Using
        ' The second entry expects the module at list index 1, with the event and close mode
        ' chosen in the first round.
        Assert.Equal({m_IOEM.RuntimeModuleServerInst1 & "/Application_InitializeScript/", m_IOEM.RuntimeModuleDocumentReview & "/Batch_Close/Error"}, oShown)
    End Sub

    <Fact>
    Public Sub FieldChooser_MovesAndShapesTheColumnsButNotPastALockedOne()
        Dim oChooser As New FieldChooserDialog
        For Each sName As String In {"Amount", "Date", "Vendor"}
            oChooser.FieldItems.Add(New FieldItem With {.Name = sName})
        Next
        ' Amount, at index 0, is locked.
        CType(oChooser.FieldItems(0), FieldItem).FieldRenderer.Lock = True
        Dim bCanPassLock As Boolean = True
        WorkWindows(Sub() oChooser.ShowDialog(),
                    Sub(oForm)
                        Dim lstFields As CheckedListBox = Field(Of CheckedListBox)(oForm, "FieldsList")
                        ' Vendor, at index 2, moves up to index 1; one more move would pass the
                        ' locked Amount, so Move Up must then be disabled.
                        lstFields.SelectedIndex = 2
                        Field(Of Button)(oForm, "MoveUpButton").PerformClick()
                        bCanPassLock = Field(Of Button)(oForm, "MoveUpButton").Enabled
                        ' The width and sort type are applied to the selected Vendor, and
                        ' unchecking index 1 hides Vendor in its new place.
                        Field(Of NumericUpDown)(oForm, "WidthEditor").Value = 250
                        Field(Of Object)(oForm, "SortTypeCombo").Value = Galtarix.Validation.ColumnType.DateType
                        lstFields.SetItemChecked(1, False)
                        ' Closing the dialog ends ShowDialog; the changes must already be in
                        ' FieldItems, since no OK button is pressed.
                        oForm.Close()
                    End Sub)
        Dim oVendor As FieldItem = CType(oChooser.FieldItems(1), FieldItem)
        Assert.Equal("Vendor", oVendor.Name)
        Assert.False(bCanPassLock)
        ' CObj puts Show in the array as an object, so the Boolean, the width and the enum value
        ' can be compared in one array.
        Assert.Equal({False, 250, Galtarix.Validation.ColumnType.DateType}, {CObj(oVendor.FieldRenderer.Show), oVendor.FieldRenderer.Width, oVendor.FieldRenderer.Type})
    End Sub
End Class
