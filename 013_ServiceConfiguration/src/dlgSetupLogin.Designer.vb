Imports Microsoft.Win32
Imports System.Collections.Generic

Partial Class dlgSetupLogin
    Inherits System.Windows.Forms.Form

    #Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents btnOK As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgSetupLogin))
        Me.btnOK = New System.Windows.Forms.Button
        Me.chkAutoStartBatchs = New System.Windows.Forms.CheckBox
        Me.gpbServerScheduler = New System.Windows.Forms.GroupBox
        Me.cboBatchMode = New System.Windows.Forms.ComboBox
        Me.lblBatchMode = New System.Windows.Forms.Label
        Me.lblPhyMemoryAvailable = New System.Windows.Forms.Label
        Me.tbPhysicalMemoryAvailable = New System.Windows.Forms.TextBox
        Me.dsbProcessorsUsed = New System.Windows.Forms.NumericUpDown
        Me.lblNumProcAvailable = New System.Windows.Forms.Label
        Me.dsbMaxMemoryUsed = New System.Windows.Forms.NumericUpDown
        Me.lblMaxMemoryUsed = New System.Windows.Forms.Label
        Me.tbNumberProcessorsAvailable = New System.Windows.Forms.TextBox
        Me.lblNumOfProcessors = New System.Windows.Forms.Label
        Me.cboLanguages = New System.Windows.Forms.ComboBox
        Me.lblLanguages = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.gpbLogonAC = New System.Windows.Forms.GroupBox
        Me.txtConfirmPasswordAC = New System.Windows.Forms.TextBox
        Me.lblConfirmPasswordAC = New System.Windows.Forms.Label
        Me.txtPasswordAC = New System.Windows.Forms.TextBox
        Me.txtUsernameAC = New System.Windows.Forms.TextBox
        Me.lblPasswordAC = New System.Windows.Forms.Label
        Me.lblUsernameAC = New System.Windows.Forms.Label
        Me.lblAccountSchedulerService = New System.Windows.Forms.Label
        Me.gpbLanguage = New System.Windows.Forms.GroupBox
        Me.btnHelp = New System.Windows.Forms.Button
        Me.btnRestart = New System.Windows.Forms.Button
        Me.btnApply = New System.Windows.Forms.Button
        Me.btnServices = New System.Windows.Forms.Button
        Me.stbStatus = New System.Windows.Forms.StatusBar
        Me.gpbLogon = New System.Windows.Forms.GroupBox
        Me.lblAccountKBLearningServiceName = New System.Windows.Forms.Label
        Me.lblAccountKBLearningService = New System.Windows.Forms.Label
        Me.lblAccountSchedulerServiceName = New System.Windows.Forms.Label
        Me.gpbServerScheduler.SuspendLayout()
        CType(Me.dsbProcessorsUsed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsbMaxMemoryUsed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbLogonAC.SuspendLayout()
        Me.gpbLanguage.SuspendLayout()
        Me.gpbLogon.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.AccessibleDescription = Nothing
        Me.btnOK.AccessibleName = Nothing
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.BackgroundImage = Nothing
        Me.btnOK.Font = Nothing
        Me.btnOK.Name = "btnOK"
        '
        'chkAutoStartBatchs
        '
        Me.chkAutoStartBatchs.AccessibleDescription = Nothing
        Me.chkAutoStartBatchs.AccessibleName = Nothing
        resources.ApplyResources(Me.chkAutoStartBatchs, "chkAutoStartBatchs")
        Me.chkAutoStartBatchs.BackgroundImage = Nothing
        Me.chkAutoStartBatchs.Font = Nothing
        Me.chkAutoStartBatchs.Name = "chkAutoStartBatchs"
        Me.chkAutoStartBatchs.UseVisualStyleBackColor = True
        '
        'gpbServerScheduler
        '
        Me.gpbServerScheduler.AccessibleDescription = Nothing
        Me.gpbServerScheduler.AccessibleName = Nothing
        resources.ApplyResources(Me.gpbServerScheduler, "gpbServerScheduler")
        Me.gpbServerScheduler.BackgroundImage = Nothing
        Me.gpbServerScheduler.Controls.Add(Me.cboBatchMode)
        Me.gpbServerScheduler.Controls.Add(Me.lblBatchMode)
        Me.gpbServerScheduler.Controls.Add(Me.chkAutoStartBatchs)
        Me.gpbServerScheduler.Controls.Add(Me.lblPhyMemoryAvailable)
        Me.gpbServerScheduler.Controls.Add(Me.tbPhysicalMemoryAvailable)
        Me.gpbServerScheduler.Controls.Add(Me.dsbProcessorsUsed)
        Me.gpbServerScheduler.Controls.Add(Me.lblNumProcAvailable)
        Me.gpbServerScheduler.Controls.Add(Me.dsbMaxMemoryUsed)
        Me.gpbServerScheduler.Controls.Add(Me.lblMaxMemoryUsed)
        Me.gpbServerScheduler.Controls.Add(Me.tbNumberProcessorsAvailable)
        Me.gpbServerScheduler.Controls.Add(Me.lblNumOfProcessors)
        Me.gpbServerScheduler.Font = Nothing
        Me.gpbServerScheduler.Name = "gpbServerScheduler"
        Me.gpbServerScheduler.TabStop = False
        '
        'cboBatchMode
        '
        Me.cboBatchMode.AccessibleDescription = Nothing
        Me.cboBatchMode.AccessibleName = Nothing
        resources.ApplyResources(Me.cboBatchMode, "cboBatchMode")
        Me.cboBatchMode.BackgroundImage = Nothing
        Me.cboBatchMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBatchMode.Font = Nothing
        Me.cboBatchMode.FormattingEnabled = True
        Me.cboBatchMode.Name = "cboBatchMode"
        '
        'lblBatchMode
        '
        Me.lblBatchMode.AccessibleDescription = Nothing
        Me.lblBatchMode.AccessibleName = Nothing
        resources.ApplyResources(Me.lblBatchMode, "lblBatchMode")
        Me.lblBatchMode.Font = Nothing
        Me.lblBatchMode.Name = "lblBatchMode"
        '
        'lblPhyMemoryAvailable
        '
        Me.lblPhyMemoryAvailable.AccessibleDescription = Nothing
        Me.lblPhyMemoryAvailable.AccessibleName = Nothing
        resources.ApplyResources(Me.lblPhyMemoryAvailable, "lblPhyMemoryAvailable")
        Me.lblPhyMemoryAvailable.Font = Nothing
        Me.lblPhyMemoryAvailable.Name = "lblPhyMemoryAvailable"
        '
        'tbPhysicalMemoryAvailable
        '
        Me.tbPhysicalMemoryAvailable.AccessibleDescription = Nothing
        Me.tbPhysicalMemoryAvailable.AccessibleName = Nothing
        resources.ApplyResources(Me.tbPhysicalMemoryAvailable, "tbPhysicalMemoryAvailable")
        Me.tbPhysicalMemoryAvailable.BackgroundImage = Nothing
        Me.tbPhysicalMemoryAvailable.Font = Nothing
        Me.tbPhysicalMemoryAvailable.HideSelection = False
        Me.tbPhysicalMemoryAvailable.Name = "tbPhysicalMemoryAvailable"
        Me.tbPhysicalMemoryAvailable.ReadOnly = True
        '
        'dsbProcessorsUsed
        '
        Me.dsbProcessorsUsed.AccessibleDescription = Nothing
        Me.dsbProcessorsUsed.AccessibleName = Nothing
        resources.ApplyResources(Me.dsbProcessorsUsed, "dsbProcessorsUsed")
        Me.dsbProcessorsUsed.Font = Nothing
        Me.dsbProcessorsUsed.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.dsbProcessorsUsed.Name = "dsbProcessorsUsed"
        Me.dsbProcessorsUsed.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblNumProcAvailable
        '
        Me.lblNumProcAvailable.AccessibleDescription = Nothing
        Me.lblNumProcAvailable.AccessibleName = Nothing
        resources.ApplyResources(Me.lblNumProcAvailable, "lblNumProcAvailable")
        Me.lblNumProcAvailable.Font = Nothing
        Me.lblNumProcAvailable.Name = "lblNumProcAvailable"
        '
        'dsbMaxMemoryUsed
        '
        Me.dsbMaxMemoryUsed.AccessibleDescription = Nothing
        Me.dsbMaxMemoryUsed.AccessibleName = Nothing
        resources.ApplyResources(Me.dsbMaxMemoryUsed, "dsbMaxMemoryUsed")
        Me.dsbMaxMemoryUsed.Font = Nothing
        Me.dsbMaxMemoryUsed.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.dsbMaxMemoryUsed.Name = "dsbMaxMemoryUsed"
        Me.dsbMaxMemoryUsed.Value = New Decimal(New Integer() {200, 0, 0, 0})
        '
        'lblMaxMemoryUsed
        '
        Me.lblMaxMemoryUsed.AccessibleDescription = Nothing
        Me.lblMaxMemoryUsed.AccessibleName = Nothing
        resources.ApplyResources(Me.lblMaxMemoryUsed, "lblMaxMemoryUsed")
        Me.lblMaxMemoryUsed.Font = Nothing
        Me.lblMaxMemoryUsed.Name = "lblMaxMemoryUsed"
        '
        'tbNumberProcessorsAvailable
        '
        Me.tbNumberProcessorsAvailable.AccessibleDescription = Nothing
        Me.tbNumberProcessorsAvailable.AccessibleName = Nothing
        resources.ApplyResources(Me.tbNumberProcessorsAvailable, "tbNumberProcessorsAvailable")
        Me.tbNumberProcessorsAvailable.BackgroundImage = Nothing
        Me.tbNumberProcessorsAvailable.Font = Nothing
        Me.tbNumberProcessorsAvailable.HideSelection = False
        Me.tbNumberProcessorsAvailable.Name = "tbNumberProcessorsAvailable"
        Me.tbNumberProcessorsAvailable.ReadOnly = True
        '
        'lblNumOfProcessors
        '
        Me.lblNumOfProcessors.AccessibleDescription = Nothing
        Me.lblNumOfProcessors.AccessibleName = Nothing
        resources.ApplyResources(Me.lblNumOfProcessors, "lblNumOfProcessors")
        Me.lblNumOfProcessors.Font = Nothing
        Me.lblNumOfProcessors.Name = "lblNumOfProcessors"
        '
        'cboLanguages
        '
        Me.cboLanguages.AccessibleDescription = Nothing
        Me.cboLanguages.AccessibleName = Nothing
        resources.ApplyResources(Me.cboLanguages, "cboLanguages")
        Me.cboLanguages.BackgroundImage = Nothing
        Me.cboLanguages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLanguages.Font = Nothing
        Me.cboLanguages.Name = "cboLanguages"
        '
        'lblLanguages
        '
        Me.lblLanguages.AccessibleDescription = Nothing
        Me.lblLanguages.AccessibleName = Nothing
        resources.ApplyResources(Me.lblLanguages, "lblLanguages")
        Me.lblLanguages.Font = Nothing
        Me.lblLanguages.Name = "lblLanguages"
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleDescription = Nothing
        Me.btnCancel.AccessibleName = Nothing
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackgroundImage = Nothing
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = Nothing
        Me.btnCancel.Name = "btnCancel"
        '
        'gpbLogonAC
        '
        Me.gpbLogonAC.AccessibleDescription = Nothing
        Me.gpbLogonAC.AccessibleName = Nothing
        resources.ApplyResources(Me.gpbLogonAC, "gpbLogonAC")
        Me.gpbLogonAC.BackgroundImage = Nothing
        Me.gpbLogonAC.Controls.Add(Me.txtConfirmPasswordAC)
        Me.gpbLogonAC.Controls.Add(Me.lblConfirmPasswordAC)
        Me.gpbLogonAC.Controls.Add(Me.txtPasswordAC)
        Me.gpbLogonAC.Controls.Add(Me.txtUsernameAC)
        Me.gpbLogonAC.Controls.Add(Me.lblPasswordAC)
        Me.gpbLogonAC.Controls.Add(Me.lblUsernameAC)
        Me.gpbLogonAC.Font = Nothing
        Me.gpbLogonAC.Name = "gpbLogonAC"
        Me.gpbLogonAC.TabStop = False
        '
        'txtConfirmPasswordAC
        '
        Me.txtConfirmPasswordAC.AccessibleDescription = Nothing
        Me.txtConfirmPasswordAC.AccessibleName = Nothing
        resources.ApplyResources(Me.txtConfirmPasswordAC, "txtConfirmPasswordAC")
        Me.txtConfirmPasswordAC.BackgroundImage = Nothing
        Me.txtConfirmPasswordAC.Font = Nothing
        Me.txtConfirmPasswordAC.Name = "txtConfirmPasswordAC"
        '
        'lblConfirmPasswordAC
        '
        Me.lblConfirmPasswordAC.AccessibleDescription = Nothing
        Me.lblConfirmPasswordAC.AccessibleName = Nothing
        resources.ApplyResources(Me.lblConfirmPasswordAC, "lblConfirmPasswordAC")
        Me.lblConfirmPasswordAC.Font = Nothing
        Me.lblConfirmPasswordAC.Name = "lblConfirmPasswordAC"
        '
        'txtPasswordAC
        '
        Me.txtPasswordAC.AccessibleDescription = Nothing
        Me.txtPasswordAC.AccessibleName = Nothing
        resources.ApplyResources(Me.txtPasswordAC, "txtPasswordAC")
        Me.txtPasswordAC.BackgroundImage = Nothing
        Me.txtPasswordAC.Font = Nothing
        Me.txtPasswordAC.Name = "txtPasswordAC"
        '
        'txtUsernameAC
        '
        Me.txtUsernameAC.AccessibleDescription = Nothing
        Me.txtUsernameAC.AccessibleName = Nothing
        resources.ApplyResources(Me.txtUsernameAC, "txtUsernameAC")
        Me.txtUsernameAC.BackgroundImage = Nothing
        Me.txtUsernameAC.Font = Nothing
        Me.txtUsernameAC.Name = "txtUsernameAC"
        '
        'lblPasswordAC
        '
        Me.lblPasswordAC.AccessibleDescription = Nothing
        Me.lblPasswordAC.AccessibleName = Nothing
        resources.ApplyResources(Me.lblPasswordAC, "lblPasswordAC")
        Me.lblPasswordAC.Font = Nothing
        Me.lblPasswordAC.Name = "lblPasswordAC"
        '
        'lblUsernameAC
        '
        Me.lblUsernameAC.AccessibleDescription = Nothing
        Me.lblUsernameAC.AccessibleName = Nothing
        resources.ApplyResources(Me.lblUsernameAC, "lblUsernameAC")
        Me.lblUsernameAC.Font = Nothing
        Me.lblUsernameAC.Name = "lblUsernameAC"
        '
        'lblAccountSchedulerService
        '
        Me.lblAccountSchedulerService.AccessibleDescription = Nothing
        Me.lblAccountSchedulerService.AccessibleName = Nothing
        resources.ApplyResources(Me.lblAccountSchedulerService, "lblAccountSchedulerService")
        Me.lblAccountSchedulerService.Font = Nothing
        Me.lblAccountSchedulerService.Name = "lblAccountSchedulerService"
        '
        'gpbLanguage
        '
        Me.gpbLanguage.AccessibleDescription = Nothing
        Me.gpbLanguage.AccessibleName = Nothing
        resources.ApplyResources(Me.gpbLanguage, "gpbLanguage")
        Me.gpbLanguage.BackgroundImage = Nothing
        Me.gpbLanguage.Controls.Add(Me.cboLanguages)
        Me.gpbLanguage.Controls.Add(Me.lblLanguages)
        Me.gpbLanguage.Font = Nothing
        Me.gpbLanguage.Name = "gpbLanguage"
        Me.gpbLanguage.TabStop = False
        '
        'btnHelp
        '
        Me.btnHelp.AccessibleDescription = Nothing
        Me.btnHelp.AccessibleName = Nothing
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.BackgroundImage = Nothing
        Me.btnHelp.Font = Nothing
        Me.btnHelp.Image = Global.ServiceConfiguration.My.Resources.Resources.Help_16_256
        Me.btnHelp.Name = "btnHelp"
        '
        'btnRestart
        '
        Me.btnRestart.AccessibleDescription = Nothing
        Me.btnRestart.AccessibleName = Nothing
        resources.ApplyResources(Me.btnRestart, "btnRestart")
        Me.btnRestart.BackgroundImage = Nothing
        Me.btnRestart.Font = Nothing
        Me.btnRestart.Name = "btnRestart"
        '
        'btnApply
        '
        Me.btnApply.AccessibleDescription = Nothing
        Me.btnApply.AccessibleName = Nothing
        resources.ApplyResources(Me.btnApply, "btnApply")
        Me.btnApply.BackgroundImage = Nothing
        Me.btnApply.Font = Nothing
        Me.btnApply.Name = "btnApply"
        '
        'btnServices
        '
        Me.btnServices.AccessibleDescription = Nothing
        Me.btnServices.AccessibleName = Nothing
        resources.ApplyResources(Me.btnServices, "btnServices")
        Me.btnServices.BackgroundImage = Nothing
        Me.btnServices.Font = Nothing
        Me.btnServices.Name = "btnServices"
        '
        'stbStatus
        '
        Me.stbStatus.AccessibleDescription = Nothing
        Me.stbStatus.AccessibleName = Nothing
        resources.ApplyResources(Me.stbStatus, "stbStatus")
        Me.stbStatus.BackgroundImage = Nothing
        Me.stbStatus.Font = Nothing
        Me.stbStatus.Name = "stbStatus"
        '
        'gpbLogon
        '
        Me.gpbLogon.AccessibleDescription = Nothing
        Me.gpbLogon.AccessibleName = Nothing
        resources.ApplyResources(Me.gpbLogon, "gpbLogon")
        Me.gpbLogon.BackgroundImage = Nothing
        Me.gpbLogon.Controls.Add(Me.lblAccountKBLearningServiceName)
        Me.gpbLogon.Controls.Add(Me.lblAccountKBLearningService)
        Me.gpbLogon.Controls.Add(Me.lblAccountSchedulerServiceName)
        Me.gpbLogon.Controls.Add(Me.lblAccountSchedulerService)
        Me.gpbLogon.Controls.Add(Me.btnServices)
        Me.gpbLogon.Font = Nothing
        Me.gpbLogon.Name = "gpbLogon"
        Me.gpbLogon.TabStop = False
        '
        'lblAccountKBLearningServiceName
        '
        Me.lblAccountKBLearningServiceName.AccessibleDescription = Nothing
        Me.lblAccountKBLearningServiceName.AccessibleName = Nothing
        resources.ApplyResources(Me.lblAccountKBLearningServiceName, "lblAccountKBLearningServiceName")
        Me.lblAccountKBLearningServiceName.Font = Nothing
        Me.lblAccountKBLearningServiceName.Name = "lblAccountKBLearningServiceName"
        '
        'lblAccountKBLearningService
        '
        Me.lblAccountKBLearningService.AccessibleDescription = Nothing
        Me.lblAccountKBLearningService.AccessibleName = Nothing
        resources.ApplyResources(Me.lblAccountKBLearningService, "lblAccountKBLearningService")
        Me.lblAccountKBLearningService.Font = Nothing
        Me.lblAccountKBLearningService.Name = "lblAccountKBLearningService"
        '
        'lblAccountSchedulerServiceName
        '
        Me.lblAccountSchedulerServiceName.AccessibleDescription = Nothing
        Me.lblAccountSchedulerServiceName.AccessibleName = Nothing
        resources.ApplyResources(Me.lblAccountSchedulerServiceName, "lblAccountSchedulerServiceName")
        Me.lblAccountSchedulerServiceName.Font = Nothing
        Me.lblAccountSchedulerServiceName.Name = "lblAccountSchedulerServiceName"
        '
        'dlgSetupLogin
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.gpbLogon)
        Me.Controls.Add(Me.stbStatus)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.btnRestart)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.gpbLanguage)
        Me.Controls.Add(Me.gpbServerScheduler)
        Me.Controls.Add(Me.gpbLogonAC)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnOK)
        Me.Font = Nothing
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSetupLogin"
        Me.gpbServerScheduler.ResumeLayout(False)
        Me.gpbServerScheduler.PerformLayout()
        CType(Me.dsbProcessorsUsed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsbMaxMemoryUsed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbLogonAC.ResumeLayout(False)
        Me.gpbLogonAC.PerformLayout()
        Me.gpbLanguage.ResumeLayout(False)
        Me.gpbLogon.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents gpbLogonAC As System.Windows.Forms.GroupBox
    Friend WithEvents txtPasswordAC As System.Windows.Forms.TextBox
    Friend WithEvents txtUsernameAC As System.Windows.Forms.TextBox
    Friend WithEvents lblPasswordAC As System.Windows.Forms.Label
    Friend WithEvents lblUsernameAC As System.Windows.Forms.Label
    Friend WithEvents txtConfirmPasswordAC As System.Windows.Forms.TextBox
    Friend WithEvents lblConfirmPasswordAC As System.Windows.Forms.Label
    Friend WithEvents cboLanguages As System.Windows.Forms.ComboBox
    Friend WithEvents lblLanguages As System.Windows.Forms.Label
    Friend WithEvents gpbLanguage As System.Windows.Forms.GroupBox
    Friend WithEvents dsbMaxMemoryUsed As System.Windows.Forms.NumericUpDown
    Friend WithEvents tbPhysicalMemoryAvailable As System.Windows.Forms.TextBox
    Friend WithEvents tbNumberProcessorsAvailable As System.Windows.Forms.TextBox
    Friend WithEvents dsbProcessorsUsed As System.Windows.Forms.NumericUpDown
    Friend WithEvents gpbServerScheduler As System.Windows.Forms.GroupBox
    Friend WithEvents lblPhyMemoryAvailable As System.Windows.Forms.Label
    Friend WithEvents lblNumProcAvailable As System.Windows.Forms.Label
    Friend WithEvents lblMaxMemoryUsed As System.Windows.Forms.Label
    Friend WithEvents lblNumOfProcessors As System.Windows.Forms.Label
    Friend WithEvents chkAutoStartBatchs As System.Windows.Forms.CheckBox
    Friend WithEvents btnRestart As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents btnServices As System.Windows.Forms.Button
    Friend WithEvents stbStatus As System.Windows.Forms.StatusBar
    Friend WithEvents lblAccountSchedulerService As System.Windows.Forms.Label
    Friend WithEvents gpbLogon As System.Windows.Forms.GroupBox
    Friend WithEvents lblAccountKBLearningService As System.Windows.Forms.Label
    Friend WithEvents lblAccountKBLearningServiceName As System.Windows.Forms.Label
    Friend WithEvents lblAccountSchedulerServiceName As System.Windows.Forms.Label
    Friend WithEvents cboBatchMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblBatchMode As System.Windows.Forms.Label
#End Region

End Class
