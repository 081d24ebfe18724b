' Binds a FineReader zone recognition profile to the controls of this settings panel and back
' again. Init casts the profile, copies each setting into a control and builds the language list
' from the recognizer's predefined languages. SaveChanges writes the controls back and turns the
' checked languages into a comma-separated string. The shared m_bLoading flag keeps the change
' handlers from raising Modified while the code itself fills or corrects controls. Init must run
' before SaveChanges or any handler that reads m_Profile or m_Recognizer.
Imports Galtarix.Memphis.FR
Imports Galtarix.Memphis.Forms
Imports Galtarix.Recognizer
Imports Galtarix.Shared.modMain

Partial Public Class ctlZrProfileFR
    Inherits UserControl
    Implements IZoneRecogProfileControl

#Region "Declarations"
    ''' <summary>
    ''' Value returned unchanged by GetContextID.
    ''' </summary>
    Private Const CONTEXTID As Int32 = 1211

    ''' <summary>
    ''' Raised by the change handlers below, but only while m_bLoading is False, so filling controls
    ''' from a profile does not mark it as edited.
    ''' </summary>
    Public Event Modified As IZoneRecogProfileControl.ModifiedEventHandler Implements IZoneRecogProfileControl.Modified

#End Region

#Region "IZoneRecogProfileControl Interface"

    ''' <summary>
    ''' Returns True if the control state represents a valid profile settings.        
    ''' </summary>
    Public Function CanClose(ByRef Msg As String) As Boolean Implements IZoneRecogProfileControl.CanClose
        ' No check is made, so closing is always allowed and Msg is left as passed in.
        Return True
    End Function

    ''' <summary>
    ''' Initializes the control by the profile.
    ''' </summary>
    Public Sub Init(ByRef Profile As IMpsZoneRecogProfile) Implements IZoneRecogProfileControl.Init

        ' Set before any control is touched, because each assignment below fires a change handler
        ' that would otherwise raise Modified.
        m_bLoading = True

        ' A profile of any other type makes this cast throw, so only MpsZoneRecogProfileFR
        ' instances can be shown here.
        m_Profile = CType(Profile, MpsZoneRecogProfileFR)

        If m_Profile.Numeric Then
            ' The Value strings "Numeric" and "Alphanumeric" are what SaveChanges and
            ' UpdateControls compare against, independent of the localized display text.
            optNumeric.Value = "Numeric"
        Else
            optNumeric.Value = "Alphanumeric"
        End If

        ' The recognizer is built only on the first Init. The language checks are read from
        ' each profile's TextLanguage.
        If m_Recognizer Is Nothing Then
            m_Recognizer = CType(m_Profile.CreateRecognizer, MpsZoneRecognizerFR)
        End If
        ' Rebuilds and re-checks the language list for this profile even when the recognizer is
        ' reused.
        InitLanguages()

        chkNormal.Checked = m_Profile.TTNormal
        chkTypewriter.Checked = m_Profile.TTTypewriter
        chkMatrix.Checked = m_Profile.TTMatrix
        chkIndex.Checked = m_Profile.TTIndex
        chkHandprint.Checked = m_Profile.TTHandprint
        ' Enum values are used directly as combo indices, so the item order of each combo must
        ' match its enum order; SaveChanges relies on the same mapping in reverse.
        cmbWritingStyle.SelectedIndex = m_Profile.WritingStyle
        chkOCRA.Checked = m_Profile.TTOCRA
        chkOCRB.Checked = m_Profile.TTOCRB
        chkMicrE13B.Checked = m_Profile.TTMicrE13B
        chkGothic.Checked = m_Profile.TTGothic
        chkOneWordPerLine.Checked = m_Profile.OneWordPerLine
        chkOneLinePerBlock.Checked = m_Profile.OneLinePerBlock
        chkProhibitSuperscript.Checked = m_Profile.ProhibitSuperscript
        chkProhibitSubscript.Checked = m_Profile.ProhibitSubscript
        chkProhibitItalic.Checked = m_Profile.ProhibitItalic
        cmbFieldMarkingType.SelectedIndex = m_Profile.FieldMarkingType
        nudCellsCount.Value = m_Profile.CellsCount
        cmbCaseRecogMode.SelectedIndex = m_Profile.CaseRecognitionMode
        chkRemoveNoise.Checked = m_Profile.RemoveNoise
        chkFastMode.Checked = m_Profile.FastMode
        cmbImpliedTextCategory.SelectedIndex = m_Profile.ImpliedTextCategory
        tbProhibitedLetters.Text = m_Profile.LetterSetProhibitedLetters
        chkSingleColumn.Checked = m_Profile.ReadPageAsSingleColumn
        chkSingleLine.Checked = m_Profile.SingleLine

        ' Enablement is refreshed after all values are set, since it depends on optNumeric,
        ' chkHandprint and cmbFieldMarkingType together.
        UpdateControls()
        UpdateFMTSampleImage()

        ' Cleared only at the end; from here on, user edits raise Modified.
        m_bLoading = False

    End Sub

    ''' <summary>
    ''' Initializes the control by available languages.
    ''' </summary>
    Public Sub InitLanguages()
        ' Requires m_Recognizer to be set, since the list of choices comes from it.
        SetupLanguagesFromString(m_Profile.TextLanguage)
        lblLang.Visible = False
    End Sub

    ''' <summary>
    ''' Applies changes that were done by the control user.
    ''' </summary>
    Public Sub SaveChanges() Implements IZoneRecogProfileControl.SaveChanges
    
        ' True only when the option's Value is exactly "Numeric".
        m_Profile.Numeric = optNumeric.Value.Equals("Numeric")
    
        m_Profile.TTNormal = chkNormal.Checked
        m_Profile.TTTypewriter = chkTypewriter.Checked
        m_Profile.TTMatrix = chkMatrix.Checked
        m_Profile.TTIndex = chkIndex.Checked
        m_Profile.TTHandprint = chkHandprint.Checked
        m_Profile.WritingStyle = CType(cmbWritingStyle.SelectedIndex, MpsFRWritingStyle)
        m_Profile.TTOCRA = chkOCRA.Checked
        m_Profile.TTOCRB = chkOCRB.Checked
        m_Profile.TTMicrE13B = chkMicrE13B.Checked
        m_Profile.TTGothic = chkGothic.Checked
        m_Profile.OneWordPerLine = chkOneWordPerLine.Checked
        m_Profile.OneLinePerBlock = chkOneLinePerBlock.Checked
        m_Profile.ProhibitSuperscript = chkProhibitSuperscript.Checked
        m_Profile.ProhibitSubscript = chkProhibitSubscript.Checked
        m_Profile.ProhibitItalic = chkProhibitItalic.Checked
        m_Profile.FieldMarkingType = CType(cmbFieldMarkingType.SelectedIndex, MpsFRFieldMarkingType)
        ' The up-down value is a Decimal; CType rounds it to the nearest whole number.
        m_Profile.CellsCount = CType(nudCellsCount.Value, Int32)
        m_Profile.CaseRecognitionMode = CType(cmbCaseRecogMode.SelectedIndex, MpsFRCaseRecognitionMode)
        m_Profile.RemoveNoise = chkRemoveNoise.Checked
        m_Profile.FastMode = chkFastMode.Checked
        m_Profile.ImpliedTextCategory = CType(cmbImpliedTextCategory.SelectedIndex, MpsFRTextCategory)
        m_Profile.LetterSetProhibitedLetters = tbProhibitedLetters.Text
        m_Profile.ReadPageAsSingleColumn = chkSingleColumn.Checked
        m_Profile.SingleLine = chkSingleLine.Checked

        ' Done last because ApplyLanguagesToString may show a message box and uncheck languages
        ' that exceed the allowed combination.
        m_Profile.TextLanguage = ApplyLanguagesToString()

    End Sub

    Public Function GetContextID() As Integer Implements IZoneRecogProfileControl.GetContextID
        Return CONTEXTID
    End Function

    Private Sub chkRemoveBackground_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the new check state is applied, so Modified is raised while the item
    ''' still has its old state.
    ''' </summary>
    Private Sub chkLBLanguages_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles chkLBLanguages.ItemCheck
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub


    ''' <summary>
    ''' An empty or Nothing string gives Len 0, so every language stays unchecked. Entries are
    ''' compared as written, without trimming, so "English, French" would look for " French" and not
    ''' find it.
    ''' </summary>
    Private Sub SetupLanguagesFromString(ByVal LngList As String)
        Dim I As Integer
        Dim Values() As String

        InitializeLanguages()

        If Len(LngList) > 0 Then
            Values = LngList.Split(","c)
            For I = 0 To UBound(Values)
                CheckLanguage(Values(I))
            Next
        End If

    End Sub

    Private Sub InitializeLanguages()
        Dim I As Integer
        Dim internalName As String = "", externalName As String = ""

        ' Clearing first means repeated Init calls never duplicate entries.
        chkLBLanguages.Items.Clear()

        For I = 0 To m_Recognizer.GetPredefinedLanguageCount - 1
            m_Recognizer.GetPredefinedLanguage(I, internalName, externalName)
            ' Each predefined language is added unchecked; SetupLanguagesFromString checks the
            ' saved ones afterwards.
            chkLBLanguages.Items.Add(New Language(internalName, externalName), False)
        Next
    End Sub

    ''' <summary>
    ''' Checks only the first item with a matching internal name; a name with no match is ignored,
    ''' and a duplicate name just checks the same item again.
    ''' </summary>
    Private Sub CheckLanguage(ByVal InternalName As String)
        Dim I As Integer
        For I = 0 To chkLBLanguages.Items.Count - 1
            If CType(chkLBLanguages.Items(I), Language).InternalName = InternalName Then
                chkLBLanguages.SetItemChecked(I, True)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Joins the internal names of the checked items in list order, then enforces limits on the
    ''' five Asian-script languages named below. More than two of them keeps only the first two. Two
    ''' of them plus any other language keeps the two. One of them plus two or more others keeps
    ''' that one and the first other. For example, checking English, French and Japanese in that
    ''' list order yields "Japanese,English" and a message. One Asian-script language with one
    ''' other, or any number of other languages alone, is kept unchanged.
    ''' </summary>
    Private Function ApplyLanguagesToString() As String
        Dim I As Integer
        Dim Index As Integer

        Dim languageString As String = ""
        Dim itemInternalName As String = ""
        Dim languages As New List(Of String)
        Dim externalLanguages As New List(Of String)
        Dim hieroNames As New List(Of String)
        Dim hieroExternalNames As New List(Of String)
        Dim reduceLanguages As Boolean = False
        Dim languageList As New List(Of String)
        languageList.Add("ChinesePRC")
        languageList.Add("ChineseTaiwan")
        languageList.Add("Japanese")
        languageList.Add("Korean")
        languageList.Add("KoreanHangul")

        ' CheckedIndices lists positions in ascending order, so the resulting string follows the
        ' list order, not the order in which items were checked.
        For I = 0 To chkLBLanguages.CheckedIndices.Count - 1
            Index = chkLBLanguages.CheckedIndices(I)

            ' A comma is placed before every name but the first, so nothing trails the string.
            If I > 0 Then languageString &= ","
            itemInternalName = CType(chkLBLanguages.Items(Index), Language).InternalName
            languageString &= itemInternalName

            If languageList.Contains(itemInternalName) Then
                hieroNames.Add(CType(chkLBLanguages.Items(Index), Language).InternalName)
                hieroExternalNames.Add(CType(chkLBLanguages.Items(Index), Language).ExternalName)
            Else
                languages.Add(CType(chkLBLanguages.Items(Index), Language).InternalName)
                externalLanguages.Add(CType(chkLBLanguages.Items(Index), Language).ExternalName)
            End If
        Next

        'If the user has selected too many simplified/hieroglyphic languages, cut
        'them back to what will fit.
        If hieroNames.Count > 2 Then
            ' In the reduced strings the Asian-script names always come first, whatever their
            ' place in the list.
            languageString = String.Format("{0},{1}", hieroNames(0), hieroNames(1))
            reduceLanguages = True
            ' The message shows display names, while languageString keeps internal names.
            MsgBox(String.Format(m_ResMgr.GetString("MoreThanTwoHieroReducedTo"), String.Format("{0},{1}", hieroExternalNames(0), hieroExternalNames(1))), MsgBoxStyle.OkOnly, AppTitle)
        ElseIf hieroNames.Count > 1 And languages.Count > 0 Then
            languageString = String.Format("{0},{1}", hieroNames(0), hieroNames(1))
            reduceLanguages = True
            MsgBox(String.Format(m_ResMgr.GetString("NormalAndHieroReducedTo2"), String.Format("{0},{1}", hieroExternalNames(0), hieroExternalNames(1))), MsgBoxStyle.OkOnly, AppTitle)
        ElseIf hieroNames.Count > 0 And languages.Count > 1 Then
            languageString = String.Format("{0},{1}", hieroNames(0), languages(0))
            reduceLanguages = True
            MsgBox(String.Format(m_ResMgr.GetString("NormalAndHieroReducedTo1"), String.Format("{0},{1}", hieroExternalNames(0), externalLanguages(0))), MsgBoxStyle.OkOnly, AppTitle)
        End If

        'If we had to change the language list, reflect those changes in the UI.
        If reduceLanguages Then
            ' The reduced string is split back into names so the list can be made to match what is
            ' returned.
            Dim reducedLanguages As New List(Of String)(languageString.Split(","c))

            ' Set so that unchecking items here does not raise Modified through the ItemCheck
            ' handler.
            m_bLoading = True
            ' Walks backwards because unchecking an item removes it from CheckedIndices; going
            ' forwards would skip entries as later positions shift down.
            For I = chkLBLanguages.CheckedIndices.Count - 1 To 0 Step -1
                Index = chkLBLanguages.CheckedIndices(I)
                If Not reducedLanguages.Contains(CType(chkLBLanguages.Items(Index), Language).InternalName) Then
                    chkLBLanguages.SetItemChecked(Index, False)
                End If
            Next
            m_bLoading = False

        End If

        Return languageString
    End Function

    Private Sub UpdateControls()
        ' The language list is disabled for numeric recognition; its checked items are still
        ' saved.
        chkLBLanguages.Enabled = Not optNumeric.Value.Equals("Numeric")
        lblWritingStyle.Enabled = chkHandprint.Checked
        cmbWritingStyle.Enabled = chkHandprint.Checked
        ' Cell count applies only to field marking indices 3 through 7 inclusive; for example
        ' index 2 disables it and index 5 enables it.
        lblCellsCount.Enabled = cmbFieldMarkingType.SelectedIndex >= 3 And cmbFieldMarkingType.SelectedIndex <= 7
        nudCellsCount.Enabled = lblCellsCount.Enabled

    End Sub


    Private Sub LocalizeControls()

        ' Only the display text is localized; the item Values stay fixed for comparisons.
        optNumeric.Items(0).DisplayText = m_ResMgr.GetString("Numeric")
        optNumeric.Items(1).DisplayText = m_ResMgr.GetString("Alphanumeric")

    End Sub

