Option Explicit On

''' <summary>
''' Asks for the polling interval of the server in seconds.
''' </summary>
Friend Class dlgPolling
	Inherits Form

	''' <summary>
	''' Maximum is Integer.MaxValue so the CInt in Start cannot overflow, and the default Minimum of
	''' 0 is why Start clamps negative intervals.
	''' </summary>
	Friend nudInterval As New NumericUpDown
	Friend btnOK As New Button
	''' <summary>
	''' These two are kept from Start only for the Help button.
	''' </summary>
	Private m_IOEM As Galtarix.OEM.IOEM_Server
	Private m_OEMPrivateFolder As String

	Public Sub New()
		MyBase.New()
		Dim lblInterval As New Label
		Dim btnCancel As New Button
		Dim btnHelp As New Button
		lblInterval.SetBounds(12, 15, 180, 20)
		lblInterval.Text = "Polling interval (seconds):"
		nudInterval.SetBounds(195, 12, 90, 22)
		nudInterval.Maximum = Integer.MaxValue
		btnOK.SetBounds(12, 48, 85, 25)
		btnOK.Text = "OK"
		' Either button's DialogResult closes the modal dialog with that result.
		btnOK.DialogResult = DialogResult.OK
		btnCancel.SetBounds(106, 48, 85, 25)
		btnCancel.Text = "Cancel"
		btnCancel.DialogResult = DialogResult.Cancel
		btnHelp.SetBounds(200, 48, 85, 25)
		btnHelp.Text = "Help"
		AddHandler btnHelp.Click, AddressOf btnHelp_Click
		Controls.AddRange(New Control() {lblInterval, nudInterval, btnOK, btnCancel, btnHelp})
		AcceptButton = btnOK
		CancelButton = btnCancel
		ClientSize = New Size(297, 85)
		FormBorderStyle = FormBorderStyle.FixedDialog
		MaximizeBox = False
		MinimizeBox = False
		ShowInTaskbar = False
		StartPosition = FormStartPosition.CenterParent
	End Sub

	''' <summary>
	''' Shows the dialog on nInterval. Gives the interval entered, or nInterval when it is
	''' cancelled. Without bAllowEdit the interval is only shown.
	''' </summary>
	Public Function Start(ByVal nInterval As Integer, ByVal oIOEM As Galtarix.OEM.IOEM_Server, ByVal strPrivateFolder As String, ByVal bAllowEdit As Boolean) As Integer
		m_IOEM = oIOEM
		m_OEMPrivateFolder = strPrivateFolder
		Text = oIOEM.MsgBoxTitle
		' NumericUpDown throws on a value below Minimum. For example, -5 is shown as 0, while
		' Cancel still returns -5.
		nudInterval.Value = Math.Max(nInterval, 0)
		' When disabled, OK returns the shown value, which is nInterval clamped to 0 or more.
		nudInterval.Enabled = bAllowEdit
		If ShowDialog() <> DialogResult.OK Then
			Return nInterval
		End If
		Return CInt(nudInterval.Value)
	End Function

	Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs)
		' This relies on the title and folder stored by Start, which always runs before
		' ShowDialog.
		Galtarix.Shared.ShowHelp(0, 1, Reflection.Assembly.GetExecutingAssembly(), m_IOEM.MsgBoxTitle, m_OEMPrivateFolder)
	End Sub
End Class
