' Shows one image file stretched to fill a picture box, with its file name in a label. The form is
' shrunk to fit the primary screen on load, callers fill it through LoadImage and empty it through
' Clear.
Imports Infragistics.Win.UltraWinTree
Imports Galtarix.Cascade.Project2

Partial Public Class dlgDisplayResultMatrixImage

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub dlgDisplayResultMatrixImage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Width and height are capped separately, so only an oversized dimension changes.
        If Me.Width > Screen.PrimaryScreen.WorkingArea.Width Then
            Me.Width = Screen.PrimaryScreen.WorkingArea.Width
        End If

        If Me.Height > Screen.PrimaryScreen.WorkingArea.Height Then
            Me.Height = Screen.PrimaryScreen.WorkingArea.Height
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub

    Friend Sub LoadImage(ByVal imgPath As String)
        Try
            PictureBox1.ImageLocation = imgPath
            PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
            ' Load reads the path synchronously, so a missing or unreadable file throws before the
            ' label changes.
            PictureBox1.Load()
            lblFileName.Text = IO.Path.GetFileName(imgPath)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Friend Sub Clear()
        ' Blanks both the picture and the label so the form shows nothing.
        PictureBox1.Image = Nothing
        lblFileName.Text = String.Empty
    End Sub
End Class
