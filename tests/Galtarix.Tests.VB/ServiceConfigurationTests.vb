Imports System.Windows.Forms
Imports Galtarix.Shared.modEncryption
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The settings dialog of the server services (013), behind its licence check: the tests set up what
''' ServiceConfiguration.modMain.Main hands the dialog (server key, branding, capture title) and create it directly.
''' </summary>
Public Class ServiceConfigurationTests
    Implements IDisposable

    ''' <summary>
    ''' The same key encrypts the seeded password and decrypts the password the dialog writes, so
    ''' both sides must use this value.
    ''' </summary>
    Private Const SecKey As String = "<ENCRYPTION_KEY>"

    ''' <summary>
    ''' Takes the service language back out: every extraction server that a later test creates would take it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Using Server = Registry.LocalMachine.CreateSubKey(ServerKey)
            ' False means no exception when the value is already absent; CreateSubKey also opens
            ' the key when it already exists.
            Server.DeleteValue("ServiceLanguage", False)
        End Using
    End Sub

    ''' <summary>
    ''' Seeds the settings of a configured server and opens the dialog on them.
    ''' </summary>
    Private Shared Function OpenDialog() As ServiceConfiguration.dlgSetupLogin
        Dim Password = "secret"
        ' Encrypt replaces Password by reference with its encrypted form, so the registry gets
        ' ciphertext, and the Load test expects the dialog to show "secret" again.
        Encrypt(Password, SecKey, 0, "")
        ' Language ids map to display names; the combo box is expected to show German for the
        ' seeded de-DE.
        Using Languages = Registry.LocalMachine.CreateSubKey("SOFTWARE\Galtarix\Transformation\4.0\Languages")
            Languages.SetValue("en-US", "English")
            Languages.SetValue("de-DE", "German")
        End Using
        For Each Service In {"Server Scheduler", "KBModule Service"}
            ' ObjectName under each service key is the account that the dialog shows for that
            ' service.
            Using Key = Registry.LocalMachine.CreateSubKey("SYSTEM\CurrentControlSet\Services\" & Service)
                Key.SetValue("ObjectName", Service & " account")
            End Using
        Next
        ' The key stays open in the module field, where the dialog reads and writes its settings.
        ServiceConfiguration.modMain.m_ServerReg = Registry.LocalMachine.CreateSubKey(ServerKey)
        With ServiceConfiguration.modMain.m_ServerReg
            .SetValue("Username", "scanner")
            .SetValue("PasswordAC", Password)
            .SetValue("ServiceLanguage", "de-DE")
            ' Numbers are stored as strings, except AutoStartBatchProcessing, which is an integer;
            ' the OK test expects the dialog to write them back with the same types.
            .SetValue("MaxUsedCores", "1")
            .SetValue("MaxUsedMemory", "300")
            .SetValue("AutoStartBatchProcessing", 1)
            .SetValue("BatchMode", "2")
        End With
        ServiceConfiguration.modMain.m_IOEM_PB = New Galtarix.OEM.Product.OEMProjectBuilderInfo
        ServiceConfiguration.modMain.m_sCaptureAppTitle = "Capture"
        Dim Dialog As New ServiceConfiguration.dlgSetupLogin
        ' Texts holds the message boxes raised while the dialog opens and activates; it must be
        ' empty for a correctly seeded server.
        Dim Texts = CloseMessageBoxes(Sub()
                                          Dialog.Show()
                                          ' Xvfb has no window manager to activate the dialog: the test raises Activated.
                                          GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Dialog, {EventArgs.Empty})
                                          Application.DoEvents()
                                      End Sub)
        Assert.Empty(Texts)
        Return Dialog
    End Function

    <Fact>
    Public Sub Load_ShowsTheStoredSettingsAndServiceAccounts()
        Using Dialog = OpenDialog()
            Assert.Equal("Galtarix Transformation - Service Configuration", Dialog.Text)
            ' The capture title set in OpenDialog followed by " logon".
            Assert.Equal("Capture logon", Dialog.gpbLogonAC.Text)
            Assert.Equal("scanner", Dialog.txtUsernameAC.Text)
            Assert.Equal("secret", Dialog.txtPasswordAC.Text)
            Assert.Equal("secret", Dialog.txtConfirmPasswordAC.Text)
            Assert.Equal("German", Dialog.cboLanguages.Text)
            ' The stored strings "1" and "300" appear as decimal spin values.
            Assert.Equal(1D, Dialog.dsbProcessorsUsed.Value)
            Assert.Equal(300D, Dialog.dsbMaxMemoryUsed.Value)
            Assert.True(Dialog.chkAutoStartBatchs.Checked)
            Assert.True(Dialog.cboBatchMode.Enabled)
            ' BatchMode "2" appears as the integer SelectedValue 2, and the combo box is enabled
            ' while auto start is set to 1.
            Assert.Equal(2, Dialog.cboBatchMode.SelectedValue)
            Assert.Equal("Server Scheduler account", Dialog.lblAccountSchedulerServiceName.Text)
            Assert.Equal("KBModule Service account", Dialog.lblAccountKBLearningServiceName.Text)
            ' Filling the controls from the registry does not count as a change, so Apply starts
            ' disabled.
            Assert.False(Dialog.btnApply.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub OK_WritesEverySettingWithTheEncryptedPasswordAndTellsToRestart()
        Using Dialog = OpenDialog()
            Dialog.txtUsernameAC.Text = "operator"
            Dialog.txtPasswordAC.Text = "n3w pass"
            Dialog.txtConfirmPasswordAC.Text = "n3w pass"
            ' Index 1 is English, so en-US is written; index 0 is the default entry used in the
            ' Cancel test.
            Dialog.cboLanguages.SelectedIndex = 1
            Dialog.dsbMaxMemoryUsed.Value = 512
            Dialog.chkAutoStartBatchs.Checked = False
            Dialog.cboBatchMode.SelectedValue = 1
            Dim Texts = CloseMessageBoxes(Sub() Dialog.btnOK.PerformClick())
            ' Exactly one message is expected, the restart notice naming both services, joined by
            ' vbNewLine.
            Assert.Equal({"The settings of the Server Scheduler and the KB Learning Service have changed." & vbNewLine & "Restart the services manually to use the new settings."}, Texts)

            Dim Server = Registry.LocalMachine.OpenSubKey(ServerKey)
            Assert.Equal("en-US", Server.GetValue("ServiceLanguage"))
            Assert.Equal("operator", Server.GetValue("Username"))
            ' AutoStartBatchProcessing comes back as an integer and BatchMode as a string, the
            ' types they were seeded with; the untouched core count keeps "1".
            Assert.Equal(0, Server.GetValue("AutoStartBatchProcessing"))
            Assert.Equal("1", Server.GetValue("BatchMode"))
            Assert.Equal("1", Server.GetValue("MaxUsedCores"))
            Assert.Equal("512", Server.GetValue("MaxUsedMemory"))
            Dim Password = CStr(Server.GetValue("PasswordAC"))
            Assert.NotEqual("n3w pass", Password)
            ' Decrypt replaces Password by reference with the plain text and returns True on
            ' success.
            Assert.True(Decrypt(Password, SecKey, ""))
            Assert.Equal("n3w pass", Password)
        End Using
    End Sub

    <Fact>
    Public Sub OK_PasswordsDiffer_WarnsAndWritesNothing()
        Using Dialog = OpenDialog()
            Dialog.txtUsernameAC.Text = "operator"
            Dialog.txtPasswordAC.Text = "one"
            Dialog.txtConfirmPasswordAC.Text = "two"
            Dim Texts = CloseMessageBoxes(Sub() Dialog.btnOK.PerformClick())
            Assert.Equal({"The Capture password and its confirmation are not identical."}, Texts)
            ' Username still reads "scanner", so the mismatch stops OK before any value is
            ' written.
            Assert.Equal("scanner", Registry.LocalMachine.OpenSubKey(ServerKey).GetValue("Username"))
        End Using
    End Sub

    <Fact>
    Public Sub ApplyThenRestart_SavesAndClearsThePendingRestart()
        Using Dialog = OpenDialog()
            Dialog.chkAutoStartBatchs.Checked = False
            Dialog.btnApply.PerformClick()
            ' Apply writes at once, without a message box, marks a restart as pending and disables
            ' itself until the next change.
            Assert.Equal(0, Registry.LocalMachine.OpenSubKey(ServerKey).GetValue("AutoStartBatchProcessing"))
            Assert.Equal("The settings of the Server Scheduler have changed.", Dialog.stbStatus.Text)
            Assert.True(Dialog.btnRestart.Enabled)
            Assert.False(Dialog.btnApply.Enabled)

            ' Mono's ServiceController reaches no service: ServiceUtil takes an unreachable service
            ' as one that needs no stop or start.
            Dim Texts = CloseMessageBoxes(Sub() Dialog.btnRestart.PerformClick())
            Assert.Empty(Texts)
            ' After the restart, nothing is pending any more: the status is back to Ready and
            ' Restart is disabled.
            Assert.Equal("Ready", Dialog.stbStatus.Text)
            Assert.False(Dialog.btnRestart.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Help_OpensTheServerHelpFile()
        Using Dialog = OpenDialog()
            Dim Texts = CloseMessageBoxes(Sub() Dialog.btnHelp.PerformClick())
            ' Exactly one message is expected, and its end names the server help file as not
            ' found.
            Assert.Single(Texts)
            Assert.EndsWith("MailroomSvr.chm was not found.", Texts(0))
        End Using
    End Sub

    <Fact>
    Public Sub Cancel_AsksOnlyWhenSomethingIsUnsaved()
        Using Dialog = OpenDialog()
            Dialog.txtUsernameAC.Text = "operator"
            ' The timer answers the question with Cancel: the dialog stays open.
            Dim Texts = CloseMessageBoxes(Sub() Dialog.btnCancel.PerformClick())
            Assert.Equal({"The changes are not saved. Close without saving them?"}, Texts)
            ' The question was answered with Cancel, so the dialog stays visible and the registry
            ' still holds the seeded user name.
            Assert.True(Dialog.Visible)
            Assert.Equal("scanner", Registry.LocalMachine.OpenSubKey(ServerKey).GetValue("Username"))

            ' Once the name is put back and the default language is applied, nothing is pending,
            ' so Cancel must close without a question.
            Dialog.txtUsernameAC.Text = "scanner"
            ' The default language, once applied, is stored as an empty id and is no unsaved change.
            Dialog.cboLanguages.SelectedIndex = 0
            Dialog.btnApply.PerformClick()
            Texts = CloseMessageBoxes(Sub() Dialog.btnCancel.PerformClick())
            Assert.Empty(Texts)
            ' Closing may either dispose the dialog or only hide it; both pass.
            Assert.True(Dialog.IsDisposed OrElse Not Dialog.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Main_WithoutProductName_StopsWithItsMessage()
        Dim Product = Registry.LocalMachine.CreateSubKey("SOFTWARE\Galtarix\Transformation")
        ' The existing value, if any, is kept and restored in Finally, so later tests see the
        ' product as installed.
        Dim Saved = Product.GetValue("ProductName")
        Product.DeleteValue("ProductName", False)
        Try
            Dim Texts = CloseMessageBoxes(Sub() ServiceConfiguration.modMain.Main())
            Assert.Equal({"The product name is missing in the registry. The product is not installed correctly."}, Texts)
            ' Main is expected to stop before it writes TestAccessRights under the server key.
            Assert.Null(Registry.LocalMachine.OpenSubKey(ServerKey).GetValue("TestAccessRights"))
        Finally
            ' The value is restored only if one existed; otherwise the key stays without it.
            If Saved IsNot Nothing Then Product.SetValue("ProductName", Saved)
        End Try
    End Sub
End Class
