' Starts the application and holds the server object that the rest of the program reads through
' m_IOEM. Main sets the culture, picks the folder that holds server resources, initializes the
' server, applies a license, shows the splash screen and then runs the main form. Once that form
' closes, it disposes the form and stops the PDF engine. ResumeStartUp is called later to hide the
' splash, and it only acts once Main has assigned m_IOEM.
Option Strict On
Option Explicit On
Module modMain
	''' <summary>
	''' Stays Nothing until InitServerResources succeeds, so callers must check it before use.
	''' </summary>
	Friend m_IOEM As Galtarix.OEM.IOEM_Server
	Friend Const ASSEMBLY_NAME As String = "MailroomSvr"
	Friend m_OEMPrivateFolder As String = ""


	<STAThread()> _
	Public Sub Main()
		Try
			Galtarix.Shared.Culture.InitializeCulture("SOFTWARE\Galtarix\Transformation\4.0")
		Catch ex As Exception
			' Do nothing
		End Try

		Dim exHandler As CustomExceptionHandler
		exHandler = New CustomExceptionHandler()
		AddHandler Application.ThreadException, AddressOf exHandler.OnThreadException

		Dim strLocation As String = System.Reflection.Assembly.GetExecutingAssembly().Location
		' Keeps everything before the last separator, so "C:\App\MailroomSvr.exe" gives "C:\App".
		Dim strFolder As String = strLocation.Substring(0, strLocation.LastIndexOf(IO.Path.DirectorySeparatorChar))

		Dim configFile As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
		' Without a config file the private folder stays empty, and the check below then tests
		' strFolder followed by a trailing backslash.
		If Not configFile Is Nothing AndAlso configFile.Length > 0 Then
			m_OEMPrivateFolder = Galtarix.Shared.FileFunctions.GetPrivateFolder(configFile)
		End If

		Dim m_IOEMInfo As New Galtarix.OEM.OEMInfo
		Dim m_CscPDFDocument As Galtarix.Cascade.Image.PDFDocument.CscPDFDocument = New Galtarix.Cascade.Image.PDFDocument.CscPDFDocumentClass
		'CR00051085, Deactivating the serial, as we are initializing it in coding.
		m_CscPDFDocument.IsEngineModeManual = True

		Dim Path As String
		' Resources load from the private subfolder when it exists, and otherwise from the
		' assembly's own folder.
		If System.IO.Directory.Exists(strFolder & "\" & m_OEMPrivateFolder) Then
			Path = (strFolder & "\" & m_OEMPrivateFolder)
		Else
			Path = (strFolder)
		End If
		Try
			m_IOEM = m_IOEMInfo.InitServerResources(Path)
		Catch ex As Exception
			MessageBox.Show(ex.Message, "")
			Return
		End Try

		' Startup ends quietly, with no message, when initialization returns no server object.
		If m_IOEM Is Nothing Then
			Return
		End If

		Dim licmgr As Galtarix.Licensing.clsLicenseProvider = New Galtarix.Licensing.clsLicenseProvider()
		Dim LicData As Galtarix.OEM.clsLicenceData50 = licmgr.GetLicDataAC(m_IOEM.MsgBoxTitle)
		If LicData Is Nothing Then
			'No license found
			MessageBox.Show("No Capture hardware key was found.")
			Return
		Else
			m_IOEM.License.SetLicense(LicData)
		End If

		' The splash shows the major and minor parts of the file version, so a file version of
		' 4.0.x.y shows "4.0".
		m_IOEM.ShowSplash(CType(FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).FileMajorPart, String) & "." & CType(FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).FileMinorPart, String))
		Application.DoEvents()

		Dim frmMain As frmMain = New frmMain
		' Application.Run blocks until the main form closes, so the cleanup below runs only at
		' shutdown.
		Application.Run(frmMain)
		If Not frmMain Is Nothing Then
			frmMain.Dispose()
			frmMain = Nothing
		End If

		Try
			' Any error while stopping the engine is dropped, so shutdown still reaches
			' GC.Collect.
			m_CscPDFDocument.StopPDFLibEngineGracefully()
		Catch ex As Exception
		End Try

		GC.Collect()
	End Sub

	Public Sub ResumeStartUp()
		If Not m_IOEM Is Nothing Then
			m_IOEM.HideSplash()
		End If
	End Sub

	Friend Class CustomExceptionHandler
		Public Sub OnThreadException(ByVal sender As Object, ByVal t As System.Threading.ThreadExceptionEventArgs)
		End Sub
	End Class
End Module
