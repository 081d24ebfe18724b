' Dialog that lets the user pick a runtime module, a script event and, for closing events, a close
' mode, and remembers those choices in per-user registry settings. ShowDialog fills the three
' lists, LoadScriptProperties restores the saved choices, and SaveScriptProperties writes them
' back only when the dialog closes with OK. While the dialog is open, the selection handlers keep
' the lists consistent. InternalUpdatePropCloseMode enables the close mode only for Batch_Close
' and Batch_InteractiveClosing. HandleBatchInteractiveClosing adds or removes
' Batch_InteractiveClosing and the Child and Parent close modes depending on whether the selected
' module is interactive.
Option Strict Off
Option Explicit On
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.OEM
Imports Galtarix.Shared
Imports Galtarix.ProjectExtension
Imports Galtarix.Cascade.AFC

Public Class dlgScriptEvents

#Region "Constants"

    Private Const sAPPINITIALIZESCRIPT As String = "Application_InitializeScript"
    Private Const sAPPINITIALIZEBATCH As String = "Application_InitializeBatch"
    Private Const sBATCHOPEN As String = "Batch_Open"
    Private Const sBATCHCLOSE As String = "Batch_Close"

    Private Const sBATCHINTERACTIVECLOSING As String = "Batch_InteractiveClosing"
    Private Const sAPPDEINITIALIZESCRIPT As String = "Application_DeinitializeScript"

    Private Const sFINAL As String = "Final"
    Private Const sSUSPEND As String = "Suspend"
    Private Const sERROR As String = "Error"
    Private Const sCHILD As String = "Child"
    Private Const sPARENT As String = "Parent"

    ''' <summary>
    ''' Help context id passed to ShowHelp, for both F1 and the Help button.
    ''' </summary>
    Private Const nCONTEXTID As Integer = 70

#End Region ' Constants

#Region "Member Variables"

    Private m_oProject As CscProject
    Private m_oXRootFolder As CscXFolder
    Private m_oOEMInfo As Galtarix.OEM.IOEM_ProjectBuilder

    ''' <summary>
    ''' Mirrors whether lstCloseMode is enabled, and HandleBatchInteractiveClosing reads it to
    ''' decide whether to fall back to Final.
    ''' </summary>
    Private m_bCloseModeAvailable As Boolean = False

    'Selected close mode will be stored in member variable until user clicks OK button 
    'Otherwise it will be lost, if user selects event, that does not require close mode 
    Private m_sScriptPropCloseMode As String = ""

    'Remember index of BatchInteractiveClosing.
    'Index is below BatchClose.
    Private _batchInteractiveClosingIndex As Integer = -1

    'Remember index of Child.
    Private _closeModeChildIndex As Integer = -1

#End Region ' Member Variables

    ''' <summary>
    ''' F1 opens the same help topic as the Help button.
    ''' </summary>
    Private Sub dlgScriptEvents_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.F1
                InternalShowHelp()
        End Select

    End Sub

    Private Sub InternalShowHelp()

        Call ShowHelp(0, nCONTEXTID, System.Reflection.Assembly.GetEntryAssembly(), oIApplication.MsgBoxTitle, oIApplication.PrivateFolder)

    End Sub

    Private Sub InternalUpdatePropCloseMode()

        ' enable close mode
        m_bCloseModeAvailable = (lstEvent.Text = sBATCHCLOSE) Or (lstEvent.Text = sBATCHINTERACTIVECLOSING)

        ' Only Batch_Close and Batch_InteractiveClosing take a close mode, and for any other event
        ' the selection is cleared below, which leaves lstCloseMode.Text empty so
        ' SaveScriptProperties skips the close mode.
        lstCloseMode.Enabled = m_bCloseModeAvailable
        lblCloseMode.Enabled = m_bCloseModeAvailable

        If m_bCloseModeAvailable Then
            ' Re-shows the remembered mode, because the visible selection was cleared while the
            ' list was disabled.
            lstCloseMode.SelectedItem = m_sScriptPropCloseMode
        Else
            lstCloseMode.SelectedItem = Nothing
        End If
    End Sub

    Public Overloads Sub ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window, ByVal oProject As CscProject, ByVal oXRootFolder As CscXFolder, ByVal oOEMInfo As IOEM_ProjectBuilder)
        m_oProject = oProject
        m_oXRootFolder = oXRootFolder
        m_oOEMInfo = oOEMInfo

        lstModule.Items.Clear()
        lstModule.Items.Add(oOEMInfo.RuntimeModuleServerInst1)
        lstModule.Items.Add(oOEMInfo.RuntimeModuleDocumentReview)
        lstModule.Items.Add(oOEMInfo.RuntimeModuleServerInst2)
        lstModule.Items.Add(oOEMInfo.RuntimeModuleValidation)
        ' Adds one entry per extra validation instance starting at 2, so with ValidationInstances
        ' of 3 this adds entries for steps 2 and 3, and with 1 or less it adds none.
        For I As Integer = 2 To oProject.ValidationInstances
            lstModule.Items.Add(String.Format(oOEMInfo.RuntimeModuleValidationStepN, I.ToString))
        Next
        lstModule.Items.Add(oOEMInfo.RuntimeModuleVerification)

        lstEvent.Items.Clear()
        lstEvent.Items.Add(sAPPINITIALIZESCRIPT)
        lstEvent.Items.Add(sAPPINITIALIZEBATCH)
        lstEvent.Items.Add(sBATCHOPEN)
        lstEvent.Items.Add(sBATCHCLOSE)
        ' Items.Add returns the new index, so this records 4 here and 3 for Child below, and those
        ' are the positions where HandleBatchInteractiveClosing reinserts the items it removed.
        _batchInteractiveClosingIndex = lstEvent.Items.Add(sBATCHINTERACTIVECLOSING)
        lstEvent.Items.Add(sAPPDEINITIALIZESCRIPT)

        lstCloseMode.Items.Clear()
        lstCloseMode.Items.Add(sFINAL)
        lstCloseMode.Items.Add(sSUSPEND)
        lstCloseMode.Items.Add(sERROR)
        _closeModeChildIndex = lstCloseMode.Items.Add(sCHILD)
        lstCloseMode.Items.Add(sPARENT)

        ' The lists must be filled first, because a saved value is only accepted if its list
        ' contains it.
        LoadScriptProperties()

        ' Settings are saved only on OK, so cancelling leaves the stored choices unchanged.
        If ShowDialog(owner) = System.Windows.Forms.DialogResult.OK Then
            SaveScriptProperties()
        End If

    End Sub

    Private Sub LoadScriptProperties()

        Dim sModuleName As String
        Dim sEventName As String
        Dim sCloseMode As String

        ' get the module name
        sModuleName = Registry.GetUserSettings(frmMain.RegRoot, "Settings", "ScriptPropModule")

        ' if we have one it must be in the list
        If Len(sModuleName) > 0 AndAlso lstModule.Items.Contains(sModuleName) Then
            ' Setting the module raises lstModule_SelectedIndexChanged, so
            ' Batch_InteractiveClosing may already be removed before the saved event is matched
            ' below, and a saved Batch_InteractiveClosing then falls back to the first event.
            lstModule.SelectedItem = sModuleName
        Else
            lstModule.SelectedItem = lstModule.Items(0)
        End If

        ' get the event name
        sEventName = Registry.GetUserSettings(frmMain.RegRoot, "Settings", "ScriptPropEvent")

        ' if we have one it must be in the list
        If Len(sEventName) > 0 AndAlso lstEvent.Items.Contains(sEventName) Then
            lstEvent.SelectedItem = sEventName
        Else
            lstEvent.SelectedItem = lstEvent.Items(0)
        End If

        ' get the Close mode
        sCloseMode = Registry.GetUserSettings(frmMain.RegRoot, "Settings", "ScriptPropCloseMode")

        ' if we have one it must be in the list
        If Len(sCloseMode) > 0 AndAlso lstCloseMode.Items.Contains(sCloseMode) Then
            ' The close mode is only remembered here, not selected, and
            ' InternalUpdatePropCloseMode shows it if the current event takes one.
            m_sScriptPropCloseMode = sCloseMode
        Else
            m_sScriptPropCloseMode = lstCloseMode.Items(0).ToString
        End If

        ' process selected event
        Me.InternalUpdatePropCloseMode()

    End Sub

    Private Sub SaveScriptProperties()
        ' save the module
        If Len(lstModule.Text) > 0 Then
            Registry.SaveUserSettings(frmMain.RegRoot, "Settings", "ScriptPropModule", lstModule.Text)
        End If
        ' save the event
        If Len(lstEvent.Text) > 0 Then
            Registry.SaveUserSettings(frmMain.RegRoot, "Settings", "ScriptPropEvent", lstEvent.Text)
        End If
        ' save the close mode
        If Len(lstCloseMode.Text) > 0 Then
            ' The guard on the list's text means the remembered mode is written only while a close
            ' mode is shown, which InternalUpdatePropCloseMode prevents for events without one.
            Registry.SaveUserSettings(frmMain.RegRoot, "Settings", "ScriptPropCloseMode", m_sScriptPropCloseMode)
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' show help
        InternalShowHelp()
    End Sub

    Private Sub lstModule_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstModule.SelectedIndexChanged
        HandleBatchInteractiveClosing()
    End Sub

    Private Sub lstEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstEvent.SelectedIndexChanged
        ' enable close mode
        ' This removes the selected item in lstCloseMode.SelectedItem but lstCloseMode_SelectedIndexChanged is not called.
        InternalUpdatePropCloseMode()
        ' The close mode list is enabled or disabled first, so HandleBatchInteractiveClosing sees
        ' the updated m_bCloseModeAvailable when it chooses a fallback.
        HandleBatchInteractiveClosing()
    End Sub

    Private Sub lstCloseMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCloseMode.SelectedIndexChanged
        ' Close mode doesn't need to be preserved if lstCloseMode is disabled.
        If Not lstCloseMode.SelectedItem Is Nothing Then
            ' Programmatic selections also reach this handler, so the Final fallback chosen by
            ' HandleBatchInteractiveClosing updates the remembered mode too.
            m_sScriptPropCloseMode = lstCloseMode.Text
        End If
    End Sub

    Private Sub HandleBatchInteractiveClosing()
        ' The index stays -1 until ShowDialog has filled the event list, so selection events
        ' raised earlier do nothing.
        If _batchInteractiveClosingIndex < 0 Then
            Return
        End If

        Dim savedEvent As Object = lstEvent.SelectedItem
        Dim savedEventIndex As Integer = lstEvent.SelectedIndex

        If IsUserInteractiveModule() Then
            If Not lstEvent.Items.Contains(sBATCHINTERACTIVECLOSING) Then
                lstEvent.Items.Insert(_batchInteractiveClosingIndex, sBATCHINTERACTIVECLOSING)
            End If
        Else
            If lstEvent.Items.Contains(sBATCHINTERACTIVECLOSING) Then
                lstEvent.Items.Remove(sBATCHINTERACTIVECLOSING)
            End If
        End If

        ' Restore selection. If same event is not availabel anymore, select previous event by index.
        If Not savedEvent Is Nothing AndAlso lstEvent.Items.Contains(savedEvent) Then
            lstEvent.SelectedItem = savedEvent
        Else
            ' For example, with Batch_InteractiveClosing selected at index 4 and a non-interactive
            ' module chosen, the item is removed and index 4 now selects
            ' Application_DeinitializeScript.
            lstEvent.SelectedIndex = savedEventIndex
        End If
        ' Scrolls so that the selected event is the top visible row.
        lstEvent.TopIndex = lstEvent.SelectedIndex

        Dim savedCloseMode As Object = lstCloseMode.SelectedItem

        ' Child and Parent are offered in every case except an interactive module paired with
        ' Batch_InteractiveClosing.
        If IsUserInteractiveModule() AndAlso CStr(lstEvent.SelectedItem) = sBATCHINTERACTIVECLOSING Then
            If lstCloseMode.Items.Contains(sCHILD) Then
                lstCloseMode.Items.Remove(sCHILD)
                lstCloseMode.Items.Remove(sPARENT)
            End If
        Else
            If Not lstCloseMode.Items.Contains(sCHILD) Then
                ' Child goes back at its remembered index and Parent right after it, which
                ' restores the order Final, Suspend, Error, Child, Parent.
                lstCloseMode.Items.Insert(_closeModeChildIndex, sCHILD)
                lstCloseMode.Items.Insert(_closeModeChildIndex + 1, sPARENT)
            End If
        End If

        ' Restore selection. If same close mode is not available anymore, select "Final" by default while close mode is enabled.
        If Not savedCloseMode Is Nothing AndAlso lstCloseMode.Items.Contains(savedCloseMode) Then
            lstCloseMode.SelectedItem = savedCloseMode
        ElseIf m_bCloseModeAvailable Then
            lstCloseMode.SelectedItem = sFINAL
        End If
        ' Scrolls the close mode list so that its selection, if any, is the top visible row.
        lstCloseMode.TopIndex = lstCloseMode.SelectedIndex
    End Sub

    Private Function IsUserInteractiveModule() As Boolean
        ' A module counts as interactive when it is the document review entry or when its text
        ' begins with the verification or validation name, and StartsWith also matches any entry
        ' whose text extends those names.
        Return lstModule.Text = m_IOEM.RuntimeModuleDocumentReview _
            Or lstModule.Text.StartsWith(m_IOEM.RuntimeModuleVerification) _
            Or lstModule.Text.StartsWith(m_IOEM.RuntimeModuleValidation)
    End Function

#Region "Events"

    Public Event DocumentsClassChanged()

#End Region ' Events

End Class
