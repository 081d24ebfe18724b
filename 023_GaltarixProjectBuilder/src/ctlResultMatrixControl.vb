Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Stat

''' <summary>
''' Companion of the result matrix: the view whose results the matrix shows, the refresh button
''' and the figures of the matrix (documents, precision, recall, time per document).
''' </summary>
Public Class ctlResultMatrixControl
    Inherits UserControl

    ''' <summary>
    ''' Setting SelectedIndex in UpdateViews raises SelectedIndexChanged, which the handler below
    ''' turns into a RefreshRM call.
    ''' </summary>
    Private WithEvents cmbViews As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Top}
    Private WithEvents btnRefresh As New Button With {.Text = "Refresh", .Dock = DockStyle.Top}
    Private lblFigures As New Label With {.Dock = DockStyle.Fill}
    Private m_RootDoc As CscDocNode
    Private m_Project As CscProject
    Private m_Matrix As AxCscErrorMatrix
    Private m_SpeedPerDoc As Single

    ''' <summary>
    ''' The label is added first and the combo box last, so the combo box docks at the very top, the
    ''' button below it, and the label fills the rest.
    ''' </summary>
    Public Sub New()
        Controls.Add(lblFigures)
        Controls.Add(btnRefresh)
        Controls.Add(cmbViews)
    End Sub

    ''' <summary>
    ''' Matrix must be set, because ShowFigures reads its figures without a check.
    ''' </summary>
    Public Sub Initialize(ByVal RootDoc As CscDocNode, ByVal Project As CscProject, ByVal Matrix As AxCscErrorMatrix, ByVal SpeedPerDoc As Single)
        m_RootDoc = RootDoc
        m_Project = Project
        m_Matrix = Matrix
        m_SpeedPerDoc = SpeedPerDoc
        UpdateViews(Project, Nothing)
        ShowFigures()
    End Sub

    ''' <summary>
    ''' 0 is the project's result (all views), 1 to n the views.
    ''' </summary>
    Public Function GetSelectedViewIndex() As Integer
        ' When nothing is selected, SelectedIndex is -1, which maps to 0, the project result.
        Return Math.Max(cmbViews.SelectedIndex, 0)
    End Function

    Public Sub UpdateViews(ByVal Project As CscProject, ByVal ViewOptions As Collection)
        ' The index is read before Clear so the selection can be restored afterwards.
        Dim nIndex As Integer = GetSelectedViewIndex()
        cmbViews.Items.Clear()
        cmbViews.Items.Add("Project")
        For i As Integer = 1 To Project.Views.Count
            cmbViews.Items.Add(Project.Views.Item(i).Name)
        Next
        ' Keeps the old index if it still exists. For example, index 3 with two views gives three
        ' items, so the index becomes Min(3, 2) = 2.
        cmbViews.SelectedIndex = Math.Min(nIndex, cmbViews.Items.Count - 1)
    End Sub

    Public Sub RefreshRM()
        If m_Matrix Is Nothing OrElse m_RootDoc Is Nothing Then Exit Sub
        ' ViewIndex is set before Display, so the matrix draws the chosen view.
        m_Matrix.ViewIndex = GetSelectedViewIndex()
        m_Matrix.Display(m_Project, m_RootDoc)
        ShowFigures()
    End Sub

    Public Sub Clear()
        ' With no root document, RefreshRM does nothing until Initialize runs again.
        m_RootDoc = Nothing
        lblFigures.Text = ""
    End Sub

    Private Sub ShowFigures()
        ' Precision 0.853 shows as "85.3%", and speed uses two decimals.
        lblFigures.Text = String.Format("Precision {0:0.0}%, recall {1:0.0}%, {2:0.00} s per document", m_Matrix.Precision * 100, m_Matrix.Recall * 100, m_SpeedPerDoc)
    End Sub

    ''' <summary>
    ''' Both the button and a change of view refresh the matrix.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefresh.Click, cmbViews.SelectedIndexChanged
        RefreshRM()
    End Sub
End Class
