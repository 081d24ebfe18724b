Imports System.Windows.Forms
Imports Microsoft.Win32

''' <summary>
''' Reads the program's machine settings and keeps the user's settings in the registry.
''' </summary>
Public NotInheritable Class Registry

    Public Enum RegistryRoot
        HKEY_LOCAL_MACHINE
        LocalMachine = HKEY_LOCAL_MACHINE
    End Enum

    ''' <summary>
    ''' The value ValueName under Root\KeyPath, or DefaultValue when it is not there.
    ''' </summary>
    Public Shared Function ReadRegistry(ByVal Root As RegistryRoot, ByVal KeyPath As String, ByVal ValueName As String, ByVal DefaultValue As String) As String
        ' Every name of RegistryRoot stands for HKEY_LOCAL_MACHINE.
        Return ReadValue(Microsoft.Win32.Registry.LocalMachine, KeyPath, ValueName, DefaultValue)
    End Function

    ''' <summary>
    ''' The value Name under HKCU\KeyPath\Section, or DefaultValue when it is not there.
    ''' </summary>
    Public Shared Function GetUserSettings(ByVal KeyPath As String, ByVal Section As String, ByVal Name As String, Optional ByVal DefaultValue As String = "") As String
        Return ReadValue(Microsoft.Win32.Registry.CurrentUser, UserKey(KeyPath, Section), Name, DefaultValue)
    End Function

    ''' <summary>
    ''' Writes the value Name under HKCU\KeyPath\Section, creating the key where needed.
    ''' </summary>
    Public Shared Sub SaveUserSettings(ByVal KeyPath As String, ByVal Section As String, ByVal Name As String, ByVal Value As String)
        Using Key As RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(UserKey(KeyPath, Section))
            Key.SetValue(Name, Value)
        End Using
    End Sub

    Private Shared Function ReadValue(ByVal Root As RegistryKey, ByVal KeyPath As String, ByVal ValueName As String, ByVal DefaultValue As String) As String
        Using Key As RegistryKey = Root.OpenSubKey(KeyPath)
            If Key Is Nothing Then Return DefaultValue
            Return CStr(Key.GetValue(ValueName, DefaultValue))
        End Using
    End Function

    Private Shared Function UserKey(ByVal KeyPath As String, ByVal Section As String) As String
        Return KeyPath.TrimEnd("\"c) & "\" & Section
    End Function

End Class

''' <summary>
''' Keeps the position, size and state of a window between runs, under HKCU\Section\SubSection.
''' </summary>
Public NotInheritable Class ApplicationSettings

    Public Shared Sub SaveApplicationSettings(ByVal Window As Form, ByVal Section As String, ByVal SubSection As String)
        Dim Bounds As Drawing.Rectangle = If(Window.WindowState = FormWindowState.Normal, Window.Bounds, Window.RestoreBounds)
        Dim State As FormWindowState = If(Window.WindowState = FormWindowState.Maximized, FormWindowState.Maximized, FormWindowState.Normal)
        Registry.SaveUserSettings(Section, SubSection, "Left", CStr(Bounds.Left))
        Registry.SaveUserSettings(Section, SubSection, "Top", CStr(Bounds.Top))
        Registry.SaveUserSettings(Section, SubSection, "Width", CStr(Bounds.Width))
        Registry.SaveUserSettings(Section, SubSection, "Height", CStr(Bounds.Height))
        Registry.SaveUserSettings(Section, SubSection, "WindowState", CStr(CInt(State)))
    End Sub

    ''' <summary>
    ''' Puts the window where it was saved; a window that was never saved keeps its place.
    ''' </summary>
    Public Shared Sub RestoreApplicationSettings(ByVal Window As Form, ByVal Section As String, ByVal SubSection As String)
        If Registry.GetUserSettings(Section, SubSection, "Width") = "" Then Return
        Window.StartPosition = FormStartPosition.Manual
        Window.Bounds = New Drawing.Rectangle(CInt(Registry.GetUserSettings(Section, SubSection, "Left", "0")), _
            CInt(Registry.GetUserSettings(Section, SubSection, "Top", "0")), _
            CInt(Registry.GetUserSettings(Section, SubSection, "Width")), _
            CInt(Registry.GetUserSettings(Section, SubSection, "Height", CStr(Window.Height))))
        Window.WindowState = CType(CInt(Registry.GetUserSettings(Section, SubSection, "WindowState", "0")), FormWindowState)
    End Sub

End Class
