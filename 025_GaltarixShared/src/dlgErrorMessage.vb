Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Shows an unexpected error with its details. The user goes on (Cancel) or, where the caller
''' allows it, ends the program (Abort).
''' </summary>
Public Class dlgErrorMessage
    Inherits Form

    Private ReadOnly m_Details As New TextBox()
    Private ReadOnly m_Continue As New Button()
    Private ReadOnly m_Abort As New Button()

    Public Sub New()
        m_Details.Multiline = True
        m_Details.ReadOnly = True
        m_Details.ScrollBars = ScrollBars.Both
        m_Details.Dock = DockStyle.Fill
        m_Continue.Text = "Continue"
        m_Continue.DialogResult = DialogResult.Cancel
        m_Abort.Text = "Abort"
        m_Abort.DialogResult = DialogResult.Abort
        Dim Buttons As New FlowLayoutPanel()
        Buttons.Dock = DockStyle.Bottom
        Buttons.AutoSize = True
        Buttons.FlowDirection = FlowDirection.RightToLeft
        Buttons.Controls.AddRange(New Control() {m_Continue, m_Abort})
        Controls.Add(m_Details)
        Controls.Add(Buttons)
        AcceptButton = m_Continue
        CancelButton = m_Continue
        ClientSize = New Size(560, 320)
        StartPosition = FormStartPosition.CenterScreen
        ShowInTaskbar = False
    End Sub

    ''' <summary>
    ''' Shows Message, if any, above the exception with its inner exceptions and stack.
    ''' The title defaults to the program's AppTitle.
    ''' </summary>
    Public Function ShowError(ByVal ex As Exception, Optional ByVal Title As String = "", Optional ByVal Message As String = "", Optional ByVal AllowAbort As Boolean = False) As DialogResult
        Text = If(String.IsNullOrEmpty(Title), AppTitle, Title)
        m_Details.Text = If(String.IsNullOrEmpty(Message), "", Message & Environment.NewLine & Environment.NewLine) & ex.ToString()
        m_Abort.Visible = AllowAbort
        Return ShowDialog()
    End Function

    Public Shared Function ShowErrorEx(ByVal ex As Exception, Optional ByVal Title As String = "", Optional ByVal Message As String = "", Optional ByVal AllowAbort As Boolean = False) As DialogResult
        Using Dialog As New dlgErrorMessage()
            Return Dialog.ShowError(ex, Title, Message, AllowAbort)
        End Using
    End Function

End Class
