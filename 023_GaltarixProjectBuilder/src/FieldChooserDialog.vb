' Lets the user reorder a checked list of fields, toggle whether each is shown, and edit each
' field's width and sort type, writing every change straight into that item's FieldRenderer.
' Selecting an item loads its width and type into the two editors, and the editors' change events
' write the values back to the selected item. Locked fields appear with an indeterminate check and
' limit which moves are enabled. Any user edit sets Modified so the caller can tell whether to
' apply the results.
Imports System.Windows.Forms

Public Class FieldChooserDialog
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Help context identifier handed to modHelp.ShowHelp by ShowHelp.
	''' </summary>
	Private nCONTEXTID As Integer = 63 ''CHM IMP.
    Private m_ResourceManager As New Resources.ResourceManager("Galtarix.ProjectBuilder.FieldChooserDialog_lng", GetType(FieldChooserDialog).Module.Assembly)
	Private m_Modified As Boolean = False
    ''' <summary>
    ''' True only while Swap removes and reinserts an item, so SelectedIndexChanged ignores the
    ''' transient selection changes.
    ''' </summary>
    Private m_bSwap As Boolean = False

	Public ReadOnly Property Modified() As Boolean
		Get
			Return m_Modified
		End Get
	End Property

	Public ReadOnly Property FieldItems() As CheckedListBox.ObjectCollection
		Get
			Return FieldsList.Items
		End Get
	End Property

	''' <summary>
	''' Move up needs a previous item that is not locked, and move down needs a later item and an
	''' unlocked selected item; for example, index 0 always disables move up.
	''' </summary>
	Private Sub UpdateControls()
		'Move up
		Dim bMoveUp As Boolean = False
		If FieldsList.SelectedIndex > 0 Then
			If Not CType(FieldsList.Items(FieldsList.SelectedIndex - 1), FieldItem).FieldRenderer.Lock Then
				bMoveUp = True
			End If
		End If
		MoveUpButton.Enabled = bMoveUp

		'Move down
		Dim bMoveDown As Boolean = False
		If FieldsList.SelectedIndex < FieldsList.Items.Count - 1 Then
			If Not CType(FieldsList.SelectedItem, FieldItem).FieldRenderer.Lock Then
				bMoveDown = True
			End If
		End If
		MoveDownButton.Enabled = bMoveDown
	End Sub

	Private Sub Swap(ByVal Index As Integer, ByVal NewIndex As Integer)
		m_bSwap = True

		' Moves an item by removing it and inserting it at the new index; callers pass
		' neighbouring indexes.
		Dim o As Object = FieldsList.Items.Item(Index)

		FieldsList.Items.RemoveAt(Index)
		FieldsList.Items.Insert(NewIndex, o)
		FieldsList.SelectedItem = o

		m_bSwap = False

		' Reinsertion loses the item's check state, so it is restored from FieldRenderer.Show once
		' m_bSwap is cleared.
		FieldsList.SetItemChecked(NewIndex, CType(o, FieldItem).FieldRenderer.Show)

		UpdateControls()
	End Sub

	Private Sub ShowHelp()
		Galtarix.Shared.modHelp.ShowHelp(0, nCONTEXTID, System.Reflection.Assembly.GetEntryAssembly(), Galtarix.ProjectExtension.modMain.oIApplication.MsgBoxTitle, Galtarix.ProjectExtension.modMain.oIApplication.PrivateFolder)
	End Sub

	Private Sub FieldChooserDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
		SortTypeCombo.Items.Add(Galtarix.Validation.ColumnType.StringType, m_ResourceManager.GetString("SortTypeText"))
		SortTypeCombo.Items.Add(Galtarix.Validation.ColumnType.NumberType, m_ResourceManager.GetString("SortTypeNumber"))
		SortTypeCombo.Items.Add(Galtarix.Validation.ColumnType.DateType, m_ResourceManager.GetString("SortTypeDate"))
		SortTypeCombo.Items.Add(Galtarix.Validation.ColumnType.PercentType, m_ResourceManager.GetString("SortTypePercent"))

		Dim fi As FieldItem
        For i As Integer = 0 To FieldsList.Items.Count - 1
			fi = CType(FieldsList.Items.Item(i), FieldItem)
			If fi.FieldRenderer.Lock Then
				' Locked fields get the indeterminate state, which FieldsList_ItemCheck then
				' refuses to change.
				FieldsList.SetItemCheckState(i, CheckState.Indeterminate)
			End If
		Next

		FieldsList.SelectedIndex = 0
	End Sub

	Private Sub FieldsList_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles FieldsList.ItemCheck
		'Called when an item in the list box is checked (or cleared)
		If e.CurrentValue = CheckState.Indeterminate Then
			' Keeps a locked item indeterminate; since that is not Unchecked, the field stays
			' shown.
			e.NewValue = CheckState.Indeterminate
		End If
		If FieldsList.SelectedIndex >= 0 Then
			CType(FieldsList.SelectedItem, FieldItem).FieldRenderer.Show = (e.NewValue <> CheckState.Unchecked)
			m_Modified = True
		End If
	End Sub

	Private Sub FieldsList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FieldsList.SelectedIndexChanged
		If m_bSwap Then
			Return
		End If

		' Setting the editors raises their ValueChanged handlers, which set m_Modified; restoring
		' the saved flag keeps a plain selection from counting as an edit.
		Dim bModified As Boolean = m_Modified
		WidthEditor.Value = CObj(CType(FieldsList.Items(FieldsList.SelectedIndex), FieldItem).FieldRenderer.Width)
		SortTypeCombo.Value = CObj(CType(FieldsList.Items(FieldsList.SelectedIndex), FieldItem).FieldRenderer.Type)
		m_Modified = bModified

		UpdateControls()
	End Sub

	Private Sub MoveUpButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MoveUpButton.Click
		Dim Index As Integer = FieldsList.SelectedIndex

		' Relies on UpdateControls having disabled this button at index 0, so Index - 1 is never
		' negative.
		Swap(Index, Index - 1)

		m_Modified = True
	End Sub

	Private Sub MoveDownButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MoveDownButton.Click
		Dim Index As Integer = FieldsList.SelectedIndex

		Swap(Index, Index + 1)

		m_Modified = True
	End Sub

	Private Sub WidthEditor_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles WidthEditor.ValueChanged
		CType(FieldsList.SelectedItem, FieldItem).FieldRenderer.Width = CInt(WidthEditor.Value)
		m_Modified = True
	End Sub

	Private Sub SortTypeCombo_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SortTypeCombo.ValueChanged
		' The combo values are the ColumnType keys added in FieldChooserDialog_Load, converted
		' back through Integer.
		CType(FieldsList.SelectedItem, FieldItem).FieldRenderer.Type = CType(CInt(SortTypeCombo.Value), Galtarix.Validation.ColumnType)
		m_Modified = True
	End Sub

	Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
		ShowHelp()
	End Sub

End Class
