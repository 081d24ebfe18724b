Imports System.Windows.Forms
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip

''' <summary>
''' Tool tips with a title and an image on the controls of a dialog.
''' </summary>
Public Module modTooltip

    Public Sub SetTooltip(ByVal Manager As UltraToolTipManager, ByVal Target As Control, ByVal Title As String, ByVal Text As String, ByVal Image As ToolTipImage)
        Dim Info As New UltraToolTipInfo()
        Info.ToolTipTitle = Title
        Info.ToolTipText = Text
        Info.ToolTipImage = Image
        Manager.SetUltraToolTip(Target, Info)
    End Sub

End Module
