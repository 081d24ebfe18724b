''' <summary>
''' Options of the command line, each a letter after "/" or "-" with its parameter in the next
''' argument, e.g. "MailroomSvr.exe /B 12 /U admin /P secret /I 2". Letters are case-insensitive.
''' </summary>
Friend Class clsCmdLine
	Private m_Args As String() = Environment.GetCommandLineArgs()

	Private Function IndexOfOption(ByVal strOption As String) As Integer
		' Index 0 is the program itself.
		For i As Integer = 1 To m_Args.Length - 1
			If m_Args(i).Length = 2 AndAlso (m_Args(i)(0) = "/"c Or m_Args(i)(0) = "-"c) AndAlso String.Compare(m_Args(i).Substring(1), strOption, True) = 0 Then
				Return i
			End If
		Next
		Return -1
	End Function

	Public Function IsOption(ByVal strOption As String) As Boolean
		Return IndexOfOption(strOption) > 0
	End Function

	''' <summary>
	''' The argument after the option, or "" when the option is missing or ends the command line.
	''' </summary>
	Public Function GetOptionParameter(ByVal strOption As String) As String
		Dim i As Integer = IndexOfOption(strOption)
		If i < 0 OrElse i + 1 >= m_Args.Length Then
			Return ""
		End If
		Return m_Args(i + 1)
	End Function
End Class
