' Reads installation settings from the local-machine registry, trying the native key first and the
' Wow6432Node key second, and works out the installed version once per process. The shared
' constructor starts from the registry CurrentVersion and raises it to the highest version found
' among four DLLs under ExePath. The CaptureVersion enum and the OrGreater flags compare against
' that cached value, except KC8SP4OrGreater, which checks for a class-root key. AEXFile parses a
' module file of key=value lines, up to its first blank line, into private fields.
Option Strict On
Option Explicit On

Imports Galtarix.AC7.BatchDef.RV
Imports System.IO
Imports Microsoft.Win32

Public Class AscentInfo

    ''' <summary>
    ''' Every registry property below opens these two keys in this order. The second is tried only
    ''' when the first is absent.
    ''' </summary>
    Public Const HKLM_REG_ROOT_ASCENT = "SOFTWARE\Galtarix Image Products\Ascent Capture\3.0"
    Public Const HKLM_REG_ROOT_ASCENT_X64 = "SOFTWARE\Wow6432Node\Galtarix Image Products\Ascent Capture\3.0"
    ''' <summary>
    ''' Highest version seen. It is set once by the shared constructor and read by every version
    ''' property.
    ''' </summary>
    Private Shared _captureVersion As Version

    ''' <summary>
    ''' Runs once, before the first use of any shared member. The final version is the maximum of
    ''' the registry CurrentVersion and whatever each DLL found below yields.
    ''' </summary>
    Shared Sub New()
        _captureVersion = New Version(CurrentVersion)

        Dim files As String() = {
            "acui",
            "kacui30",
            "kdolib",
            "dblite"
        }

        ' A DLL missing from ExePath is skipped, and contributes nothing.
        For Each fileName In files
            Dim filePath = Path.Combine(ExePath, fileName & ".dll")
            If File.Exists(filePath) Then

                Dim info = FileVersionInfo.GetVersionInfo(filePath)
                Dim parts = info.ProductVersion.Split(".".ToCharArray())
                Dim assemblyVersion = New Version(0, 0)

                ' A six-part ProductVersion keeps its first four parts. Example: "10.1.0.2.0.7"
                ' becomes 10.1.0.2.
                If parts.Length = 6 Then
                    assemblyVersion = New Version(CInt(parts(0)), CInt(parts(1)), CInt(parts(2)), CInt(parts(3)))
                ElseIf parts.Length > 2 AndAlso info.FileMajorPart = 9 AndAlso info.FileMinorPart = 0 Then
                    ' The higher threshold is tested first. Example: a build value of 1300 meets
                    ' both thresholds and yields 9.0.2, while 1200 yields 9.0.1.
                    If CheckBuildNumber(info, 1237) Then
                        assemblyVersion = New Version(9, 0, 2)
                    ElseIf CheckBuildNumber(info, 1127) Then
                        assemblyVersion = New Version(9, 0, 1)
                    End If
                End If

                ' Keeps the maximum, so a file that yields 0.0 never lowers the value.
                If assemblyVersion > _captureVersion Then
                    _captureVersion = assemblyVersion
                End If

            End If

        Next

    End Sub


    ''' <summary>
    ''' The build value is FilePrivatePart when the file's OriginalFilename is dblite.dll, ignoring
    ''' case, and FileBuildPart otherwise. It is true when that value is at least buildNumber.
    ''' </summary>
    Private Shared Function CheckBuildNumber(versionInfo As FileVersionInfo, buildNumber As Integer) As Boolean
        Dim currentVersion As Integer
        If String.Compare("dblite.dll", versionInfo.OriginalFilename, StringComparison.OrdinalIgnoreCase) = 0 Then
            currentVersion = versionInfo.FilePrivatePart
        Else
            currentVersion = versionInfo.FileBuildPart
        End If

        Return currentVersion >= buildNumber
    End Function

    ''' <summary>
    ''' Like the other registry properties, this returns "" when the key exists but lacks the value,
    ''' and Nothing when neither key exists. The Finally block closes whichever key was opened last.
    ''' </summary>
    Public Shared ReadOnly Property StationID() As String
        Get
            Dim oReg As RegistryKey
            oReg = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT, False)
            Try
                If oReg IsNot Nothing Then
                    Return CStr(oReg.GetValue("StationID", ""))
                Else
                    oReg = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT_X64, False)
                    If oReg IsNot Nothing Then
                        Return CStr(oReg.GetValue("StationID", ""))
                    Else
                        Return Nothing
                    End If
                End If
            Finally
                If oReg IsNot Nothing Then
                    oReg.Close()
                    oReg = Nothing
                End If
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Raw version string. The shared constructor parses it into the starting value of
    ''' _captureVersion.
    ''' </summary>
    Public Shared ReadOnly Property CurrentVersion() As String
        Get
            Dim oReg As RegistryKey
            oReg = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT, False)
            Try
                If oReg IsNot Nothing Then
                    Return CStr(oReg.GetValue("CurrentVersion", ""))
                Else
                    oReg = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT_X64, False)
                    If oReg IsNot Nothing Then
                        Return CStr(oReg.GetValue("CurrentVersion", ""))
                    Else
                        Return Nothing
                    End If
                End If
            Finally
                If oReg IsNot Nothing Then
                    oReg.Close()
                    oReg = Nothing
                End If
            End Try
        End Get
    End Property

    ''' <summary>
    ''' None is -1, and the remaining members run from 0 to 4 in declaration order.
    ''' </summary>
    Public Enum eCaptureVersion
        None = -1
        AC70
        AC75
        KC8
        KC9
        KC10
    End Enum

    ''' <summary>
    ''' Example: 7.4 maps to AC70, 7.5 to AC75, 9.0.2 to KC9, and any major version of 10 or above
    ''' to KC10.
    ''' </summary>
    Public Shared ReadOnly Property CaptureVersion() As eCaptureVersion
        Get
            If _captureVersion.Major < 7 Then
                Return eCaptureVersion.None
            ElseIf _captureVersion.Major = 7 Then
                If _captureVersion.Minor < 5 Then
                    Return eCaptureVersion.AC70
                Else
                    Return eCaptureVersion.AC75
                End If
            ElseIf _captureVersion.Major = 8 Then
                Return eCaptureVersion.KC8
            ElseIf _captureVersion.Major = 9 Then
                Return eCaptureVersion.KC9
            ElseIf _captureVersion.Major = 10 Then
                Return eCaptureVersion.KC10
            Else
                Return eCaptureVersion.KC10
            End If
        End Get
    End Property

    Public Shared ReadOnly Property KC10SP1FP1OrGreater As Boolean
        Get
            Return _captureVersion >= New Version(10, 0, 1, 1)
        End Get
    End Property
    ''' <summary>
    ''' Any 10.x or later version passes, because 10.0 is the lowest version with major 10.
    ''' </summary>
    Public Shared ReadOnly Property KC10OrGreater As Boolean
        Get
            Return _captureVersion >= New Version(10, 0)
        End Get
    End Property
    Public Shared ReadOnly Property KC10SP2OrGreater As Boolean
        Get
            Return _captureVersion >= New Version(10, 0, 2)
        End Get
    End Property
    ''' <summary>
    ''' Ignores _captureVersion entirely. It is True exactly when the ACDB.Login2 subkey exists
    ''' under HKEY_CLASSES_ROOT, and the key is closed in either case.
    ''' </summary>
    Public Shared ReadOnly Property KC8SP4OrGreater As Boolean
        Get
            Dim oReg As RegistryKey = Nothing

            Try
                oReg = Registry.ClassesRoot.OpenSubKey("ACDB.Login2", False)
                Return oReg IsNot Nothing

            Finally
                If oReg IsNot Nothing Then
                    oReg.Close()
                    oReg = Nothing
                End If
            End Try
        End Get
    End Property
    ''' <summary>
    ''' True for 9.0.2 and above, including every 10.x. The constructor produces 9.0.2 from a
    ''' qualifying 9.0 DLL build.
    ''' </summary>
    Public Shared ReadOnly Property KC9SP2OrGreater As Boolean
        Get
            Return _captureVersion >= New Version(9, 0, 2)
        End Get
    End Property
    Public Shared ReadOnly Property KC9SP1OrGreater As Boolean
        Get
            Return _captureVersion >= New Version(9, 0, 1)
        End Get
    End Property

    ''' <summary>
    ''' Directory searched for DLLs by the shared constructor.
    ''' </summary>
    Public Shared ReadOnly Property ExePath() As String
        Get
            Dim oReg As RegistryKey
            oReg = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT, False)
            Try
                If oReg IsNot Nothing Then
                    Return CStr(oReg.GetValue("ExePath", ""))
                Else
                    oReg = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT_X64, False)
                    If oReg IsNot Nothing Then
                        Return CStr(oReg.GetValue("ExePath", ""))
                    Else
                        Return Nothing
                    End If
                End If
            Finally
                If oReg IsNot Nothing Then
                    oReg.Close()
                    oReg = Nothing
                End If
            End Try
        End Get
    End Property

    Public Shared ReadOnly Property AppTitle() As String
        Get
            Dim oReg As RegistryKey
            oReg = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT, False)
            Try
                If oReg IsNot Nothing Then
                    Return CStr(oReg.GetValue("AppTitle", ""))
                Else
                    oReg = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT_X64, False)
                    If oReg IsNot Nothing Then
                        Return CStr(oReg.GetValue("AppTitle", ""))
                    Else
                        Return Nothing
                    End If
                End If
            Finally
                If oReg IsNot Nothing Then
                    oReg.Close()
                    oReg = Nothing
                End If
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Removes every occurrence of "Major.Minor" and then trims. Example: with version 10.0, "Setup
    ''' 10.0" becomes "Setup".
    ''' </summary>
    Public Shared ReadOnly Property AppTitleWithoutVersion As String
        Get
            Dim version = String.Format("{0}.{1}", _captureVersion.Major, _captureVersion.Minor)
            Return AppTitle.Replace(version, String.Empty).Trim()
        End Get
    End Property

    Public Shared ReadOnly Property LocalPath() As String
        Get
            Dim oReg As RegistryKey
            oReg = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT, False)
            Try
                If oReg IsNot Nothing Then
                    Return CStr(oReg.GetValue("LocalPath", ""))
                Else
                    oReg = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT_X64, False)
                    If oReg IsNot Nothing Then
                        Return CStr(oReg.GetValue("LocalPath", ""))
                    Else
                        Return Nothing
                    End If
                End If
            Finally
                If oReg IsNot Nothing Then
                    oReg.Close()
                    oReg = Nothing
                End If
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Base of ConfigPath, LogsPath, ACSetup.ACConfig and ACSetup.ACNotes.
    ''' </summary>
    Public Shared ReadOnly Property ServerPath() As String
        Get
            Dim oReg As RegistryKey
            oReg = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT, False)
            Try
                If oReg IsNot Nothing Then
                    Return CStr(oReg.GetValue("ServerPath", ""))
                Else
                    oReg = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT_X64, False)
                    If oReg IsNot Nothing Then
                        Return CStr(oReg.GetValue("ServerPath", ""))
                    Else
                        Return Nothing
                    End If
                End If
            Finally
                If oReg IsNot Nothing Then
                    oReg.Close()
                    oReg = Nothing
                End If
            End Try
        End Get
    End Property

    ''' <summary>
    ''' ServerPath is read from the registry twice per call. The result is Nothing only when neither
    ''' registry key exists.
    ''' </summary>
    Public Shared ReadOnly Property ConfigPath() As String
        Get
            If Not ServerPath Is Nothing Then
                Return ServerPath & "\Config"
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Shared ReadOnly Property LogsPath() As String
        Get
            If Not ServerPath Is Nothing Then
                Return ServerPath & "\Logs"
            Else
                Return Nothing
            End If
        End Get
    End Property

