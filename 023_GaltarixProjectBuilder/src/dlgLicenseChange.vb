' Shows the current license record next to a replacement record, lets the user edit the
' replacement's name and company, and refuses an OK close until the replacement passes its checks.
' Init must run before the dialog is shown. It stores the current record, fills in the
' replacement's name and company, loads dongle data through GetDongleInfo and draws both columns.
' Text-box edits go straight into m_RegLicNew, which callers read through RegLicDataNew after the
' dialog closes. The dongle button reloads dongle data into that same object and redraws only the
' new column.
Imports System.ComponentModel
Imports System.Management
Imports System.Resources
Imports System.Reflection
Imports Galtarix.[Shared]
Public Class dlgLicenseChange

	''' <summary>
	''' Help context id that InternalShowHelp passes to modHelp.ShowHelp, for both the Help button
	''' and F1.
	''' </summary>
	Private nCONTEXTID As Integer = 62
	Private m_MsgBoxTitle As String
	Private m_RegLicCur As clsRegLicData
	''' <summary>
	''' Created with the form so that Init and the text-box handlers can fill it in. RegLicDataNew
	''' returns this same instance.
	''' </summary>
	Private m_RegLicNew As New clsRegLicData
    Private m_ResMgr As New ResourceManager("Galtarix.ProjectBuilder.dlgLicenseChange_lng", Assembly.GetExecutingAssembly)

	Public Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

#Region "Init"

	Public Sub Init( _
			ByVal RegLicCur As clsRegLicData, _
			ByVal ShowInTaskbar As Boolean, _
			ByVal MsgBoxTitle As String)

		' RegLicCur must not be Nothing, because its LD member is read a few lines below.
		m_RegLicCur = RegLicCur
		Me.ShowInTaskbar = ShowInTaskbar
		m_MsgBoxTitle = MsgBoxTitle
		If ShowInTaskbar Then
			' The title gets the message-box title as a prefix only when the dialog has its own
			' taskbar entry.
			Text = MsgBoxTitle & " - " & Text
		End If

		' The name and company of a demo license are not carried over, so the user has to type new
		' ones. The Closing handler then rejects an empty name or company.
		If m_RegLicCur.LD.LicType = Galtarix.OEM.clsLicenceData50.eLicType.ltDemo Then
			m_RegLicNew.Name = ""
			m_RegLicNew.Company = ""
		Else
			m_RegLicNew.Name = m_RegLicCur.Name
			m_RegLicNew.Company = m_RegLicCur.Company
		End If
		' Dongle data is loaded after name and company are set, so ShowLicNew draws a fully filled
		' record.
		GetDongleInfo(m_RegLicNew)

		ShowLicCur()
		ShowLicNew()

	End Sub

	Private Sub ShowLicCur()

		lblNameCur.Text = m_RegLicCur.Name
		lblCompanyCur.Text = m_RegLicCur.Company
		If Len(m_RegLicCur.LD.DongleNumber) = 0 Then
			lblDongleCur.Text = m_ResMgr.GetString("NoDongleNumber")
		Else
			lblDongleCur.Text = m_RegLicCur.LD.DongleNumber
		End If
		' There are three expiry cases. An empty string shows the localized no-expiry text, the
		' exact string "2000-01-01" leaves the label blank, and any other value is shown as
		' ExpirationDate in the current culture's short date format.
		If Len(m_RegLicCur.LD.Expires) = 0 Then
			lblExpiresCur.Text = m_ResMgr.GetString("NoExpires")
		ElseIf m_RegLicCur.LD.Expires = "2000-01-01" Then
			lblExpiresCur.Text = ""
        Else
            lblExpiresCur.Text = m_RegLicCur.LD.ExpirationDate.ToShortDateString
		End If
		' A license type outside these four leaves the label's earlier text unchanged.
		Select Case m_RegLicCur.LD.LicType
            Case Galtarix.OEM.clsLicenceData50.eLicType.ltNone : lblEvalCur.Text = m_ResMgr.GetString("NoLicense")
            Case Galtarix.OEM.clsLicenceData50.eLicType.ltDemo : lblEvalCur.Text = m_ResMgr.GetString("DemoLicense")
            Case Galtarix.OEM.clsLicenceData50.eLicType.ltEval : lblEvalCur.Text = m_ResMgr.GetString("EvaluationLicense")
            Case Galtarix.OEM.clsLicenceData50.eLicType.ltPerm : lblEvalCur.Text = m_ResMgr.GetString("PermanentLicense")
		End Select
		If m_RegLicCur.Valid Then
			lblValidCur.Text = m_ResMgr.GetString("ValidLicense")
			lblValidCur.ForeColor = Color.Green
		Else
			lblValidCur.Text = m_ResMgr.GetString("InvalidOrExpiredLicense")
			lblValidCur.ForeColor = Color.Red
		End If

	End Sub

	''' <summary>
	''' Does the same as ShowLicCur, but writes name and company into the editable text boxes
	''' instead of labels.
	''' </summary>
	Private Sub ShowLicNew()

		txtNameNew.Text = m_RegLicNew.Name
		txtCompanyNew.Text = m_RegLicNew.Company
		If Len(m_RegLicNew.LD.DongleNumber) = 0 Then
			lblDongleNew.Text = m_ResMgr.GetString("NoDongleNumber")
		Else
			lblDongleNew.Text = m_RegLicNew.LD.DongleNumber
		End If
		If Len(m_RegLicNew.LD.Expires) = 0 Then
			lblExpiresNew.Text = m_ResMgr.GetString("NoExpires")
		ElseIf m_RegLicNew.LD.Expires = "2000-01-01" Then
			lblExpiresNew.Text = ""
        Else
            lblExpiresNew.Text = m_RegLicNew.LD.ExpirationDate.ToShortDateString
		End If
		Select Case m_RegLicNew.LD.LicType
            Case Galtarix.OEM.clsLicenceData50.eLicType.ltNone : lblEvalNew.Text = m_ResMgr.GetString("NoLicense")
            Case Galtarix.OEM.clsLicenceData50.eLicType.ltDemo : lblEvalNew.Text = m_ResMgr.GetString("DemoLicense")
            Case Galtarix.OEM.clsLicenceData50.eLicType.ltEval : lblEvalNew.Text = m_ResMgr.GetString("EvaluationLicense")
            Case Galtarix.OEM.clsLicenceData50.eLicType.ltPerm : lblEvalNew.Text = m_ResMgr.GetString("PermanentLicense")
		End Select
		If m_RegLicNew.Valid Then
			lblValidNew.Text = m_ResMgr.GetString("ValidLicense")
			lblValidNew.ForeColor = Color.Green
		Else
			lblValidNew.Text = m_ResMgr.GetString("InvalidOrExpiredLicense")
			lblValidNew.ForeColor = Color.Red
		End If

	End Sub

