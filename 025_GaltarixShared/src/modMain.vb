''' <summary>
''' Settings of the running program that the shared dialogs use.
''' </summary>
Public Module modMain

    ''' <summary>
    ''' Title of the program's message boxes; the program sets it at start.
    ''' </summary>
    Public AppTitle As String = ""

End Module
