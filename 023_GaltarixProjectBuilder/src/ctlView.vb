' A user control that lists the project's views in a two-column tree grid (name and type) and lets
' the user add, remove, rename and open properties for them. InitializeControlItems must run
' first, because it supplies the project and the view-options collection that every other method
' reads. Grid rows map to project views by position, and the options collection is keyed by view
' name, so deletes and renames update both. After a change the control raises SettingsChanged and
' SettingsChanged2, so the host knows the project was modified.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Resources
Imports System.Runtime.InteropServices
Imports Galtarix.Shared
Imports Galtarix.Shared.CommonDialogs
Imports Galtarix.Cascade.Project
Imports Galtarix.OEM
Imports Galtarix.Cascade.Stat2
Imports Infragistics.Win.Misc
Imports Galtarix.Cascade.AxStat2
Imports Infragistics.Win
Imports Galtarix.Memphis.TreeGrid

Public Class ctlView

    Private m_Project As CscProject
    Private m_ViewOptions As Collection
    Private m_bDuringLoad As Boolean
    ''' <summary>
    ''' Localized strings come from the ctlView_lng resources in the assembly that holds frmMain.
    ''' </summary>
    Private m_oResMgr As ResourceManager = New ResourceManager("Galtarix.ProjectBuilder.ctlView_lng", GetType(frmMain).Module.Assembly)

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' WinForms rejects a transparent BackColor unless SupportsTransparentBackColor is set, so
        ' this style must come before the next line.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Holds references to the caller's project and options collection rather than copies, so edits
    ''' made here are seen by the caller.
    ''' </summary>
    Public Sub InitializeControlItems(ByRef Project As CscProject, ByRef ViewOptions As Collection)
        m_Project = Project
        m_ViewOptions = ViewOptions
        m_bDuringLoad = True
        InitControlsFromProject()
        m_bDuringLoad = False
    End Sub

    Public Event SettingsChanged()
    Public Event SettingsChanged2()

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            ' The grid is rebuilt only when InternalAddView reports that a view was added.
            If pfrmMain.InternalAddView(ParentForm, Nothing, True) Then
                InitControlsFromProject()
                UpdateButtonStates()
                RaiseEvent SettingsChanged()
                RaiseEvent SettingsChanged2()
            End If
        Catch ex As Exception
            ' The cursor is reset so it is not left busy while the error dialog is shown.
            Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex)
        End Try

    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim CurrentIdx As Integer
        Dim ViewName As String
        Dim RetVal As DialogResult

        Try
            ' ListIndex is zero-based while project Views is one-based, so the first grid row (0)
            ' maps to Views(1); -1 (no selection) becomes 0 and is skipped.
            CurrentIdx = mpsView.ListIndex + 1
            If CurrentIdx > 0 Then
                ViewName = m_Project.Views(CurrentIdx).Name

                RetVal = MessageBox.Show(String.Format(m_oResMgr.GetString("Really delete view?"), ViewName), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo)
                If RetVal = DialogResult.Yes Then
                    DeleteView(ViewName)
                    ' DeleteView exits before removing the options entry if the project delete
                    ' throws, so the grid row is removed only after a successful delete.
                    If Not m_ViewOptions.Contains(ViewName) Then mpsView.RemoveItem(mpsView.ListIndex)
                    UpdateButtonStates()
                End If
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex)
        End Try

    End Sub

    Private Sub btnRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRename.Click
        RenameView()
    End Sub

    Private Sub btnProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProperties.Click
        DoProperties()
    End Sub

    Private Sub DoProperties()
        ' The view is looked up by the name in column 0 of the selected row, and both change
        ' events are raised after the dialog closes, whether or not anything was changed.
        m_Project.DisplayViewPPG(mpsView.CellText(mpsView.ListIndex, 0), Nothing)
        RaiseEvent SettingsChanged()
        RaiseEvent SettingsChanged2()
    End Sub

    Private Sub DeleteView(ByRef ViewName As String)
        Dim ViewOptions As clsViewOptions
        Dim e As System.Exception
        ' The options entry is fetched by view name, so it must exist under that key or the lookup
        ' throws.
        ViewOptions = CType(m_ViewOptions.Item(ViewName), clsViewOptions)
        If ViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMCopy Then
        End If
        Try
            m_Project.DeleteView(ViewName)
        Catch e
            MsgBox(e.Message, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            Exit Sub
        End Try
        m_ViewOptions.Remove(ViewName)
        ViewOptions = Nothing
        RaiseEvent SettingsChanged()
        RaiseEvent SettingsChanged2()
    End Sub

    Private Sub RenameView(Optional ByVal nIndex As Integer = -1)
        Dim ViewOptions As clsViewOptions
        ' The rename is refused for views whose options support learnsets. Called without an
        ' argument, nIndex is -1 and editing starts on the name column (0).
        ViewOptions = CType(m_ViewOptions(mpsView.CellText(mpsView.ListIndex, 0)), clsViewOptions)

        If Not ViewOptions.bSupportLearnset = True Then
            Try
                If nIndex < 0 Then
                    mpsView.StartEdit(mpsView.ListIndex, 0)
                ElseIf mpsView.ListIndex > -1 Then
                    mpsView.StartEdit(mpsView.ListIndex, -1)
                End If
            Catch e As System.Exception
            End Try
        Else
            MessageBox.Show(m_oResMgr.GetString("Cannot rename view"), m_IOEM.MsgBoxTitle)
        End If
    End Sub

    Private Sub mpsView_AfterEdit(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_AfterEditEvent) Handles mpsView.AfterEdit
        Dim OldName As String
        Dim NewName As String
        Dim nindex As Integer
        ' The old name is read from the cell, while the edited text arrives separately in
        ' e.newString.
        OldName = mpsView.CellText(e.index, e.colNum)
        NewName = e.newString
        m_Project.RenameView(OldName, NewName)
        ' Collection keys cannot be changed in place, so every item is copied out, the collection
        ' is cleared, and each item is re-added under its current ViewName. This keeps the order
        ' and also redirects any LearnsetSharedView link that named the old view.
        Dim ViewOptionsTemp As New Collection
        For Each Item As Object In m_ViewOptions
            ViewOptionsTemp.Add(Item)
        Next
        m_ViewOptions.Clear()
        Dim ViewOptions As clsViewOptions
        For Each item As Object In ViewOptionsTemp
            ViewOptions = CType(item, clsViewOptions)
            If ViewOptions.ViewName = OldName Then
                ViewOptions.ViewName = NewName
            End If
            If ViewOptions.LearnsetSharedView = OldName Then
                ViewOptions.LearnsetSharedView = NewName
            End If
            m_ViewOptions.Add(ViewOptions, ViewOptions.ViewName)
        Next
        nindex = m_Project.Views.ItemIndex(NewName)
        ' ItemIndex is one-based and ViewFDSXmlPath is zero-based. For example, renaming the third
        ' view to "Sales" sets ViewFDSXmlPath(2) to "Sales.xml".
        m_Project.ViewFDSXmlPath(nindex - 1) = NewName & ".xml"
        ViewOptions = Nothing
        ViewOptionsTemp = Nothing
        RaiseEvent SettingsChanged()
        RaiseEvent SettingsChanged2()
    End Sub

    Private Sub mpsView_ItemDblClick(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_ItemDblClickEvent) Handles mpsView.ItemDblClick
        DoProperties()
    End Sub

    Private Sub mpsView_CaretChange(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_CaretChangeEvent) Handles mpsView.CaretChange
        CheckPropertyButton(mpsView.CellText(e.index, 1))
    End Sub

    Private Sub mpsView_ItemClickAgain(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_ItemClickAgainEvent) Handles mpsView.ItemClickAgain
        If e.colNum = 0 Then
            RenameView()
        End If
    End Sub

    Private Sub InitControlsFromProject()
        Dim nIndex As Integer
        Dim nRowNum As Integer
        ' The grid is cleared and its columns are rebuilt before rows are added, so calling this
        ' again never duplicates rows.
        mpsView.Clear()
        mpsView.OpenEnded = True
        mpsView.RowHeaderAppearance = Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.None
        mpsView.Columns = 2
        mpsView.ColumnText(0) = m_oResMgr.GetString("Name")
        mpsView.ColumnText(1) = m_oResMgr.GetString("Type")
        For nIndex = 1 To m_Project.Views.Count
            nRowNum = mpsView.AddItem(m_Project.Views(nIndex).Name)
            mpsView.CellText(nRowNum, 1) = m_Project.Views(nIndex).TypeDisplayName
        Next
        UpdateButtonStates()
    End Sub

    Private Sub UpdateButtonStates()
        If mpsView.ListCount > 0 Then
            btnRemove.Enabled = True
            btnRename.Enabled = True

            ' The first row is selected when nothing is, so the ListIndex check below can find a
            ' row and set the Properties button.
            If mpsView.SelCount = 0 Then
                mpsView.Selected(0) = True
            End If

            If mpsView.ListIndex >= 0 Then
                CheckPropertyButton(mpsView.CellText(mpsView.ListIndex, 1))
            End If
        Else
            btnRemove.Enabled = False
            btnRename.Enabled = False
            btnProperties.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Views are matched by their display type name, not by row. Every view with that name is
    ''' checked, the last match decides, and if nothing matches the button keeps its current state.
    ''' The Properties button is disabled for TextClassifier and InstructionClassifier types.
    ''' </summary>
    Private Sub CheckPropertyButton(ByVal TypeDisplayName As String)
        Dim nIndex As Integer
        For nIndex = 1 To m_Project.Views.Count
            If m_Project.Views.ItemByIndex(nIndex).TypeDisplayName = TypeDisplayName Then
                If m_Project.Views.ItemByIndex(nIndex).TypeName = "TextClassifier" Or m_Project.Views.ItemByIndex(nIndex).TypeName = "InstructionClassifier" Then
                    btnProperties.Enabled = False
                Else
                    btnProperties.Enabled = True
                End If
            End If
        Next
    End Sub

End Class