#End Region

    ''' <summary>
    ''' Each handler in this group raises Modified only after loading has finished; some also
    ''' refresh dependent controls.
    ''' </summary>
    Private Sub chkNormal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNormal.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub chkTypewriter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTypewriter.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub chkMatrix_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMatrix.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub chkIndex_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIndex.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub chkHandprint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHandprint.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
        ' Runs even while loading, so the writing style controls follow the loaded Handprint
        ' value.
        UpdateControls()
    End Sub

    Private Sub chkOneWordPerLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOneWordPerLine.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub chkOneLinePerBlock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOneLinePerBlock.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub chkProhibitSuperscript_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProhibitSuperscript.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub chkProhibitSubscript_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProhibitSubscript.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub chkProhibitItalic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProhibitItalic.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub cmbFieldMarkingType_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFieldMarkingType.SelectionChanged
        If Not m_bLoading Then RaiseEvent Modified()
        UpdateControls()
        ' Keeps the cell count enablement and the sample picture in step with the selected marking
        ' type.
        UpdateFMTSampleImage()
    End Sub

    Private Sub cmbCaseRecogMode_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCaseRecogMode.SelectionChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub cmbWritingStyle_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWritingStyle.SelectionChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub nudCellsCount_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudCellsCount.ValueChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub chkFastMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFastMode.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub


    Private Sub cmbImpliedTextCategory_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbImpliedTextCategory.SelectionChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub tbProhibitedLetters_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbProhibitedLetters.TextChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub chkSingleColumn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSingleColumn.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub chkOCRA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOCRA.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub chkOCRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOCRB.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub chkMicrE13B_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMicrE13B.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub chkGothic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGothic.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Fires on selection changes in the list as well as check changes, so one click can raise
    ''' Modified together with the ItemCheck handler.
    ''' </summary>
    Private Sub chklbLanguages_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLBLanguages.SelectedValueChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub optNumeric_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNumeric.ValueChanged
        If Not m_bLoading Then RaiseEvent Modified()
        ' Enables or disables the language list to match the numeric choice.
        UpdateControls()
    End Sub

    Private Sub chkSingleLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSingleLine.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub chkRemoveNoise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRemoveNoise.CheckedChanged
        If Not m_bLoading Then RaiseEvent Modified()
    End Sub

    Private Sub UpdateFMTSampleImage()
        ' The image list is indexed by the combo's SelectedIndex, so its images must be in the
        ' same order as the marking type items.
        pbSampleFMT.Image = ilFMT.Images(cmbFieldMarkingType.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Pairs the name stored in the profile (InternalName) with the name shown to the user
    ''' (ExternalName).
    ''' </summary>
    Private Class Language
        Public InternalName As String
        Public ExternalName As String

        Public Sub New(ByVal InternalName As String, ByVal ExternalName As String)
            Me.InternalName = InternalName
            Me.ExternalName = ExternalName
        End Sub

        Public Overrides Function ToString() As String
            ' The checked list box displays items through ToString, so users see ExternalName
            ' while the profile stores InternalName.
            Return ExternalName
        End Function
    End Class
            
End Class
