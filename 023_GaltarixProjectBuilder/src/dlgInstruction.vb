' A modal dialog edits one classifier instruction: its phrases, each with a NOT flag, a relevance
' value held to -100..100, an exact-search flag, and phrase location and distance choices.
' DisplayInstruction stores the instruction, classifier, class name and id, fills the controls
' through DisplayProperties and DisplayPhrases, then shows the form modally. Edits stay in the
' grid and controls until ApplyProperties copies them back, and a new instruction is appended to
' the classifier only at that point. m_bModified tracks unsaved edits, while m_bDuringInit and
' m_bAutomaticChanges stop change handlers from setting it during loading. Apply, Close with Yes,
' and New with pending edits call ApplyProperties and then raise UpdateInstructions.
Imports System.Object
Imports Microsoft.VisualBasic.Compatibility
Imports System
Imports Galtarix.Shared.modCommon
Imports Galtarix.Cascade.Common
Imports Galtarix.Cascade.AFC
Imports Galtarix.Shared
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars

Friend Class dlgInstruction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Supplies the localized messages and combo-box texts from the dialog's resource set in the
    ''' assembly that contains frmMain.
    ''' </summary>
    Dim m_oResMgr As System.Resources.ResourceManager
    ''' <summary>
    ''' True while controls are filled by code and again from Closing onward, so change handlers
    ''' leave m_bModified alone; only DisplayInstruction clears it.
    ''' </summary>
    Private m_bDuringInit As Boolean
    Private m_Instruction As CscInstruction
    Private m_InstructionClassifier As CscInstructionClassifier
    ''' <summary>
    ''' Set by each edit handler and cleared after loading or a successful apply; btnClose uses it
    ''' to prompt and btnNew uses it to auto-apply.
    ''' </summary>
    Private m_bModified As Boolean
    Private m_ClassName As String
    Private m_ClassId As Integer
    ''' <summary>
    ''' True while the edited instruction is not yet in the classifier; ApplyProperties appends it
    ''' once and clears the flag, so repeated applies don't append it again.
    ''' </summary>
    Private m_bNewInstruction As Boolean
    ''' <summary>
    ''' Raised around DisplayProperties' writes to the slider, text box and checkbox so their change
    ''' events don't count as user edits.
    ''' </summary>
    Dim m_bAutomaticChanges As Boolean = False
    Const vbCFFiles As Integer = 15
    ''' <summary>
    ''' Clipboard format number used to test for and read plain text in the drag data.
    ''' </summary>
    Const vbCFText As Integer = 1
    ''' <summary>
    ''' Help context id passed to ShowHelp.
    ''' </summary>
    Dim nCONTEXTID As Integer = 15

    Sub New()
        m_oResMgr = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgInstruction_lng", GetType(frmMain).Module.Assembly)

        ' Raised before InitializeComponent so events fired while controls are built and combos
        ' filled don't mark the dialog modified; it stays True until DisplayInstruction.
        m_bDuringInit = True
        InitializeComponent()
        InitInstructionControls()
    End Sub

    Public Event UpdateInstructions()

    Public Sub DisplayInstruction(ByRef Instruction As CscInstruction, ByRef InstrCls As CscInstructionClassifier, ByRef className As String, ByRef ClassId As Integer, ByRef bNewInstr As Boolean, ByVal MyParent As Form)
        ' Or evaluates both operands, and either missing object throws before any field is
        ' changed.
        If InstrCls Is Nothing Or Instruction Is Nothing Then
            Throw New System.NullReferenceException
        End If

        'Initialize Values
        m_bDuringInit = True
        m_Instruction = Instruction
        m_InstructionClassifier = InstrCls
        m_ClassName = className
        m_ClassId = ClassId
        m_bNewInstruction = bNewInstr
        ' Example: relevance 150 sets the slider to 100 and the text to 150, but DisplayProperties
        ' then rewrites the text with the clamped 100.
        sldRelevance.Value = Math.Max(-100, Math.Min(100, Instruction.Relevance))
        txtRelevance.Text = Instruction.Relevance

        'Display Properties
        DisplayProperties()

        ' Flags are cleared after loading and before ShowDialog, which blocks until the form
        ' closes; Apply can run several times while it is open.
        m_bModified = False
        m_bDuringInit = False
        ShowDialog(MyParent)
    End Sub

    Private Sub DisplayProperties()
        txtClassName.Text = m_ClassName

        ' Clamped to the slider's -100..100 span; for example -250 shows as -100 in both slider
        ' and text box.
        Dim nRelevance As Integer = m_Instruction.Relevance
        If nRelevance < -100 Then
            nRelevance = -100
        End If
        If nRelevance > 100 Then
            nRelevance = 100
        End If

        m_bAutomaticChanges = True
        sldRelevance.Value = nRelevance
        txtRelevance.Text = nRelevance
        chkSearchExact.Checked = m_Instruction.SearchExact
        m_bAutomaticChanges = False

        DisplayPhrases()

        ' The stored index must fall inside the combo's four items; anything outside, such as -1
        ' or 7, falls back to index 0.
        If (m_Instruction.PhraseLocation >= 0 And m_Instruction.PhraseLocation < cmbPhraseLocation.Items.Count) Then
            cmbPhraseLocation.SelectedIndex = m_Instruction.PhraseLocation
        Else
            cmbPhraseLocation.SelectedIndex = 0
        End If

        If (m_Instruction.PhraseDistance >= 0 And m_Instruction.PhraseDistance < cmbPhraseDistance.Items.Count) Then
            cmbPhraseDistance.SelectedIndex = m_Instruction.PhraseDistance
        Else
            cmbPhraseDistance.SelectedIndex = 0
        End If

        txtPhraseLocAttrib.Text = m_Instruction.PhraseLocationAttribute
    End Sub

    Private Sub DisplayPhrases()
        Dim i As Integer
        Dim lCnt As Integer

        ' Cleared first so reloading for a new instruction doesn't keep the old rows.
        MpsPhrases.Clear()

        lCnt = CType(m_Instruction.Phrases, CscInstructionPhrases).Count
        For i = 0 To lCnt - 1
            MpsPhrases.AddItem((CType(m_Instruction.Phrases, CscInstructionPhrases).Item(i)).Phrase)
            ' A row's NOT flag lives in ItemData as 1 or 0 and the picture only mirrors it;
            ' ApplyProperties and btnSetNotFlag read ItemData.
            If (CType(m_Instruction.Phrases, CscInstructionPhrases).Item(i)).NotFlag Then
                MpsPhrases.ItemData(i) = 1
                MpsPhrases.CellPicture(i, 0) = picNotFlag.Image
            Else
                MpsPhrases.ItemData(i) = 0
            End If
        Next i
        ' The column width is refitted so long phrases can be scrolled horizontally.
        MpsPhrases.MakeColumnOptimal(0)
        MpsPhrases.HorizontalExtent = MpsPhrases.CalcOptimalColumnWidth(0)
    End Sub

    Private Sub ApplyProperties()
        Dim lCnt As Integer
        Dim i As Integer
        Dim Phrase As CscInstructionPhrase
        Dim sPhrase As String
        Dim bNoPhrases As Boolean
        bNoPhrases = True

        ' The first pass only checks for at least one non-blank row; if every row is blank the
        ' message is shown and the instruction and m_bModified are left as they were.
        lCnt = MpsPhrases.ListCount
        For i = 0 To lCnt - 1
            sPhrase = MpsPhrases.CellText(i, 0)
            If Len(Trim(sPhrase)) > 0 Then bNoPhrases = False
        Next

        If bNoPhrases Then
            MessageBox.Show(m_oResMgr.GetString("EmptyInstruction"), m_IOEM.MsgBoxTitle)
        Else
            'Clear the phrase collection
            CType(m_Instruction.Phrases, CscInstructionPhrases).Clear()
            For i = 0 To lCnt - 1
                sPhrase = MpsPhrases.CellText(i, 0)
                If Len(Trim(sPhrase)) > 0 Then
                    Phrase = New CscInstructionPhrase
                    Phrase.Phrase = sPhrase
                    If MpsPhrases.ItemData(i) = 1 Then Phrase.NotFlag = True Else Phrase.NotFlag = False
                    CType(m_Instruction.Phrases, CscInstructionPhrases).Append(Phrase)
                End If
            Next
            'Set the other instruction properties
            m_Instruction.Relevance = sldRelevance.Value
            m_Instruction.SearchExact = chkSearchExact.Checked
            ' The combo index is stored directly as the enum value, so the item order in
            ' InitInstructionControls maps onto the enums' numeric values.
            m_Instruction.PhraseDistance = CType(cmbPhraseDistance.SelectedIndex, Cascade.AFC.CscPhraseDistance)
            m_Instruction.PhraseLocation = CType(cmbPhraseLocation.SelectedIndex, Cascade.AFC.CscPhraseLocation)
            m_Instruction.PhraseLocationAttribute = txtPhraseLocAttrib.Text
            'If a new instruction them add it to the InstrCls
            If m_bNewInstruction Then
                ' The class id is assigned only when the instruction is first appended.
                m_Instruction.ClassID = m_ClassId
                CType(m_InstructionClassifier.Instructions, CscInstructions).Append(m_Instruction)
                m_bNewInstruction = False
            End If
            m_bModified = False
        End If
    End Sub

    Private Sub btnAddPhrase_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAddPhrase.Click
        Dim lNum As Integer
        Try
            ' Phrase count is capped at 32 rows, blank rows included.
            If MpsPhrases.ListCount >= 32 Then
                MessageBox.Show(m_oResMgr.GetString("MaxPhrases"), m_IOEM.MsgBoxTitle)
                Exit Sub
            End If
            ' AddItem returns the new row's index, and editing opens in that row at once.
            lNum = MpsPhrases.AddItem("")
            MpsPhrases.StartEdit(lNum, 0)
            m_bModified = True
        Catch ex As Exception
            ' The cursor is reset before the error dialog appears.
            Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try

    End Sub

    Private Sub btnApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnApply.Click
        ApplyProperties()
        ' The event is raised even when ApplyProperties refused an instruction with no phrases.
        RaiseEvent UpdateInstructions()
    End Sub

    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        If m_bModified Then
            ' Yes applies and closes, No closes and discards the edits, and Cancel keeps the
            ' dialog open.
            Select Case MessageBox.Show(m_oResMgr.GetString("SaveChanges"), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Cancel
                    Exit Sub
                Case DialogResult.Yes
                    ApplyProperties()
                    RaiseEvent UpdateInstructions()
            End Select
        End If
        Me.Close()
    End Sub

    Private Sub btnDeletePhrase_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDeletePhrase.Click
        ' Only the selected row is removed; with no selection nothing happens.
        If (MpsPhrases.ListCount > 0) And (MpsPhrases.ListIndex >= 0) Then
            MpsPhrases.RemoveItem(MpsPhrases.ListIndex)
            m_bModified = True
        End If
    End Sub

    Private Sub btnNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnNew.Click
        ' Pending edits go into the current instruction before it is replaced.
        If m_bModified Then
            ApplyProperties()
            RaiseEvent UpdateInstructions()
        End If
        'Clear the display
        m_Instruction = New CscInstruction
        m_bNewInstruction = True
        m_bModified = False

        DisplayProperties()
        ' An empty new instruction gets one blank row opened for editing.
        If MpsPhrases.ListCount = 0 Then
            MpsPhrases.AddItem("")
            MpsPhrases.StartEdit(0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Toggles the selected row's NOT flag between 1 and 0 along with its picture.
    ''' </summary>
    Private Sub btnSetNotFlag_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSetNotFlag.Click
        Dim lNum As Integer
        lNum = MpsPhrases.ListIndex
        If lNum < 0 Then Exit Sub
        If MpsPhrases.ItemData(lNum) = 1 Then
            MpsPhrases.ItemData(lNum) = 0
            MpsPhrases.CellPicture(lNum, 0) = Nothing
        Else
            MpsPhrases.ItemData(lNum) = 1
            MpsPhrases.CellPicture(lNum, 0) = picNotFlag.Image
            ' The width is refitted only when the picture is added.
            MpsPhrases.MakeColumnOptimal(0)
            MpsPhrases.HorizontalExtent = MpsPhrases.CalcOptimalColumnWidth(0)
        End If

    End Sub

    ''' <summary>
    ''' Called once from the constructor; configures the one-column phrase grid and fills both
    ''' combos.
    ''' </summary>
    Private Sub InitInstructionControls()
        MpsPhrases.Clear()
        MpsPhrases.Columns = 1
        MpsPhrases.ColHeaderAppearance = Galtarix.Memphis.TreeGrid.HeaderAppearanceConstants.mpsHeaderAppFlat
        MpsPhrases.RowHeaderAppearance = Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.mpsRowHeaderAppVisible
        ' Manual drop mode hands drop handling to the OLEDragOver and OLEDragDrop handlers.
        MpsPhrases.OLEDropMode = Galtarix.Memphis.TreeGrid.OLEDropModeConstants.mpsOLEDropManual
        MpsPhrases.DropHighlightStyle = Galtarix.Memphis.TreeGrid.DropHighlightStyleConstants.mpsDropHighlightItem

        'Added for AutoScroll
        MpsPhrases.OpenEnded = True

        'Add phrase location Items
        cmbPhraseLocation.Items.Clear()
        ' The item order here is the numeric order ApplyProperties stores as CscPhraseLocation;
        ' the distance items below map to CscPhraseDistance the same way.
        cmbPhraseLocation.Items.Add(m_oResMgr.GetString("Any location"))
        cmbPhraseLocation.Items.Add(m_oResMgr.GetString("First page"))
        cmbPhraseLocation.Items.Add(m_oResMgr.GetString("Selected page(s)"))
        cmbPhraseLocation.Items.Add(m_oResMgr.GetString("Inside title or subject"))
        cmbPhraseLocation.SelectedIndex = 0

        'Add phrase distance items
        cmbPhraseDistance.Items.Clear()
        cmbPhraseDistance.Items.Add(m_oResMgr.GetString("Any distance"))
        cmbPhraseDistance.Items.Add(m_oResMgr.GetString("Same page"))
        cmbPhraseDistance.Items.Add(m_oResMgr.GetString("Same paragraph"))
        cmbPhraseDistance.Items.Add(m_oResMgr.GetString("Same sentence"))
        cmbPhraseDistance.SelectedIndex = 0
    End Sub

    Private Sub MpsPhrases_ItemDblClick(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles MpsPhrases.ItemDblClick
        Dim sPhrase As String
        ' A negative index means the double-click hit no row.
        If eventArgs.index < 0 Then Exit Sub
        sPhrase = MpsPhrases.CellText(eventArgs.index, 0)
        sPhrase = InputDialog.InputBox(m_oResMgr.GetString("ModifyPhrase"), m_oResMgr.GetString("ModifyPhraseTitle"), sPhrase)
        ' An empty result leaves the row unchanged, so a phrase can't be blanked through this box.
        If Len(sPhrase) > 0 Then
            MpsPhrases.CellText(eventArgs.index, 0) = sPhrase
            m_bModified = True
        End If
    End Sub

    Private Sub MpsPhrases_OLEDragDrop(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_OLEDragDropEvent) Handles MpsPhrases.OLEDragDrop
        Dim lNum As Integer
        Dim sPhrase As String
        With eventArgs
            ' Only text data is accepted; other formats get no drop effect.
            If .pData.GetFormat(vbCFText) Then
                .effect = Galtarix.Memphis.TreeGrid.ConstDragOverEffectsConstants.mpsConstDropEffectCopy 'vbDropEffectCopy
                sPhrase = CType(.pData.GetData(vbCFText), String)
                ' Only the first line is kept: "alpha" CR LF "beta" becomes "alpha", and text
                ' without CR LF is used whole.
                If InStr(1, sPhrase, Chr(13) & Chr(10)) > 0 Then
                    sPhrase = Microsoft.VisualBasic.Left(sPhrase, InStr(1, sPhrase, Chr(13) & Chr(10)) - 1)
                End If

                ' The dropped phrase is added as a grid row without a NOT flag, and reaches the
                ' instruction's collection on apply like any other row.
                lNum = MpsPhrases.AddItem(sPhrase)
                MpsPhrases.ItemData(lNum) = 0
                MpsPhrases.MakeColumnOptimal(0)
                MpsPhrases.HorizontalExtent = MpsPhrases.CalcOptimalColumnWidth(0)
                m_bModified = True
            Else
                .effect = Galtarix.Memphis.TreeGrid.ConstDragOverEffectsConstants.mpsConstDropEffectNone 'vbDropEffectNone
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sets only the feedback effect during the drag; the row is added in OLEDragDrop.
    ''' </summary>
    Private Sub MpsPhrases_OLEDragOver(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_OLEDragOverEvent) Handles MpsPhrases.OLEDragOver
        With eventArgs
            'Must be doing a manual drop because we want the
            'right-click context popup menu in the bottom bar
            'of the Cascade Development Studio
            If .pData.GetFormat(vbCFText) Then
                .effect = Galtarix.Memphis.TreeGrid.ConstDragOverEffectsConstants.mpsConstDropEffectCopy 'vbDropEffectCopy
            Else
                .effect = Galtarix.Memphis.TreeGrid.ConstDragOverEffectsConstants.mpsConstDropEffectNone 'vbDropEffectNone
            End If
        End With
    End Sub

    Private Sub txtRelevance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRelevance.KeyPress
        Dim bOK As Boolean = False


        ' Digits, minus and backspace are let through; "-" can appear anywhere, so text like "5-"
        ' is not numeric and TextChanged ignores it.
        If IsNumeric(e.KeyChar) Then bOK = True
        If e.KeyChar = "-" Then bOK = True
        If e.KeyChar = Chr(8) Then bOK = True

        e.Handled = Not bOK

    End Sub

    Private Sub txtRelevance_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtRelevance.TextChanged
        Dim lVal As Integer
        If Not m_bDuringInit And Not m_bAutomaticChanges Then
            If IsNumeric(txtRelevance.Text) Then
                ' Text is clamped to -101..101 and only in-range values move the slider; "250"
                ' becomes 101, so the slider stays put, yet the edit still marks the dialog
                ' modified.
                lVal = CInt(Math.Max(-101, Math.Min(101, CDbl(txtRelevance.Text))))
                If lVal >= -100 And lVal <= 100 Then sldRelevance.Value = lVal
                m_bModified = True
            End If
        End If
    End Sub

    Private Sub sldRelevance_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles sldRelevance.ValueChanged
        If Not m_bDuringInit And Not m_bAutomaticChanges Then
            ' Writing the text fires TextChanged, which sets the slider back to the same value.
            txtRelevance.Text = sldRelevance.Value
            m_bModified = True
        End If
    End Sub

    Private Sub sldRelevance_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles sldRelevance.Scroll
        If Not m_bDuringInit And Not m_bAutomaticChanges Then
            ' Scroll and ValueChanged both copy the slider value into the text box.
            txtRelevance.Text = sldRelevance.Value
            m_bModified = True
        End If
    End Sub

    Private Sub MpsPhrases_ItemClickAgain(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles MpsPhrases.ItemClickAgain
        ' Clicking a row that is already selected opens it for editing.
        MpsPhrases.StartEdit(e.index, 0)
    End Sub

    Private Sub MpsPhrases_AfterEdit(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles MpsPhrases.AfterEdit
        ' Committing empty text removes the row, so a blank row added by Add, New or activation
        ' disappears if left empty; removing it does not mark the dialog modified.
        If Len(e.newString) = 0 Then
            MpsPhrases.RemoveItem(e.index)
        Else
            m_bModified = True
        End If
    End Sub

    Private Sub dlgInstruction_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Raising the init flag stops change handlers from marking edits while the form closes.
        m_bDuringInit = True
    End Sub

    Private Sub dlgInstruction_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        ' Runs on each activation; an empty grid gets a blank row opened for editing.
        If MpsPhrases.ListCount = 0 Then
            MpsPhrases.AddItem("")
            MpsPhrases.StartEdit(0, 0)
        End If
    End Sub

    Private Sub chkSearchExact_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSearchExact.CheckedChanged
        If Not m_bDuringInit And Not m_bAutomaticChanges Then
            m_bModified = True
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ' Passes help context 15 with the entry assembly and the application's title and private
        ' folder.
        ShowHelp(0, nCONTEXTID, System.Reflection.Assembly.GetEntryAssembly, Galtarix.ProjectExtension.modMain.oIApplication.MsgBoxTitle, Galtarix.ProjectExtension.modMain.oIApplication.PrivateFolder)
    End Sub


    Private Sub dlgInstruction_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F1 opens the same help as the Help button.
        If (e.KeyCode = Keys.F1) Then
            InternalShowHelp()
        End If
    End Sub

End Class