End Class


''' <summary>
''' Holds the settings of one module file. The fields are filled during construction and exposed by
''' no member of the class.
''' </summary>
Public Class AEXFile

    Dim m_sFilename As String
    Dim m_sModuleName As String
    Dim m_sRuntimeProgram As String
    Dim m_sModuleID As String
    Dim m_sDescription As String
    Dim m_sVersion As String
    Dim m_sPrecede As String
    Dim m_bSupportsNonImageFiles As Boolean
    Dim m_sSetupProgram As String
    Dim m_bSupportsTableFields As Boolean

    ''' <summary>
    ''' A missing file throws, and an existing one is parsed at once.
    ''' </summary>
    Public Sub New(ByVal sFileName As String)

        If Not File.Exists(sFileName) Then
            Throw New Exception("AEX file does not exist.")
        Else
            m_sFilename = sFileName
            ReadAEXFile()
        End If
    End Sub

    ''' <summary>
    ''' The line after "[Modules]" is taken as the module name. Every other non-empty line is split
    ''' at its first "=" and must contain one. Unknown keys are ignored, and the two boolean keys go
    ''' through CBool. Reading stops at the first empty line or at end of file, so keys after a
    ''' blank line are never read.
    ''' </summary>
    Private Sub ReadAEXFile()
        Using oFile As StreamReader = File.OpenText(m_sFilename)
            Dim sLine As String

            Do
                sLine = oFile.ReadLine()

                ' At end of file sLine is Nothing, which VB string comparison treats as empty.
                ' Neither branch runs, and the loop condition ends the read.
                If sLine = "[Modules]" Then
                    sLine = oFile.ReadLine
                    m_sModuleName = sLine
                ElseIf sLine <> "" Then
                    Dim sProperty As String
                    sProperty = sLine.Substring(0, sLine.IndexOf("="))

                    Select Case sProperty
                        Case "RuntimeProgram"
                            m_sRuntimeProgram = sLine.Replace(sProperty & "=", "")
                        Case "ModuleID"
                            m_sModuleID = sLine.Replace(sProperty & "=", "")
                        Case "Description"
                            m_sDescription = sLine.Replace(sProperty & "=", "")
                        Case "Version"
                            m_sVersion = sLine.Replace(sProperty & "=", "")
                        Case "Precede"
                            m_sPrecede = sLine.Replace(sProperty & "=", "")
                        Case "SupportsNonImageFiles"
                            m_bSupportsNonImageFiles = CBool(sLine.Replace(sProperty & "=", ""))
                        Case "SetupProgram"
                            m_sSetupProgram = sLine.Replace(sProperty & "=", "")
                        Case "SupportsTableFields"
                            m_bSupportsTableFields = CBool(sLine.Replace(sProperty & "=", ""))
                    End Select

                End If
            Loop While (Not sLine Is Nothing AndAlso sLine.Length > 0)
        End Using

    End Sub

End Class
