Imports System.IO
Imports System.Xml

''' <summary>
''' File and folder helpers of the programs.
''' </summary>
Public NotInheritable Class FileFunctions

    ''' <summary>
    ''' The private folder of a program: the first folder of the probing privatePath in its
    ''' .config file, relative to the program's folder; "" when the file names none.
    ''' </summary>
    Public Shared Function GetPrivateFolder(ByVal ConfigFile As String) As String
        If Not File.Exists(ConfigFile) Then Return ""
        Dim Config As New XmlDocument()
        Config.Load(ConfigFile)
        Dim PrivatePath As XmlNode = Config.SelectSingleNode("//*[local-name()='probing']/@privatePath")
        If PrivatePath Is Nothing Then Return ""
        Return PrivatePath.Value.Split(";"c)(0).Trim()
    End Function

    ''' <summary>
    ''' Creates a folder together with every missing folder above it.
    ''' </summary>
    Public Shared Sub RecursiveCreatePath(ByVal FolderPath As String)
        Directory.CreateDirectory(FolderPath)
    End Sub

End Class