#End Region

	Public ReadOnly Property RegLicDataNew() As clsRegLicData
		Get
			Return m_RegLicNew
		End Get
	End Property

    Private Sub InternalShowHelp()

        modHelp.ShowHelp(0, nCONTEXTID, [Assembly].GetEntryAssembly, m_MsgBoxTitle, "")

    End Sub

	''' <summary>
	''' Queries WMI Win32_NetworkAdapterConfiguration and returns the MacAddress of the first
	''' adapter whose IPEnabled is true, or an empty string if there is none.
	''' </summary>
	Private Function GetMacAddress() As String

		Dim mc As New ManagementClass("Win32_NetworkAdapterConfiguration")
		Dim moc As ManagementObjectCollection = mc.GetInstances()
		Dim mo As ManagementObject
		For Each mo In moc
			If CBool(mo("IPEnabled")) = True Then
				Return CStr(mo("MacAddress"))
			End If
		Next
		Return ""

	End Function

	Private Sub txtNameNew_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNameNew.ValueChanged
		' Keeps m_RegLicNew matched to each edit, so the Closing checks and RegLicDataNew see the
		' current text.
		m_RegLicNew.Name = txtNameNew.Text
	End Sub

	Private Sub txtCompanyNew_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCompanyNew.ValueChanged
		m_RegLicNew.Company = txtCompanyNew.Text
	End Sub

	''' <summary>
	''' Only closes with DialogResult OK are checked. The first failing rule cancels the close, in
	''' this order: the new license must be valid (the message is picked by dongle kind, AC checked
	''' before SAL), then name not empty, then company not empty, then name different from company.
	''' For example, name "X" and company "X" give the NameEqualsCompany message, move focus to the
	''' company box and keep the dialog open.
	''' </summary>
	Private Sub dlgLicenseChange_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

		If DialogResult = DialogResult.OK Then
			If Not m_RegLicNew.Valid Then
				If m_RegLicNew.IsDongleAC Then
					MsgBox(m_ResMgr.GetString("NoValidLicToActivateAC"), MsgBoxStyle.OkOnly, m_MsgBoxTitle)
				Else
					If m_RegLicNew.IsDongleSAL Then
						MsgBox(m_ResMgr.GetString("NoValidLicToActivateSAL"), MsgBoxStyle.OkOnly, m_MsgBoxTitle)
					Else
						MsgBox(m_ResMgr.GetString("NoValidLicToActivate"), MsgBoxStyle.OkOnly, m_MsgBoxTitle)
					End If
				End If
				e.Cancel = True
			Else
				If (CType(Me.txtNameNew.Text, String).Length = 0) Then
					MsgBox(m_ResMgr.GetString("NameNeeded"), MsgBoxStyle.OkOnly, m_MsgBoxTitle)
					Me.txtNameNew.Focus()
					e.Cancel = True
				Else
					If (CType(Me.txtCompanyNew.Text, String).Length = 0) Then
						MsgBox(m_ResMgr.GetString("CompanyNeeded"), MsgBoxStyle.OkOnly, m_MsgBoxTitle)
						Me.txtCompanyNew.Focus()
						e.Cancel = True
					Else
						If (Me.txtNameNew.Text = Me.txtCompanyNew.Text) Then
							MsgBox(m_ResMgr.GetString("NameEqualsCompany"), MsgBoxStyle.OkOnly, m_MsgBoxTitle)
							Me.txtCompanyNew.Focus()
							e.Cancel = True
						End If
					End If
				End If
			End If
		End If

	End Sub

	Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
		InternalShowHelp()
	End Sub

	Private Sub dlgLicenseChange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		If e.KeyCode = Keys.F1 Then
			InternalShowHelp()
		End If
	End Sub

	Private Sub btnDongle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDongle.Click

		' Shows the wait cursor while the dongle is read again. The dialog then redraws only the
		' new-license column.
		Me.Cursor = Cursors.WaitCursor
		GetDongleInfo(m_RegLicNew)
		ShowLicNew()
		Me.Cursor = Cursors.Default

	End Sub

End Class
