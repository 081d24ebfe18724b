Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' Helpers for the toolbars and menus of the window programs.
''' </summary>
Public Module modToolbars

    ''' <summary>
    ''' Gives each tool whose caption has no accelerator ("&amp;") one: the first letter or digit of
    ''' its caption that no other tool of the manager uses yet. Call it after the captions are set
    ''' in the current language. LanguagesKey, the registry key of the installed languages, is
    ''' not read.
    ''' </summary>
    Public Sub DefineAcceleratorKeys(ByVal Manager As UltraToolbarsManager, ByVal LanguagesKey As String)
        Dim Used As New List(Of Char)
        For Each Tool As ToolBase In Manager.Tools
            Dim Caption As String = Tool.SharedProps.Caption
            Dim At As Integer = If(Caption Is Nothing, -1, Caption.IndexOf("&"c))
            If At >= 0 AndAlso At + 1 < Caption.Length Then
                Used.Add(Char.ToUpperInvariant(Caption(At + 1)))
            End If
        Next
        For Each Tool As ToolBase In Manager.Tools
            Dim Caption As String = Tool.SharedProps.Caption
            If String.IsNullOrEmpty(Caption) OrElse Caption.Contains("&") Then Continue For
            For i As Integer = 0 To Caption.Length - 1
                Dim Key As Char = Char.ToUpperInvariant(Caption(i))
                If Char.IsLetterOrDigit(Key) AndAlso Not Used.Contains(Key) Then
                    Used.Add(Key)
                    Tool.SharedProps.Caption = Caption.Insert(i, "&")
                    Exit For
                End If
            Next
        Next
    End Sub

End Module
