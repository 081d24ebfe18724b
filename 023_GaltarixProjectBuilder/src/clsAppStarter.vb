' Starts the desktop application: Main hooks assembly resolution, runs Launch, then forces a
' garbage collection and shows anything that escapes in a message box. Launch passes a chain of
' gates in order: culture setup, the OEM product DLL beside the executable, OEM resources loaded
' into the shared m_IOEM, registry licensing, license expiry and component licensing. It leaves at
' the first gate that fails. Only after all of them does it show a splash, publish the main form
' and registry roots to shared modules, pass on a command-line project file and run the message
' loop.
Imports System.Resources
Imports Galtarix.OEM
Imports Galtarix.Shared
Imports System.ComponentModel
Imports Galtarix.Locator.modInfo
Imports Galtarix.Recognizer.Main

Public Class clsAppStarter
    Private Shared m_oResMgr As ResourceManager = New ResourceManager("Galtarix.ProjectBuilder.clsAppStarter_lng", GetType(clsAppStarter).Module.Assembly)

    <STAThread()> _
    Public Shared Sub Main()
        Try
            ' Registered before Launch so that assemblies failing to load during startup already
            ' reach the handler below.
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CurrentDomain_AssemblyResolve

            Launch()
            ' Runs after the message loop has ended, so pending finalizers complete before Main
            ' returns.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Shared Function CurrentDomain_AssemblyResolve(ByVal sender As Object, _
                                                      ByVal args As ResolveEventArgs) As System.Reflection.Assembly

        ' Returning Nothing tells the runtime the assembly can't be supplied; for this name no
        ' message is shown.
        If args.Name.StartsWith("KSALicClnt.XmlSerializers") Then
            'this deprecated assembly seems to be Resolved correctly, but the system keeps looking for it
            'not found
            Return Nothing
        Else
            ' m_IOEM can still be Nothing if resolution is requested before Launch has loaded the
            ' OEM resources, hence the empty title fallback.
            System.Windows.Forms.MessageBox.Show(String.Format("Unresolved Assembly: {0}", args.Name), If(m_IOEM Is Nothing, "", m_IOEM.MsgBoxTitle))
            Return Nothing
        End If
    End Function

    Public Shared Sub Launch()
        Application.EnableVisualStyles()

        Try
            ' A culture failure is only reported; startup continues.
            InitializeCulture("SOFTWARE\Galtarix\Transformation\4.0")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Dim objCustomExceptionHandler As New CustomExceptionHandler

        AddHandler Application.ThreadException, AddressOf objCustomExceptionHandler.OnThreadException

        ' Load Station
        Dim sLocation As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        ' Folder of the running assembly, cut at the last backslash or slash, e.g. C:\App\PB.exe
        ' gives C:\App.
        Dim sPath As String = sLocation.Substring(0, sLocation.LastIndexOfAny("\/"))

        ' Load General OEM DLL
        If Not System.IO.File.Exists(sPath & "\Galtarix.OEM.Product.dll") Then
            System.Windows.Forms.MessageBox.Show(String.Format(m_oResMgr.GetString("ErrorGaltarixOEMProductDllMissing"), "Galtarix.OEM.Product", sPath), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim oOEMInfo As New Galtarix.OEM.OEMInfo

        Try
            ' m_IOEM is set here, and every later step, including licensing and message titles,
            ' reads it.
            m_IOEM = oOEMInfo.InitProjectBuilderResources(sPath)
        Catch e As Exception
            System.Windows.Forms.MessageBox.Show(m_oResMgr.GetString("ErrorStartingApplication") + vbCrLf + e.Message + vbCrLf + m_oResMgr.GetString("ErrorContactYourAdministrator"), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        'SDK licensing
        Dim regLic As New clsRegLic()

        regLic.Init(m_IOEM)
        If regLic.LoadLic(True) = False Then
            Exit Sub
        End If

        ' Each failing branch shows its own message and ends Launch without creating the main
        ' form.
        If m_IOEM Is Nothing Then
            MessageBox.Show(m_oResMgr.GetString("ErrorStartingApplicationOEM"), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf m_IOEM.License.IsExpired(False) = True Then
            MessageBox.Show(m_oResMgr.GetString("ErrorStartingApplicationLicenseIsExpired"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf InitComponent_Licensing() = False Then
            MessageBox.Show(m_oResMgr.GetString("ErrorStartingApplication"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            m_IOEM.ShowSplash(FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart & "." & FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart)
            ' Lets the splash paint before the main form is constructed.
            Application.DoEvents()

            pfrmMain = New frmMain
            Galtarix.Locator.modInfo.pApplicationWindow = pfrmMain
            REG_ROOT = "SOFTWARE\Galtarix\Transformation\4.0"
            HKLM_REG_KEY_LANGUAGES = "SOFTWARE\Galtarix\Transformation\4.0\Languages"
            REG_SEC_SETTINGS = "Settings"
            Galtarix.Shared.modMain.AppTitle = m_IOEM.MsgBoxTitle
            Galtarix.Recognizer.Main.RegSection = "SOFTWARE\Galtarix\Transformation\4.0\Recognizers"
            ' All quote characters are removed from the raw argument string, so a quoted path
            ' containing spaces becomes the project file name.
            Dim sTemp As String = Command()
            sTemp = Replace(sTemp, Chr(34), "")
            If Len(sTemp) > 0 Then
                pfrmMain.ProjectFilename = sTemp
            End If

            Try
                Application.Run(pfrmMain)
            Catch ex As Exception
                ' Errors raised while the application is already closing are not shown.
                If g_ClosingApplication = False Then

                    dlgErrorMessage.ShowErrorEx(ex, "", "", False)


                End If
            End Try

            pfrmMain = Nothing

            UninitializeCulture()
        End If
    End Sub
End Class
