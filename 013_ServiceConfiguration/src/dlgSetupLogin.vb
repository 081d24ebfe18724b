' Loads the service settings held in m_ServerReg (logon credentials, service language, CPU and
' memory limits, batch auto-start and batch mode) into the dialog's controls, writing defaults
' back for values that are missing. Edits only enable Apply. Apply and OK run SaveSettings, which
' checks the password pair and compares the controls with the stored values through two change
' detectors. If anything differs, it writes every value and marks which service needs a restart.
' The Restart button stops and starts the marked services through ServiceUtil, and the status bar
' reports pending restarts. Four boolean fields pair "settings changed" with "restart pending" for
' each of the two services.
Imports Galtarix.Shared
Imports System.Math
Imports System.Reflection
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports System.Security.Principal
Imports System.Diagnostics
Imports System.IO

Public Class dlgSetupLogin
    Inherits System.Windows.Forms.Form

    Private m_sErrorService As String
    Private m_sErrorServiceDisplayName As String
    ''' <summary>
    ''' Language id last read from or written to ServiceLanguage; the default entry's id is empty,
    ''' so empty means the default language.
    ''' </summary>
    Private m_ServiceLanguage As String = ""
    ''' <summary>
    ''' cboLanguages.SelectedIndex is used directly as an index into this list, so combo item i must
    ''' describe entry i; InitLanguageCombo adds one combo item per entry whose names are not
    ''' Nothing.
    ''' </summary>
    Private m_InstalledLanguages As ArrayList
    ''' <summary>
    ''' Working values that SaveSettingsInRegistry writes, kept in step with the spinners by their
    ''' ValueChanged handlers.
    ''' </summary>
    Private m_MaxUsedCores As Integer = 0
    Private m_MaxUsedMemory As Integer = 0
    ''' <summary>
    ''' Init sets the spinner values, which raises ValueChanged; these flags stay False until the
    ''' Init routine finishes, so the handlers don't clamp against limits that aren't set yet.
    ''' </summary>
    Private m_MaxUsedCoresisInit As Boolean = False
    Private m_MaxUsedMemoryisInit As Boolean = False
    Private m_vCounterCreationDataCollection As System.Diagnostics.CounterCreationDataCollection = New CounterCreationDataCollection

    ''' <summary>
    ''' Results of the last comparison between controls and registry, set by SaveSettings and
    ''' btnCancel_Click and cleared for a service once its restart's stop call succeeds.
    ''' </summary>
    Private m_bServerSchedulerSettingsChanged As Boolean = False
    Private m_bKBLServiceSettingsChanged As Boolean = False
    ''' <summary>
    ''' Restart pending; only SaveSettings sets these and only RestartServices clears them, so
    ''' pending restarts from several Apply clicks accumulate.
    ''' </summary>
    Private m_bRestartServerScheduler As Boolean = False
    Private m_bRestartKBLService As Boolean = False

    ' Encryption key (encryption and decryption have to use the identical key!)
    Private Const SecKey As String = "<ENCRYPTION_KEY>"

    ' Help constants
    Private Const HELPID As Integer = 4

    ''' <summary>
    ''' Passed ByRef to GetSystemInfo, which fills the fields in place.
    ''' </summary>
    Private Structure Systeminfo
        Dim dwOEMID As Integer
        Dim dwPagesize As Integer
        Dim lpMinimumApplicationAddress As Integer
        Dim lpMaximumApplicationAddress As Integer
        Dim dwActiveProcessorMask As Integer
        Dim dwNumberOfProcessors As Integer
        Dim dwProcessorType As Integer
        Dim dwAllocationGranularity As Integer
        Dim dwReserved As Integer
    End Structure

    Private Declare Sub GetSystemInfo Lib "kernel32" (ByRef lpSystemInfo As Systeminfo)

    ''' <summary>
    ''' Lower bound of the memory spinner in MB; InitMaxMemory lowers it to the physical memory size
    ''' on machines with less, so the minimum never exceeds the maximum of twice physical memory.
    ''' </summary>
    Private MinMemoryRequired As Decimal = 200

    Private Const m_LocalSystemAdmin As String = "LocalSystemAdmin"
    Private Const m_OtherAccount As String = "OtherAccount"

    ''' <summary>
    ''' Pairs a display name with a language id; ToString returns the display name so lists show it
    ''' directly. An empty id marks the default entry.
    ''' </summary>
    Public Class LanguageItem

        Public Sub New(ByVal DisplayName As String, ByVal LanguageId As String)
            m_DisplayName = DisplayName
            m_LanguageId = LanguageId
        End Sub

        Private m_DisplayName As String
        Public ReadOnly Property DisplayName() As String
            Get
                Return m_DisplayName
            End Get
        End Property

        Private m_LanguageId As String
        Public ReadOnly Property LanguageId() As String
            Get
                Return m_LanguageId
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return m_DisplayName
        End Function

    End Class

    ''' <summary>
    ''' Bound to cboBatchMode through DataSource, with Name shown and Value returned by
    ''' SelectedValue.
    ''' </summary>
    Public Class BatchModeItem
        Public Sub New(ByVal Name As String, ByVal Value As Integer)
            m_Name = Name
            m_Value = Value
        End Sub
        Private m_Name As String
        Public ReadOnly Property Name() As String
            Get
                Return m_Name
            End Get
        End Property
        Private m_Value As Integer
        Public ReadOnly Property Value() As Integer
            Get
                Return m_Value
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Rebuilds m_InstalledLanguages: first the default entry with an empty id, then one entry per
    ''' registry value, where the value name is the id and the value data is the display name. A
    ''' registry read failure is swallowed, which leaves at least the default entry.
    ''' </summary>
    Private Sub InitLanguageArray()
        Dim DisplayName As String
        Dim LanguageId As String
        Dim Item As LanguageItem
        Dim RegKey As RegistryKey
        Dim ValueName As String
        Dim ValueCount As Integer
        Dim j As Integer
        Dim ValueNames() As String

        m_InstalledLanguages = New ArrayList
        DisplayName = My.Resources.dlgSetupLogin_lng.DefaultLanguage ' The default entry's name is localized.
        Item = New LanguageItem(DisplayName, "")
        m_InstalledLanguages.Add(Item)

        Try
            ' read installed languages
            RegKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Galtarix\Transformation\4.0\Languages")
            If Not RegKey Is Nothing Then
                ValueNames = RegKey.GetValueNames
                ValueCount = ValueNames.GetLength(0)
                For j = 0 To (ValueCount - 1)
                    ValueName = ValueNames(j)
                    DisplayName = RegKey.GetValue(ValueName)
                    ' A value with empty or missing data is shown by its id.
                    If Len(DisplayName) = 0 Then
                        DisplayName = ValueName
                    End If
                    Item = New LanguageItem(DisplayName, ValueName)
                    m_InstalledLanguages.Add(Item)
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills cboLanguages and selects the stored language. A registry failure shows a message and
    ''' rethrows, which aborts dlgSetupLogin_Load.
    ''' </summary>
    Private Sub InitLanguageCombo()
        Dim Idx As Integer = -1

        Dim DisplayName As String = ""
        Dim LanguageId As String = ""
        Dim LanguageConfigured As Boolean = False

        InitLanguageArray()
        cboLanguages.Items.Clear()

        Try
            ' A missing or empty value both count as "not configured".
            If Not m_ServerReg.GetValue("ServiceLanguage") Is Nothing And m_ServerReg.GetValue("ServiceLanguage") <> "" Then
                m_ServiceLanguage = m_ServerReg.GetValue("ServiceLanguage")
                LanguageConfigured = True
            Else
                m_ServiceLanguage = ""
            End If
        Catch ex As Exception
            MsgBox(My.Resources.dlgSetupLogin_lng.Msg_ErrorServerRegistryLanguage, MsgBoxStyle.Exclamation)
            Throw
        End Try
        ' Idx keeps the last entry whose id matches; with nothing configured, m_ServiceLanguage is
        ' empty and the match is the default entry at index 0.
        For i As Integer = 0 To m_InstalledLanguages.Count - 1
            DisplayName = DirectCast(m_InstalledLanguages(i), LanguageItem).DisplayName
            LanguageId = DirectCast(m_InstalledLanguages(i), LanguageItem).LanguageId
            If Not (DisplayName Is Nothing) And Not (LanguageId Is Nothing) Then
                If DisplayName <> "" Then
                    cboLanguages.Items.Add(DisplayName)
                Else
                    cboLanguages.Items.Add(LanguageId)
                End If

                If LanguageId = m_ServiceLanguage Then
                    Idx = i
                End If
            End If
        Next

        ' A stored id no longer among the installed languages falls back to the default entry;
        ' because LanguageConfigured is True, nothing is written, and KBLServiceSettingsChanged
        ' then sees the stored id differ from the empty selection.
        If Idx = -1 Then
            Idx = 0
        End If

        AutoDropDownWidth(cboLanguages)
        cboLanguages.SelectedIndex = Idx


        Try
            ' Only an unconfigured service gets a value written; the selection is then the default
            ' entry, so the value written is its empty id.
            If Not LanguageConfigured Then
                LanguageId = DirectCast(m_InstalledLanguages(cboLanguages.SelectedIndex), LanguageItem).LanguageId
                m_ServiceLanguage = LanguageId
                m_ServerReg.SetValue("ServiceLanguage", m_ServiceLanguage)
            End If
        Catch ex As Exception
            MsgBox(My.Resources.dlgSetupLogin_lng.Msg_ErrorServerRegistryLanguage, MsgBoxStyle.Exclamation)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Stored value 1 checks the box and any other value leaves it unchecked; a missing value is
    ''' written as 0. The batch mode label and combo are enabled only while the box is checked.
    ''' </summary>
    Private Sub InitAutoStartBatch()
        Dim nAutoStart As Int32 = 0
        Try
            If Not m_ServerReg.GetValue("AutoStartBatchProcessing") Is Nothing And CStr(m_ServerReg.GetValue("AutoStartBatchProcessing")) <> "" Then
                nAutoStart = m_ServerReg.GetValue("AutoStartBatchProcessing")
            Else
                m_ServerReg.SetValue("AutoStartBatchProcessing", 0)
            End If
        Catch ex As Exception
            MsgBox(My.Resources.dlgSetupLogin_lng.Msg_ErrorServerRegistryAutoBatchStart, MsgBoxStyle.Exclamation)
            Throw
        End Try
        If nAutoStart = 1 Then
            chkAutoStartBatchs.Checked = True
        Else
            chkAutoStartBatchs.Checked = False
        End If

        lblBatchMode.Enabled = chkAutoStartBatchs.Checked
        cboBatchMode.Enabled = chkAutoStartBatchs.Checked
    End Sub

    ''' <summary>
    ''' Stored values outside 0..2 are shown as 0 but not written back, so
    ''' ServerSchedulerSettingsChanged later sees a difference; for example, stored 5 selects "1 +
    ''' 2", and 5 &lt;&gt; 0 counts as a change.
    ''' </summary>
    Private Sub InitBatchMode()
        Dim nBatchMode As Integer = 0
        Try
            If Not m_ServerReg.GetValue("BatchMode") Is Nothing And CStr(m_ServerReg.GetValue("BatchMode")) <> "" Then
                nBatchMode = m_ServerReg.GetValue("BatchMode")
            Else
                m_ServerReg.SetValue("BatchMode", 0)
            End If
        Catch ex As Exception
            MsgBox(My.Resources.dlgSetupLogin_lng.Msg_ErrorServerRegistryBatchMode, MsgBoxStyle.Exclamation)
            Throw
        End Try

        If nBatchMode < 0 Or nBatchMode > 2 Then
            nBatchMode = 0
        End If

        'Initialize the combobox with the proposals
        Dim list As List(Of BatchModeItem) = New System.Collections.Generic.List(Of BatchModeItem)
        list.Add(New BatchModeItem("1 + 2", 0))
        list.Add(New BatchModeItem("1", 1))
        list.Add(New BatchModeItem("2", 2))
        ' DataSource is assigned before DisplayMember and ValueMember, and SelectedValue last, so
        ' the selection is matched against the Value property.
        cboBatchMode.DataSource = list
        cboBatchMode.DisplayMember = "Name"
        cboBatchMode.ValueMember = "Value"
        cboBatchMode.SelectedValue = nBatchMode

    End Sub

    ''' <summary>
    ''' Uses the stored core count, or defaults to Environment.ProcessorCount and writes that back.
    ''' The spinner value is assigned before its bounds are set.
    ''' </summary>
    Private Sub InitMaxProcessors()

        Dim iMaxCoresPlatform As Integer

        Try
            If Not m_ServerReg.GetValue("MaxUsedCores") Is Nothing And m_ServerReg.GetValue("MaxUsedCores") <> "" Then
                dsbProcessorsUsed.Value = m_ServerReg.GetValue("MaxUsedCores")
            Else
                iMaxCoresPlatform = Environment.ProcessorCount
                dsbProcessorsUsed.Value = iMaxCoresPlatform
                m_ServerReg.SetValue("MaxUsedCores", dsbProcessorsUsed.Value.ToString)
            End If
        Catch ex As Exception
            MsgBox(My.Resources.dlgSetupLogin_lng.Msg_ErrorServerRegistryMaxCPU, MsgBoxStyle.Exclamation)
            Throw
        End Try

        ' If setting the bounds fails, the value falls back to 1 core; the available count is
        ' shown either way.
        Try
            dsbProcessorsUsed.Maximum = Environment.ProcessorCount
            dsbProcessorsUsed.Minimum = 1
            dsbProcessorsUsed.Increment = 1
            tbNumberProcessorsAvailable.Text = System.Environment.ProcessorCount.ToString
        Catch ex As Exception
            dsbProcessorsUsed.Value = 1
            tbNumberProcessorsAvailable.Text = System.Environment.ProcessorCount.ToString
        End Try

        ' The snapshot is taken before the init flag is raised, so m_MaxUsedCores starts equal to
        ' the spinner.
        m_MaxUsedCores = Convert.ToInt32(dsbProcessorsUsed.Value)
        m_MaxUsedCoresisInit = True

    End Sub

    ''' <summary>
    ''' Computes physical memory in MB, then sets the spinner from the stored value or from a
    ''' default of 80% of physical memory. Registry or memory-query failures show a message and
    ''' rethrow.
    ''' </summary>
    Private Sub InitMaxMemory()

        Dim iFactorMaximumMemory As Integer
        Dim mmMemoryAvailable As Decimal
        Dim cinfo As Microsoft.VisualBasic.Devices.ComputerInfo

        Try
            cinfo = New Microsoft.VisualBasic.Devices.ComputerInfo
            ' Bytes to MB, rounded; 8 GiB = 8589934592 bytes gives 8192.
            mmMemoryAvailable = Decimal.Round(CType(cinfo.TotalPhysicalMemory, Decimal) / (1024 * 1024))
            ' Below the 200 MB minimum, the user is warned and the minimum is lowered to the
            ' actual size.
            If mmMemoryAvailable < MinMemoryRequired Then
                MessageBox.Show(String.Format(My.Resources.dlgSetupLogin_lng.Msg_NotEnoughMemory, MinMemoryRequired), OEM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                MinMemoryRequired = mmMemoryAvailable
            End If
        Catch ex As Exception
            MsgBox(My.Resources.dlgSetupLogin_lng.Msg_ErrorCanNotAcessMemory, MsgBoxStyle.Exclamation)
            Throw
        End Try

        Try
            If Not m_ServerReg.GetValue("MaxUsedMemory") Is Nothing And m_ServerReg.GetValue("MaxUsedMemory") <> "" Then
                dsbMaxMemoryUsed.Value = m_ServerReg.GetValue("MaxUsedMemory")
            Else
                iFactorMaximumMemory = 80
                ' With 8192 MB physical, the default is 80 * 8192 / 100 = 6553.6, raised to
                ' MinMemoryRequired if smaller.
                dsbMaxMemoryUsed.Value = Math.Max(iFactorMaximumMemory * mmMemoryAvailable / 100, MinMemoryRequired)
                m_ServerReg.SetValue("MaxUsedMemory", dsbMaxMemoryUsed.Value.ToString)
            End If
        Catch ex As Exception
            MsgBox(My.Resources.dlgSetupLogin_lng.Msg_ErrorServerRegistryMaxMemory, MsgBoxStyle.Exclamation)
            Throw
        End Try

        Try
            ' With 8192 MB physical the spinner range becomes MinMemoryRequired..16384.
            dsbMaxMemoryUsed.Maximum = 2 * mmMemoryAvailable
            dsbMaxMemoryUsed.Minimum = MinMemoryRequired
            ' If Maximum-Value is higher than 2^31-1 -> Exception.
            dsbMaxMemoryUsed.Increment = 1
            tbPhysicalMemoryAvailable.Text = mmMemoryAvailable.ToString
        Catch ex As Exception
            ' If 80% * mmMemoryAvailable < 800 -> Exception.
            dsbMaxMemoryUsed.Value = MinMemoryRequired
            tbPhysicalMemoryAvailable.Text = mmMemoryAvailable.ToString
        End Try

        ' Convert.ToInt32 on a Decimal rounds to nearest, ties to even, so 6553.6 becomes 6554.
        m_MaxUsedMemory = Convert.ToInt32(dsbMaxMemoryUsed.Value)
        m_MaxUsedMemoryisInit = True

    End Sub

    ''' <summary>
    ''' Fills the username and both password boxes with the same value, so SaveSettings' password
    ''' comparison passes until the user edits one of them.
    ''' </summary>
    Private Sub InitLogonAC_TextBoxes()
        Dim strData As String

        Try
            If Not m_ServerReg.GetValue("Username") Is Nothing And Not m_ServerReg.GetValue("Username") = "" Then
                txtUsernameAC.Text = m_ServerReg.GetValue("Username")
            End If

            If Not m_ServerReg.GetValue("PasswordAC") Is Nothing And Not m_ServerReg.GetValue("PasswordAC") = "" Then
                strData = m_ServerReg.GetValue("PasswordAC")
                ' Decrypt gets SecKey and a failure text; the password boxes show strData after
                ' the call.
                Decrypt(strData, SecKey, My.Resources.dlgSetupLogin_lng.DecryptionFailed)
                txtPasswordAC.Text = strData
                txtConfirmPasswordAC.Text = strData
            End If
        Catch ex As Exception
            ' Do not throw an error. We do not need any values from registry at this point
        End Try
    End Sub

    ''' <summary>
    ''' Shows the logon account (the ObjectName value of each service's key under
    ''' CurrentControlSet\Services) of the two services.
    ''' </summary>
    Private Sub InitServiceAccounts()
        Dim reg As RegistryKey
        Dim Account As String

        ' Get the account name for the Server Scheduler Service
        reg = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\Server Scheduler")
        Account = reg.GetValue("ObjectName")
        lblAccountSchedulerServiceName.Text = Account

        ' Get the account name for the KB Learning Service.
        reg = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\KBModule Service")
        Account = reg.GetValue("ObjectName")
        lblAccountKBLearningServiceName.Text = Account
    End Sub

    ''' <summary>
    ''' F1 opens the same help topic as the Help button.
    ''' </summary>
    Private Sub dlgSetupLogin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub btnRestart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRestart.Click
        RestartServices()
    End Sub

    ''' <summary>
    ''' Restarts each service marked for restart, showing a wait cursor and a status message while
    ''' it works. A service's flags are cleared once its stop call returns True; otherwise its
    ''' restart stays pending. The button ends up enabled only while a restart is still pending.
    ''' </summary>
    Public Sub RestartServices()
        btnRestart.Enabled = False
        If m_bRestartServerScheduler Or m_bRestartKBLService Then
            Dim Before As System.Windows.Forms.Cursor = Me.Cursor
            Me.Cursor = Cursors.WaitCursor

            If m_bRestartServerScheduler And Not m_bRestartKBLService Then
                stbStatus.Text = String.Format(My.Resources.dlgSetupLogin_lng.ServiceIsRestarted, My.Resources.dlgSetupLogin_lng.SchedulerServiceName)
            ElseIf Not m_bRestartServerScheduler And m_bRestartKBLService Then
                stbStatus.Text = String.Format(My.Resources.dlgSetupLogin_lng.ServiceIsRestarted, My.Resources.dlgSetupLogin_lng.KBLearningServiceName)
            ElseIf m_bRestartServerScheduler And m_bRestartKBLService Then
                stbStatus.Text = My.Resources.dlgSetupLogin_lng.ServicesAreRestarted
            End If

            ' Restart services
            Dim oServiceUtil As New ServiceUtil
            If m_bRestartServerScheduler Then
                ' Repaints so the status text and wait cursor appear before the blocking stop
                ' call.
                Me.Refresh()
                If oServiceUtil.StopSchedulerService() Then
                    oServiceUtil.StartSchedulerService()
                    m_bServerSchedulerSettingsChanged = False
                    m_bRestartServerScheduler = False
                End If
            End If


            If m_bRestartKBLService Then
                Me.Refresh()
                If oServiceUtil.StopKBLService() Then
                    oServiceUtil.StartKBLService()
                    m_bKBLServiceSettingsChanged = False
                    m_bRestartKBLService = False
                End If
            End If

            ' For example, if both were marked and only the scheduler's stop failed, the status
            ' bar now asks for the scheduler restart alone.
            UpdateStatusBarBySettings()
            Me.Cursor = Before
        End If
        btnRestart.Enabled = m_bRestartServerScheduler Or m_bRestartKBLService

    End Sub

    ''' <summary>
    ''' Opens the Windows Services console; the shell resolves the .msc file.
    ''' </summary>
    Private Sub btnServices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnServices.Click
        Dim psiServices As New ProcessStartInfo("services.msc")
        Process.Start(psiServices)
    End Sub

    ''' <summary>
    ''' Maps the two restart flags to a status message, or to Ready when none is pending.
    ''' </summary>
    Private Sub UpdateStatusBarBySettings()
        If m_bRestartServerScheduler Or m_bRestartKBLService Then
            If m_bRestartServerScheduler And Not m_bRestartKBLService Then
                stbStatus.Text = String.Format(My.Resources.dlgSetupLogin_lng.Msg_RestartService, My.Resources.dlgSetupLogin_lng.SchedulerServiceName)
            ElseIf Not m_bRestartServerScheduler And m_bRestartKBLService Then
                stbStatus.Text = String.Format(My.Resources.dlgSetupLogin_lng.Msg_RestartService, My.Resources.dlgSetupLogin_lng.KBLearningServiceName)
            ElseIf m_bRestartServerScheduler And m_bRestartKBLService Then
                stbStatus.Text = String.Format(My.Resources.dlgSetupLogin_lng.Msg_RestartServices, My.Resources.dlgSetupLogin_lng.SchedulerServiceName, My.Resources.dlgSetupLogin_lng.KBLearningServiceName)
            End If
        Else
            stbStatus.Text = My.Resources.dlgSetupLogin_lng.Ready
        End If
    End Sub


    ''' <summary>
    ''' Apply is disabled and Restart enabled only when the comparison found a difference; otherwise
    ''' Apply stays enabled.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApply.Click
        SaveSettings()
        If m_bServerSchedulerSettingsChanged Or m_bKBLServiceSettingsChanged Then
            UpdateStatusBarBySettings()
            btnRestart.Enabled = True
            btnApply.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Saves, tells the user which services need a manual restart, then closes the dialog.
    ''' </summary>
    Public Sub btnOK_Click(ByVal sender As Object, ByVal oEvent As System.EventArgs) Handles btnOK.Click
        Dim oResult As DialogResult
        Dim Msg As String
        Msg = ""
        SaveSettings()
        If m_bServerSchedulerSettingsChanged Or m_bKBLServiceSettingsChanged Then
            If m_bServerSchedulerSettingsChanged And Not m_bKBLServiceSettingsChanged Then
                Msg = String.Format(My.Resources.dlgSetupLogin_lng.Msg_RestartService, My.Resources.dlgSetupLogin_lng.SchedulerServiceName)
            ElseIf Not m_bServerSchedulerSettingsChanged And m_bKBLServiceSettingsChanged Then
                Msg = String.Format(My.Resources.dlgSetupLogin_lng.Msg_RestartService, My.Resources.dlgSetupLogin_lng.KBLearningServiceName)
            ElseIf m_bServerSchedulerSettingsChanged And m_bKBLServiceSettingsChanged Then
                Msg = My.Resources.dlgSetupLogin_lng.Msg_RestartServices
            End If
            ' The manual-restart hint is appended after the service-specific message.
            Msg = Msg & vbNewLine & My.Resources.dlgSetupLogin_lng.Msg_RestartManually
            oResult = MessageBox.Show(Msg, OEM, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Compares the controls with the registry again. If they differ, OK in the prompt closes and
    ''' discards them, while Cancel keeps the dialog open. Values already written by Apply are in
    ''' the registry and are not rolled back.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Dim oResult As DialogResult

        m_bServerSchedulerSettingsChanged = ServerSchedulerSettingsChanged()
        m_bKBLServiceSettingsChanged = KBLServiceSettingsChanged()

        If m_bKBLServiceSettingsChanged Or m_bServerSchedulerSettingsChanged Then
            oResult = MessageBox.Show(My.Resources.dlgSetupLogin_lng.Msg_CancelChanges, OEM, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            If oResult = DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' The help file is looked up in the folder of the executing assembly and opened at topic
    ''' HELPID.
    ''' </summary>
    Private Sub InternalShowHelp()
        Dim oFi As FileInfo

        oFi = New FileInfo(Assembly.GetExecutingAssembly.Location)

        ShowHelp(0, HELPID, OEM, oFi.DirectoryName & "\MailroomSvr.chm")

    End Sub

    ''' <summary>
    ''' After init, clamps the spinner to 1..ProcessorCount and copies it to m_MaxUsedCores.
    ''' Assigning Value here raises ValueChanged again; the second pass finds the value in range.
    ''' Errors are ignored.
    ''' </summary>
    Private Sub dsbProcessorsUsed_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dsbProcessorsUsed.ValueChanged
        Try
            If m_MaxUsedCoresisInit Then
                If dsbProcessorsUsed.Value < 1 Then
                    dsbProcessorsUsed.Value = 1
                End If
                If dsbProcessorsUsed.Value > System.Environment.ProcessorCount Then
                    dsbProcessorsUsed.Value = System.Environment.ProcessorCount
                End If
                m_MaxUsedCores = Convert.ToInt32(dsbProcessorsUsed.Value)
                ' Do not save the setting into registry. Save only when OK was clicked.
            End If
        Catch ex As Exception
        End Try
        ' Runs during init too, which is why dlgSetupLogin_Load disables Apply at its end.
        btnApply.Enabled = True
    End Sub

    ''' <summary>
    ''' After init, clamps the spinner to MinMemoryRequired..twice the physical memory, which is
    ''' re-read on each change, and copies it to m_MaxUsedMemory; with 8192 MB physical, 20000
    ''' becomes 16384.
    ''' </summary>
    Private Sub dsbMaxMemoryUsed_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dsbMaxMemoryUsed.ValueChanged
        Dim iFactorMaximumMemory As Integer
        Dim mmMemoryAvailable As Decimal
        Dim cinfo As Microsoft.VisualBasic.Devices.ComputerInfo

        Try
            If m_MaxUsedMemoryisInit Then

                cinfo = New Microsoft.VisualBasic.Devices.ComputerInfo
                mmMemoryAvailable = Decimal.Round(CType(cinfo.TotalPhysicalMemory, Decimal) / (1024 * 1024))
                If dsbMaxMemoryUsed.Value < MinMemoryRequired Then
                    dsbMaxMemoryUsed.Value = MinMemoryRequired
                End If
                If dsbMaxMemoryUsed.Value > 2 * mmMemoryAvailable Then
                    dsbMaxMemoryUsed.Value = 2 * mmMemoryAvailable
                End If
                m_MaxUsedMemory = Convert.ToInt32(dsbMaxMemoryUsed.Value)
                ' Do not save the setting into registry. Save only when OK was clicked.

            End If
        Catch ex As Exception
        End Try
        btnApply.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs the Init routines in a fixed order; each may rethrow a registry failure, which stops
    ''' the load. Apply is disabled last because the Init routines raise change events that enable
    ''' it.
    ''' </summary>
    Private Sub dlgSetupLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = m_IOEM_PB.ProductName & " - " & My.Resources.dlgSetupLogin_lng.MainFormCaption

        ' Group header - client activation key, logon information (Capture Service)
        gpbLogonAC.Text = String.Format(My.Resources.dlgSetupLogin_lng.GroupHeader_LogonCapture, m_sCaptureAppTitle)


        InitLogonAC_TextBoxes()
        InitLanguageCombo()
        InitMaxProcessors()
        InitMaxMemory()
        InitAutoStartBatch()
        InitBatchMode()
        btnApply.Enabled = False

        Me.Show()

    End Sub

    ''' <summary>
    ''' Reads the service accounts on every activation, so the labels update after the user changes
    ''' an account in the Services console and returns.
    ''' </summary>
    Private Sub dlgSetupLogin_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        InitServiceAccounts()
    End Sub

    ''' <summary>
    ''' Change handlers only enable Apply; nothing reaches the registry until Apply or OK.
    ''' </summary>
    Private Sub cboLanguages_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboLanguages.SelectedValueChanged
        btnApply.Enabled = True
    End Sub

    ''' <summary>
    ''' Also keeps the batch mode controls enabled only while auto-start is checked.
    ''' </summary>
    Private Sub chkAutoStartBatchs_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAutoStartBatchs.CheckedChanged
        btnApply.Enabled = True
        lblBatchMode.Enabled = chkAutoStartBatchs.Checked
        cboBatchMode.Enabled = chkAutoStartBatchs.Checked

    End Sub

    Private Sub txtPasswordAC_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPasswordAC.TextChanged
        btnApply.Enabled = True
    End Sub

    Private Sub txtUsernameAC_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtUsernameAC.TextChanged
        btnApply.Enabled = True
    End Sub

    Private Sub cboBatchMode_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboBatchMode.SelectedValueChanged
        btnApply.Enabled = True
    End Sub

    ''' <summary>
    ''' True when the selected language id differs from the stored one. Stored empty with the
    ''' default entry selected counts as unchanged; stored empty with a non-empty id selected counts
    ''' as a change.
    ''' </summary>
    Private Function KBLServiceSettingsChanged() As Boolean
        Dim bKBLSettingsChanged As Boolean = False
        Dim strNewValue As String
        Dim strOldValue As String
        strOldValue = ""
        strNewValue = ""

        strOldValue = ReadRegisterServer("ServiceLanguage")

        strNewValue = CType(m_InstalledLanguages(cboLanguages.SelectedIndex), LanguageItem).LanguageId
        ' An empty stored language counts as a change unless the default entry (empty id) is
        ' selected.
        If strOldValue.Length > 0 Then
            If strOldValue <> strNewValue Then
                bKBLSettingsChanged = True
            End If
        ElseIf strNewValue.Length > 0 Then
            bKBLSettingsChanged = True
        End If

        KBLServiceSettingsChanged = bKBLSettingsChanged
    End Function

    ''' <summary>
    ''' Compares each scheduler-related control with its stored value and returns True on any
    ''' difference. The language and the username count only when the new value is non-empty, so
    ''' selecting the default language or clearing the username is never seen as a change here.
    ''' </summary>
    Private Function ServerSchedulerSettingsChanged() As Boolean
        Dim bServerSettingsChanged As Boolean = False
        Dim nNewMode As Integer
        Dim mmNewMaxUsedMemory, mmOldMaxUsedMemory As Decimal
        Dim nOldMode As Integer
        Dim dNewCores, dOldCores As Decimal
        Dim strNewLanguage, strNewValue As String
        Dim strOldLanguage, strOldValue As String
        Dim iOldMode As Integer
        Dim bAutoStartBatchProcessing As Boolean
        strOldLanguage = ""
        strNewLanguage = ""
        strOldValue = ""
        strNewValue = ""
        iOldMode = 0
        bAutoStartBatchProcessing = False
        dOldCores = 0
        dNewCores = 0
        mmOldMaxUsedMemory = 0
        mmNewMaxUsedMemory = 0

        strOldLanguage = ReadRegisterServer("ServiceLanguage")
        strNewLanguage = CType(m_InstalledLanguages(cboLanguages.SelectedIndex), LanguageItem).LanguageId
        If strNewLanguage.Length > 0 Then
            If strOldLanguage <> strNewLanguage Then
                bServerSettingsChanged = True
            End If
        End If

        strOldValue = ReadRegisterServer("Username")
        strNewValue = txtUsernameAC.Text
        If strNewValue.Length > 0 Then
            If strOldValue <> strNewValue Then
                bServerSettingsChanged = True
            End If
        End If


        ' A missing value converts to 0. Only stored 0 or 1 can produce a difference; any other
        ' stored value never counts as changed.
        iOldMode = CInt(m_ServerReg.GetValue("AutoStartBatchProcessing"))
        bAutoStartBatchProcessing = chkAutoStartBatchs.Checked

        If (iOldMode = 0 And bAutoStartBatchProcessing) Or (iOldMode = 1 And Not bAutoStartBatchProcessing) Then
            bServerSettingsChanged = True
        End If

        ' Stored strings convert with CInt, so "2" equals the combo's value 2.
        nOldMode = CInt(m_ServerReg.GetValue("BatchMode"))
        nNewMode = CInt(cboBatchMode.SelectedValue)
        If nOldMode <> nNewMode Then
            bServerSettingsChanged = True
        End If

        ' Stored text is converted to Decimal and compared exactly, so "4" equals a spinner value
        ' of 4; a missing value becomes 0.
        dOldCores = CType(m_ServerReg.GetValue("MaxUsedCores"), Decimal)
        dNewCores = dsbProcessorsUsed.Value
        If dOldCores <> dNewCores Then
            bServerSettingsChanged = True
        End If

        mmOldMaxUsedMemory = CType(m_ServerReg.GetValue("MaxUsedMemory"), Decimal)
        mmNewMaxUsedMemory = dsbMaxMemoryUsed.Value
        If mmOldMaxUsedMemory <> mmNewMaxUsedMemory Then
            bServerSettingsChanged = True
        End If

        ServerSchedulerSettingsChanged = bServerSettingsChanged
    End Function


    ''' <summary>
    ''' Writes every setting, whichever of them changed. Each failing write shows its own message
    ''' and rethrows, so later values are not written while earlier ones stay.
    ''' </summary>
    Private Sub SaveSettingsInRegistry()
        Dim LanguageID As String = ""
        Dim strPWD As String

        Try
            LanguageID = CType(m_InstalledLanguages(cboLanguages.SelectedIndex), LanguageItem).LanguageId
            m_ServiceLanguage = LanguageID
            m_ServerReg.SetValue("ServiceLanguage", m_ServiceLanguage.ToString)
        Catch ex As Exception
            MsgBox(My.Resources.dlgSetupLogin_lng.Msg_ErrorServerRegistryLanguage, MsgBoxStyle.Exclamation)
            Throw
        End Try

        ' Capture and Server Scheduler Service parameters
        Try
            m_ServerReg.SetValue("Username", txtUsernameAC.Text)
        Catch ex As Exception
            MsgBox(My.Resources.dlgSetupLogin_lng.Msg_ErrorServerRegistryUserName, MsgBoxStyle.Exclamation)
            Throw
        End Try

        strPWD = txtPasswordAC.Text
        Try
            ' The password passes through Encrypt with SecKey, and strPWD after the call is
            ' stored.
            Encrypt(strPWD, SecKey, 0, My.Resources.dlgSetupLogin_lng.EncryptionFailed)
            m_ServerReg.SetValue("PasswordAC", strPWD)
        Catch ex As Exception
            MsgBox(My.Resources.dlgSetupLogin_lng.Msg_ErrorServerRegistryUserPassword, MsgBoxStyle.Exclamation)
            Throw
        End Try


        Try
            If chkAutoStartBatchs.Checked Then
                ' Auto-start is written as an integer 1 or 0; the remaining values are written as
                ' text.
                m_ServerReg.SetValue("AutoStartBatchProcessing", 1)
            Else
                m_ServerReg.SetValue("AutoStartBatchProcessing", 0)
            End If
        Catch ex As Exception
            MsgBox(My.Resources.dlgSetupLogin_lng.Msg_ErrorServerRegistryAutoBatchStart, MsgBoxStyle.Exclamation)
            Throw
        End Try

        Try
            m_ServerReg.SetValue("BatchMode", CType(cboBatchMode.SelectedValue, Integer).ToString)
        Catch ex As Exception
            MsgBox(My.Resources.dlgSetupLogin_lng.Msg_ErrorServerRegistryBatchMode, MsgBoxStyle.Exclamation)
            Throw
        End Try

        Try
            ' Writes the working fields rather than the spinners; the ValueChanged handlers keep
            ' them in step after init.
            m_ServerReg.SetValue("MaxUsedCores", m_MaxUsedCores.ToString)
        Catch ex As Exception
            MsgBox(My.Resources.dlgSetupLogin_lng.Msg_ErrorServerRegistryMaxCPU, MsgBoxStyle.Exclamation)
            Throw
        End Try

        Try
            m_ServerReg.SetValue("MaxUsedMemory", m_MaxUsedMemory.ToString)
        Catch ex As Exception
            MsgBox(My.Resources.dlgSetupLogin_lng.Msg_ErrorServerRegistryMaxMemory, MsgBoxStyle.Exclamation)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Validates the credential boxes, then recomputes both change flags and writes the registry
    ''' only when something differs. Validation failures show a warning and re-enable OK.
    ''' </summary>
    Private Sub SaveSettings()

        If txtPasswordAC.Text <> txtConfirmPasswordAC.Text Then
            MessageBox.Show(String.Format(My.Resources.dlgSetupLogin_lng.Msg_PasswordsNotIdenticalAC, m_sCaptureAppTitle), OEM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            btnOK.Enabled = True
            Exit Sub
        End If

        ' A password needs a username; both empty is accepted.
        If Len(txtUsernameAC.Text) = 0 AndAlso Len(txtPasswordAC.Text) > 0 Then
            MessageBox.Show(String.Format(My.Resources.dlgSetupLogin_lng.Msg_UsernameCannotBeEmpty, m_sCaptureAppTitle), OEM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            btnOK.Enabled = True
            Exit Sub
        End If

        m_bServerSchedulerSettingsChanged = ServerSchedulerSettingsChanged()
        m_bKBLServiceSettingsChanged = KBLServiceSettingsChanged()
        If m_bServerSchedulerSettingsChanged Then
            m_bRestartServerScheduler = True
        End If
        If m_bKBLServiceSettingsChanged Then
            m_bRestartKBLService = True
        End If

        If m_bServerSchedulerSettingsChanged Or m_bKBLServiceSettingsChanged Then
            SaveSettingsInRegistry()
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string for a missing, empty or unreadable value. Read errors are shown but
    ''' not rethrown.
    ''' </summary>
    Friend Function ReadRegisterServer(ByVal ValueName As String) As String
        Dim Value As String
        Value = ""
        Try
            ' Assigning the Object to a String converts it, so a numeric registry value comes back
            ' as its text, e.g. 1 as "1".
            If Not m_ServerReg.GetValue(ValueName) Is Nothing And m_ServerReg.GetValue(ValueName) <> "" Then
                Value = m_ServerReg.GetValue(ValueName)
            End If
        Catch ex As Exception
            MsgBox(My.Resources.dlgSetupLogin_lng.Msg_ErrorServerRegistry, MsgBoxStyle.Exclamation)
        End Try
        Return Value
    End Function
End Class
