Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Help topics that a caller names by their kind instead of a context id.
''' </summary>
Public Enum HelpTypes
    Classes
End Enum

''' <summary>
''' Opens the compiled help file of a program.
''' </summary>
Public Module modHelp

    ''' <summary>
    ''' Opens "(assembly name).chm" from the private folder of the program (relative to the
    ''' folder of the assembly), or from the folder of the assembly when none is given.
    ''' </summary>
    Public Sub ShowHelp(ByVal Command As Integer, ByVal ContextID As Integer, ByVal Caller As [Assembly], ByVal Title As String, ByVal PrivateFolder As String)
        Dim Folder As String = Path.GetDirectoryName(Caller.Location)
        If Not String.IsNullOrEmpty(PrivateFolder) Then
            Folder = Path.Combine(Folder, PrivateFolder)
        End If
        ShowHelp(Command, ContextID, Title, Path.Combine(Folder, Caller.GetName().Name & ".chm"))
    End Sub

    ''' <summary>
    ''' Command 0 opens the topic of ContextID, any other command the index of the help file.
    ''' A missing help file is reported in a message box with the given title.
    ''' </summary>
    Public Sub ShowHelp(ByVal Command As Integer, ByVal ContextID As Integer, ByVal Title As String, ByVal HelpFile As String)
        If Not File.Exists(HelpFile) Then
            MessageBox.Show("The help file " & HelpFile & " was not found.", Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf Command = 0 Then
            Help.ShowHelp(Nothing, HelpFile, HelpNavigator.TopicId, CStr(ContextID))
        Else
            Help.ShowHelp(Nothing, HelpFile, HelpNavigator.Index)
        End If
    End Sub

End Module
