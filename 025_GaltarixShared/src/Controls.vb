Imports System.Windows.Forms

''' <summary>
''' Helpers for the controls of the dialogs.
''' </summary>
Public Module modControls

    ''' <summary>
    ''' Widens the drop-down list of a combo box to its longest entry.
    ''' </summary>
    Public Sub AutoDropDownWidth(ByVal Box As ComboBox)
        Dim Width As Integer = 0
        For Each Entry As Object In Box.Items
            Width = Math.Max(Width, TextRenderer.MeasureText(Box.GetItemText(Entry), Box.Font).Width)
        Next
        If Box.Items.Count > Box.MaxDropDownItems Then
            Width += SystemInformation.VerticalScrollBarWidth
        End If
        Box.DropDownWidth = Math.Max(Width, Box.Width)
    End Sub

End Module

''' <summary>
''' State of the keyboard.
''' </summary>
Public NotInheritable Class Keyboard

    Public Shared Function CtrlKeyPressed() As Boolean
        Return (Control.ModifierKeys And Keys.Control) = Keys.Control
    End Function

End Class

''' <summary>
''' Asks the user for one line of text.
''' </summary>
Public NotInheritable Class InputDialog

    ''' <summary>
    ''' The text the user entered, or "" when the user cancels.
    ''' </summary>
    Public Shared Function InputBox(ByVal Prompt As String, ByVal Title As String, ByVal DefaultText As String) As String
        Return Microsoft.VisualBasic.Interaction.InputBox(Prompt, Title, DefaultText)
    End Function

End Class

''' <summary>
''' The slider of the option pages.
''' </summary>
Public Class TrackBar
    Inherits System.Windows.Forms.TrackBar

    ' The designers give it the transparent back colour of the page it sits on.
    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub
End Class
