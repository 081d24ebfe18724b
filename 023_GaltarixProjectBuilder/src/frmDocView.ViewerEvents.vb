Option Strict Off
Option Explicit On
Imports Galtarix.ImageProcessing
Imports Galtarix.ImageReady
Imports Galtarix.Serialization
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.ImageClassifier
Imports Galtarix.Cascade.Project
Imports Galtarix.Recognizer
Imports Galtarix.Locator
Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.Mailroom.Common
Imports Galtarix.Shared.dlgProgress
Imports Galtarix.Shared.NumberString
Imports System.Runtime.InteropServices
Partial Public Class frmDocView
	Inherits System.Windows.Forms.Form
	Implements Galtarix.Locator.IDocumentViewer, Galtarix.Locator.IDocumentViewerProperties, Galtarix.Locator.IViewerControl

	'**************************** Toolbar Events ****************************
	Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
		Dim StateTool As Infragistics.Win.UltraWinToolbars.StateButtonTool

		Try
			Select Case e.Tool.Key
				Case "NextPage"
					OnNextPage()
					RaiseEvent NextPagePressed(m_CurrentDisplayPage)
					MakeImageVisible()
				Case "PrevPage"
					OnPrevPage()
					RaiseEvent PrevPagePressed(m_CurrentDisplayPage)
					MakeImageVisible()
				Case "NextDoc"
					' The flag is True only while NextDocPressed handlers run. ShowDocNode then
					' skips its own MakeImageVisible, and the call after RaiseEvent makes the
					' image visible once.
					m_ToolbarWasClicked = True
					Try
						RaiseEvent NextDocPressed()
						MakeImageVisible()
					Finally
						m_ToolbarWasClicked = False
					End Try
				Case "PrevDoc"
					m_ToolbarWasClicked = True
					Try
						RaiseEvent PrevDocPressed()
						MakeImageVisible()
					Finally
						m_ToolbarWasClicked = False
					End Try
				Case "ZoomIn"
					OnZoomIn()
				Case "ZoomOut"
					OnZoomOut()
				Case "Best Fit"
					OnBestFit()
				Case "Fit To Width"
					OnFitToWidth()
					' View Commands
				Case "Show Text"
					' When the click is raised while m_FromMakeTextVisible is set, text mode is
					' not recorded as the user's selection.
					If m_FromMakeTextVisible Then
						m_TextModeSelected = False
					Else
						m_TextModeSelected = True
					End If
					SwitchToText()
				Case "ShowImagePopupMenu"
					SwitchToImagePopupMenu()
				Case "ShowImageColor"
					SwitchToImage()
					SetImageCheckedStatus()
				Case "ShowImageBW"
					SwitchToImage()
					SetImageCheckedStatus()
				Case "ClassifySelection"
					RaiseEvent OnClassifySelection(RichTextBox1)
				Case "ClassifyLines"
					RaiseEvent OnClassifyLines(RichTextBox1, m_ClassIdsByLine)
					m_TooltipMode = TooltipMode.TTMLines
				Case "ClassifyParagraphs"
					RaiseEvent OnClassifyParagraphs(RichTextBox1)
					'"Process" Commands
				Case "ClassifyCurrentDocument"
					RaiseEvent OnProcessCurrentDocument(True, False)
				Case "ExtractCurrentDocument"
					' The toolbar is disabled while handlers run and re-enabled after they
					' return, whether or not they succeed.
					UltraToolbarsManager1.Enabled = False
					Try
						RaiseEvent OnProcessCurrentDocument(False, True)
					Finally
						UltraToolbarsManager1.Enabled = True
					End Try
				Case "ProcessCurrentDocument"
					UltraToolbarsManager1.Enabled = False
					Try
						RaiseEvent OnProcessCurrentDocument(True, True)
					Finally
						UltraToolbarsManager1.Enabled = True
					End Try
				Case "Save"
					SaveText()
				Case "Rotate Left"
					OnRotateLeft()
				Case "Rotate Right"
					OnRotateRight()
				Case "Highlight Fields"
					StateTool = Me.UltraToolbarsManager1.Tools("Highlight Fields")
					If StateTool.Checked = True Then
						m_HighlightMode = eHighlightMode.KeepHighlighting
					Else
						m_HighlightMode = eHighlightMode.DoNotKeepHighlighting
					End If
					' The current page is redrawn so the new highlight mode takes effect.
					DisplayXDocPage(m_CurrentDisplayPage, False)
				Case "Help"
					InternalShowHelp()
			End Select

		Catch exc As Exception
			' The default cursor is restored before the error is shown.
			Me.Cursor = Cursors.Default
			Galtarix.Shared.dlgErrorMessage.ShowErrorEx(exc, "", "", False)
		End Try
	End Sub
	'********************************************************************************
	'** Event: Toolbars want to display a dropdown list.
	'*
	'*		We never want this to happen
	'*
	'*	Return value: NONE
	'**********************************************************************************
	Private Sub UltraToolbarsManager1_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolbarListDropdown
		e.Cancel = True
	End Sub
	'**************************** Control Events ****************************
	Private Sub frmDocView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
		m_CurrentImageMode = ImageMode.Color
		CType(Me.UltraToolbarsManager1.Tools("ShowImageColor"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
		' Closing is always cancelled, so the form instance and its state survive.
		' ViewerVisible(False) tells listeners that the viewer should be treated as hidden. Image
		' mode is reset to color first, so the next display starts in color.
		e.Cancel = True
		RaiseEvent ViewerVisible(False)
	End Sub
	Private Sub frmDocView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		m_bHighlighting = True
		RichTextBox1.HideSelection = False
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		' Library Preference: activation of "Show image" will
		'            not remembered, if the preference was set before
		'            ProjectBuilder was started the last time
		'
		' move InitToolbar() here so it is called AFTER the XModule was "instantiated"
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

		InitToolbar()

		Text = m_oResMgr.GetString("DocViewer")
		lblClassifiedTo.Text = m_oResMgr.GetString("classified as")

		' Bounds are applied after InitToolbar, using the stored position and size.
		SetBounds(m_Left, m_Top, m_Width, m_Height)

	End Sub
	'********************************************************************************
	'** Event: Mouse button is being pressed
	'*
	'*		Right button: show the text window popup menu
	'*		Left button on a selection: start drag/drop of the selected text
	'**********************************************************************************
	Private Sub RichTextBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RichTextBox1.MouseDown
		If e.Button = MouseButtons.Right Then
			If RichTextBox1.SelectionLength > 0 Then
				Me.UltraToolbarsManager1.Tools("ClassifySelection").SharedProps.Enabled = True
			Else
				Me.UltraToolbarsManager1.Tools("ClassifySelection").SharedProps.Enabled = False
			End If
			Me.UltraToolbarsManager1.ShowPopup("PopupTextWindow", Control.MousePosition)
		End If

		' Start Drag/Drop handler -- Check we're dragging the right way
		'   and that we're not in middle of edit window curser handler
		If ((e.Button = MouseButtons.Left) And (RichTextBox1.SelectionLength > 0) AndAlso (e.Clicks = 1)) Then
			RichTextBox1.DoDragDrop(RichTextBox1.SelectedText, DragDropEffects.Copy)
		End If

	End Sub

	''*************************************************************************************
	''*************************************************************************************
	Private Sub RichTextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
		' if a new text file is being loaded, "TextModified" must
		' not be set to "True" here, because the text
		' has not yet been changed by the user
		If m_bOnSetText = False And TextModified = False Then TextModified = True
	End Sub

	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	' clear ToolTip when mouse leaves RichTextBox control
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Private Sub RichTextBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.MouseLeave
		' clear tooltip
		ToolTip2.SetToolTip(RichTextBox1, "")
	End Sub
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	' show ToolTip when mouse moves over classified lines
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Private Sub RichTextBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RichTextBox1.MouseMove
		Dim nCharIndex As Integer
		Dim nLineIndex As Integer
		Dim nClassId As Integer
		Dim strClassText As String = ""
		Dim strClassName As String

		' do we have anything?
		If (m_ClassIdsByLine Is Nothing) Or (m_TooltipMode = TooltipMode.TTMNothing) Then Return

		' do we have at least one line in array?
		If UBound(m_ClassIdsByLine) > 0 Then

			' mouse pointer position -> index of character under mouse pointer
			nCharIndex = RichTextBox1.GetCharIndexFromPosition(New Point(e.X, e.Y))

			' index of character under mouse pointer -> index of containing line
			nLineIndex = RichTextBox1.GetLineFromCharIndex(nCharIndex)

			' only if line index is in range of PB search (e.g. skip line "Lines classified to: ...")
			If nLineIndex <= UBound(m_ClassIdsByLine) Then

				' index of containing line -> ID of line's class
				nClassId = m_ClassIdsByLine(nLineIndex)

				' if any class assigned ...
				If nClassId > 0 Then
					' get class name and create tooltip text
					strClassName = pfrmMain.GetClassNameById(nClassId)
					' When the line index is past the array, strClassText stays empty, so the
					' tooltip is cleared.
					strClassText = String.Format(m_oResMgr.GetString("LineClassifiedTo"), strClassName)
				Else
					' no class assigned
					strClassText = m_oResMgr.GetString("LineNotClassified")
				End If
			End If

			' only set if tooltip text changes or mouse moves 3 pixels or more
			If (ToolTip2.GetToolTip(RichTextBox1) <> strClassText) Or (Math.Abs(m_x - (e.X)) + Math.Abs(m_y - (e.Y)) > 2) Then

				' set tooltip text
				ToolTip2.SetToolTip(RichTextBox1, strClassText)

				' store current mouse position coordinates
				m_x = e.X
				m_y = e.Y
			End If

			' needed for "redraw" after invocation of
			' "classification window of this document/page"
			m_LastToolTipOnText = strClassText
		End If
	End Sub
	Private Sub MpsViewer1_KeyDownEvent(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_KeyDownEvent) Handles MpsViewer1.KeyDownEvent
		If Galtarix.Shared.Keyboard.CtrlKeyPressed() Then
			' With Ctrl, PageUp and PageDown move between pages. Without Ctrl they move between
			' documents. Unlike the toolbar path, no flag is set here, so ShowDocNode may make the
			' image visible itself.
			If e.keyCode = Keys.PageUp Then ' Ctrl + PageUp was pressed
				OnPrevPage()
				RaiseEvent PrevPagePressed(m_CurrentDisplayPage)
			ElseIf e.keyCode = Keys.PageDown Then ' Ctrl + PageDown was pressed
				OnNextPage()
				RaiseEvent NextPagePressed(m_CurrentDisplayPage)
			End If
		Else
			If e.keyCode = Keys.PageUp Then
				RaiseEvent PrevDocPressed()
				MakeImageVisible()
			ElseIf e.keyCode = Keys.PageDown Then
				RaiseEvent NextDocPressed()
				MakeImageVisible()
			End If
		End If
	End Sub

	Private Sub MpsViewer1_MouseMoveEvent(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_MouseMoveEvent) Handles MpsViewer1.MouseMoveEvent
		Dim xdoc As CscXDocument
		Dim cWord As CscXDocWord
		Dim x As Integer
		Dim y As Integer

		' A zone's tag takes precedence over the word under the mouse.
		If e.zoneIndex >= 0 AndAlso MpsViewer1.Zones(e.zoneIndex).StringTag IsNot Nothing AndAlso MpsViewer1.Zones(e.zoneIndex).StringTag <> "" Then
			ToolTip1.SetToolTip(MpsViewer1, MpsViewer1.Zones(e.zoneIndex).StringTag)
		Else
			xdoc = m_CurrentXDoc
			If Not (xdoc Is Nothing) Then
				x = e.x
				y = e.y
				MpsViewer1.Client2Doc(x, y)

				' The word lookup uses the coordinates as left by Client2Doc, on the page
				' currently displayed.
				cWord = xdoc.GetWordAtPoint(m_CurrentDisplayPage, x, y)
				If cWord Is Nothing Then
					ToolTip1.SetToolTip(MpsViewer1, "")
				Else
					' The tooltip is set only when the word changes, so it is not reset on every
					' mouse move over the same word.
					If cWord.Text <> ToolTip1.GetToolTip(MpsViewer1) Then
						ToolTip1.SetToolTip(MpsViewer1, cWord.Text)
					End If
				End If
			End If
		End If
	End Sub

	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	' method added to support IDocumentViewer interface for locator
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Public Function GetViewer() As Galtarix.Memphis.Viewer.AxMpsViewer Implements Galtarix.Locator.IDocumentViewer.GetViewer
		Return (MpsViewer1)
	End Function

	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	' method added to support IDocumentViewer interface for locator
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Public Sub SetViewerObserver(ByVal ViewerObserver As Galtarix.Locator.IViewerObserver, ByVal AllowEdit As Boolean) Implements Galtarix.Locator.IDocumentViewer.SetViewerObserver
		' AllowEdit switches insert, delete, move, resize and selection together. The observer is
		' stored even when editing is off.
		m_ViewerObserver = ViewerObserver
		MpsViewer1.AllowInsert = AllowEdit
		MpsViewer1.AllowDeletion = AllowEdit
		MpsViewer1.AllowMove = AllowEdit
		MpsViewer1.AllowResize = AllowEdit
		MpsViewer1.AllowSelection = AllowEdit
	End Sub

	Private Sub MpsViewer1_ZoneAdded(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneAddedEvent) Handles MpsViewer1.ZoneAdded
		' Only zone adds are filtered for code-driven changes. Deletes, moves, resizes and
		' selection changes always reach the observer.
		If m_bAutomaticZoneAdd Then Exit Sub ' triggered by code, not by user
		If m_ViewerObserver Is Nothing Then Exit Sub
		m_ViewerObserver.ViewerZoneAdded(e.zoneIndex)
	End Sub

	Private Sub MpsViewer1_ZoneDeleted(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneDeletedEvent) Handles MpsViewer1.ZoneDeleted
		If m_ViewerObserver Is Nothing Then Exit Sub
		m_ViewerObserver.ViewerZoneDeleted(e.zoneIndex)
	End Sub

	Private Sub MpsViewer1_ZoneMoved(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneMovedEvent) Handles MpsViewer1.ZoneMoved
		If m_ViewerObserver Is Nothing Then Exit Sub
		m_ViewerObserver.ViewerZoneMoved(e.zoneIndex)
	End Sub

	Private Sub MpsViewer1_ZoneResized(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneResizedEvent) Handles MpsViewer1.ZoneResized
		If m_ViewerObserver Is Nothing Then Exit Sub
		m_ViewerObserver.ViewerZoneResized(e.zoneIndex)
	End Sub

	Private Sub MpsViewer1_ZoneSelectionChanged(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneSelectionChangedEvent) Handles MpsViewer1.ZoneSelectionChanged
		If m_ViewerObserver Is Nothing Then Exit Sub
		m_ViewerObserver.ViewerZoneSelected(e.zoneIndex, e.bSelected)

	End Sub

	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	' methods to modify the IDocumentViewerProperties
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Public Function GetWindowHeight() As Integer Implements Galtarix.Locator.IDocumentViewerProperties.GetWindowHeight
		Return (Me.Height)
	End Function
	Public Function GetWindowLeft() As Integer Implements Galtarix.Locator.IDocumentViewerProperties.GetWindowLeft
		Return (Me.Left)
	End Function
	Public Function GetWindowTop() As Integer Implements Galtarix.Locator.IDocumentViewerProperties.GetWindowTop
		Return (Me.Top)
	End Function
	Public Function GetWindowVisible() As Boolean Implements Galtarix.Locator.IDocumentViewerProperties.GetWindowVisible
		Return (Me.Visible)
	End Function
	Public Function GetWindowWidth() As Integer Implements Galtarix.Locator.IDocumentViewerProperties.GetWindowWidth
		Return (Me.Width)
	End Function
	Public Sub SetWindowHeight(ByVal nVal As Integer) Implements Galtarix.Locator.IDocumentViewerProperties.SetWindowHeight
		Me.Height = nVal
	End Sub
	Public Sub SetWindowLeft(ByVal nVal As Integer) Implements Galtarix.Locator.IDocumentViewerProperties.SetWindowLeft
		Me.Left = nVal
	End Sub
	Public Sub SetWindowTop(ByVal nVal As Integer) Implements Galtarix.Locator.IDocumentViewerProperties.SetWindowTop
		Me.Top = nVal
	End Sub
	Public Sub SetWindowVisible(ByVal bVal As Boolean) Implements Galtarix.Locator.IDocumentViewerProperties.SetWindowVisible
		Me.Visible = bVal
	End Sub
	Public Sub SetWindowWidth(ByVal nVal As Integer) Implements Galtarix.Locator.IDocumentViewerProperties.SetWindowWidth
		' Width is applied only while the window is visible. Height, left and top are always
		' applied.
		If Me.Visible Then Me.Width = nVal
	End Sub

	Public Sub EnableNextDoc(ByVal Enable As Boolean) Implements Galtarix.Locator.IDocumentViewer.EnableNextDoc
		Me.UltraToolbarsManager1.Tools("NextDoc").SharedProps.Enabled = Enable
	End Sub

	Public Sub EnablePrevDoc(ByVal Enable As Boolean) Implements Galtarix.Locator.IDocumentViewer.EnablePrevDoc
		Me.UltraToolbarsManager1.Tools("PrevDoc").SharedProps.Enabled = Enable
	End Sub



	' expose method to set the page
	Public Sub ShowDocNodePage(ByVal PageIndex As Integer) Implements Galtarix.Locator.IDocumentViewer.ShowDocNodePage
		DisplayXDocPage(PageIndex, True)
	End Sub
	Public Sub ShowDocNode(ByVal DocNode As CscDocNode, ByVal MakeVisible As Boolean) Implements Galtarix.Locator.IDocumentViewer.ShowDocNode
		Dim img As CscImage
		Dim sName As String = ""
		Dim bEnableRotate As Boolean = True

		If DocNode Is Nothing Then
			Clear()
		Else
			' These flags are reset for every node, so the toolbar states set below reflect only
			' this document.
			m_ImageEnabled = False
			m_TextEnabled = False
			m_bOriginalImageIsColor = False
			If m_bCanProcess Then
				InternalActivateButtons(True)
			End If
			Dim txtf As CscTextRepresentation
			Dim tif As CscTiffRepresentation
			Dim xdoc As CscXDocument
			Dim xdocNode As CscXDocNode = DocNode.GetRepresentation("XDoc")
			If Not xdocNode Is Nothing Then
				Try
					xdoc = xdocNode.XDoc
					Me.DisplayXDoc(xdoc)
				Catch ex As Exception
					MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle)
					xdoc = Nothing
					' On a load failure the method returns before the toolbar states, class name
					' and tooltip mode are updated.
					Exit Sub
				End Try
				' An empty file name or the shared "xdoc.xdc" name is not useful to display, so
				' the source file of the first page is shown instead. This requires the document
				' to have at least one page.
				If Len(xdocNode.FileName) = 0 OrElse xdocNode.FileName.ToLower().EndsWith("xdoc.xdc") Then
					Me.DisplayFilename(CType(xdocNode.XDoc, Galtarix.Cascade.Project.ICscXDocument).CDoc.Pages.ItemByIndex(0).SourceFileName)
				Else
					Me.DisplayFilename(xdocNode.FileName)
				End If

				If Not xdoc Is Nothing Then
					' Text is offered only when the XDoc has at least one representation.
					If CType(xdoc, Galtarix.Cascade.XDoc.ICscXDocument).Representations.Count > 0 Then
						m_TextEnabled = True
					End If
					' The image is enabled only if DisplayXDoc left a document in the viewer.
					If Not (MpsViewer1.Document Is Nothing) Then
						m_ImageEnabled = True
						m_bOriginalImageIsColor = IsImageColor(xdoc)
					End If
					' When the document change comes from a toolbar click, the click handler calls
					' MakeImageVisible after the event returns, so it is not called here.
					If m_ToolbarWasClicked Then
					Else
						If Not MpsViewer1.Document Is Nothing Then MakeImageVisible()
					End If
				End If
			Else

				Me.DisplayXDoc(Nothing)
				txtf = DocNode.GetRepresentation("Asci")
				If Not txtf Is Nothing Then
					SetText(txtf.Text)
					m_TextEncoding = txtf.TextEncoding
					m_TextFilename = txtf.FileName
					sName = txtf.FileName
					Me.DisplayFilename(sName)
					m_TextEnabled = True

					MakeTextVisible()
				End If
				' Old zones, keywords and special rectangles are cleared before another image is
				' loaded.
				MpsViewer1.Clear()
				MpsViewer1.Zones.Clear()
				m_KeywordString = ""
				m_SpecialRects = ""
				tif = DocNode.GetRepresentation("Tiff")
				If Not tif Is Nothing Then
					sName = tif.FileName

					Try
						' The file type is chosen by a case-insensitive extension check. A PDF is
						' always treated as color.
						If sName.ToLower().EndsWith("pdf") Then
							Dim PDFdocument As Galtarix.Cascade.Image.PDFDocument.CscPDFDocument
							PDFdocument = New Galtarix.Cascade.Image.PDFDocument.CscPDFDocumentClass
							PDFdocument.Load(sName)
							MpsViewer1.Document = PDFdocument
							m_bOriginalImageIsColor = True
						Else
							img = New Galtarix.Cascade.Image.CscImageClass
							img.Load(sName)
							MpsViewer1.Document = img
							' Only a non-binary image counts as color.
							m_bOriginalImageIsColor = img.IsBinary = False
						End If
						Me.DisplayFilename(sName)
						m_ImageEnabled = True
						MakeImageVisible()
					Catch bex As System.Exception
						MessageBox.Show(bex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
					End Try
				ElseIf Len(sName) > 3 Then
					sName = Strings.Left(sName, Len(sName) - 3) & "tif"
					If System.IO.File.Exists(sName) Then
						Try
							img = New Galtarix.Cascade.Image.CscImageClass
							img.Load(sName)
							MpsViewer1.Document = img
							Me.DisplayFilename(sName)
							m_ImageEnabled = True
							m_bOriginalImageIsColor = img.IsBinary = False
						Catch bex As System.Exception
							MessageBox.Show(bex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
						End Try
					End If
				End If
				txtf = Nothing
			End If
			' don't rotate if we are displaying a TIFF page from the IW scan form
			bEnableRotate = EnableRotate()
			Me.UltraToolbarsManager1.Tools("Rotate Left").SharedProps.Enabled = bEnableRotate
			Me.UltraToolbarsManager1.Tools("Rotate Right").SharedProps.Enabled = bEnableRotate
			Me.UltraToolbarsManager1.Tools("Show Text").SharedProps.Enabled = m_TextEnabled
			Me.UltraToolbarsManager1.Tools("ShowImagePopupMenu").SharedProps.Enabled = m_ImageEnabled
			Me.UltraToolbarsManager1.Tools("ShowImageColor").SharedProps.Enabled = m_ImageEnabled
			' Black and white is offered only for a color image shown through an XDoc. The plain
			' Tiff and PDF paths call DisplayXDoc(Nothing), so they never enable it.
			Me.UltraToolbarsManager1.Tools("ShowImageBW").SharedProps.Enabled = m_ImageEnabled AndAlso m_bOriginalImageIsColor AndAlso Not (m_CurrentXDoc Is Nothing)

			' ClassName is empty when the ID is zero or less, or when the project has no class
			' with that ID.
			If DocNode.ClsClassID > 0 Then
				If Not (pfrmMain.Project.ClassByID(DocNode.ClsClassID) Is Nothing) Then
					ClassName = pfrmMain.Project.ClassByID(DocNode.ClsClassID).Name
				Else
					ClassName = ""
				End If
			Else
				ClassName = ""
			End If
			If MakeVisible Then
				If Me.Visible = False Then Me.Show()
			End If
			' The tooltip mode is reset so line classes of the previous text are not shown over
			' the new one.
			m_TooltipMode = TooltipMode.TTMNothing

		End If
	End Sub
	'********************************************************************************
	'** Clear all panes
	'*
	'*	  We currently clear: right pane toolbar, title text,
	'*		left pane image (viewer), left pane text (edit window)
	'*      Also check the Next/Previous document buttons
	'*
	'*	Return value: NONE
	'**********************************************************************************
	Public Sub Clear() Implements Galtarix.Locator.IDocumentViewer.Clear
		' KLUDGE: Need to get the image unloaded from XDoc.  ToogleHM didn't work...
		If Not m_CurrentXDoc Is Nothing Then
			' Images are unloaded from the current XDoc before the reference to it is dropped.
			CType(m_CurrentXDoc, Galtarix.Cascade.XDoc.ICscXDocument).CDoc.UnloadImages()
		End If
		m_CurrentXDoc = Nothing

		'Clear the text window
		SetText("")

		'Clear the left pane image
		MpsViewer1.Clear()

		'Disable doc swapping buttons
		EnableNextDoc(False)
		EnablePrevDoc(False)

		'Clear class name
		ClassName = ""

		'Clear filename display
		DisplayFilename("")

		MakeTextVisible()

		InternalActivateButtons(False)

		MpsViewer1.Document = Nothing
		' A collection is forced after the viewer drops its document, so released image objects
		' are reclaimed now rather than later.
		GC.Collect()

		' After clearing, text stays selectable while every image and page tool is disabled.
		Me.UltraToolbarsManager1.Tools("Show Text").SharedProps.Enabled = True
		Me.UltraToolbarsManager1.Tools("ShowImagePopupMenu").SharedProps.Enabled = False
		Me.UltraToolbarsManager1.Tools("ShowImageColor").SharedProps.Enabled = False
		Me.UltraToolbarsManager1.Tools("ShowImageBW").SharedProps.Enabled = False
		Me.UltraToolbarsManager1.Tools("PrevPage").SharedProps.Enabled = False
		Me.UltraToolbarsManager1.Tools("NextPage").SharedProps.Enabled = False

		' reset the tooltip mode to TTMNothing
		' so the tooltips will be cleared
		m_TooltipMode = TooltipMode.TTMNothing

	End Sub
	'********************************************************************************
	'** Get the filename from the image currently displayed in the
	'**	left pane.
	'*
	'*	Return value: the filename
	'**********************************************************************************
	Public Function GetCurrentFilename() As String Implements Galtarix.Locator.IDocumentViewer.GetCurrentFilename
		Return m_CurrentFilename
	End Function

	'********************************************************************************
	'** Reload the Docview image based on a page being rotated
	'*
	'*		Reloads based on page number (rather than ptr address)
	'*		Only reloads currently displayed page (any other page will get
	'*		rotated, but will have to be reloaded from new disk file)
	'*		Called from frmDocView.UltraToolbarsManager1_ToolClick ("OnRotateLeft")
	'*      Called from frmRotateImage
	'*
	'*	Return value: NONE
	'**********************************************************************************
	Public Sub RefreshImage(ByVal PageNr As Integer) Implements Galtarix.Locator.IDocumentViewer.RefreshImage

		If m_CurrentXDoc Is Nothing Then Exit Sub
		' only if currently displayed page number matches
		If PageNr = m_CurrentDisplayPage Then
			' Only the displayed page is reloaded. Other page numbers are ignored.
			AssignDocument(PageNr)
		End If
	End Sub
	Friend Sub InternalShowHelp()
		Galtarix.Shared.modHelp.ShowHelp(TOPIC.MANUALINDEX, Galtarix.Shared.HelpTypes.Classes, System.Reflection.Assembly.GetExecutingAssembly(), m_IOEM.MsgBoxTitle, "")
	End Sub

	Private Sub frmDocView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If e.KeyCode() = System.Windows.Forms.Keys.F1 Then
			InternalShowHelp()
		End If
	End Sub

	Public Sub SetSubfieldColors(ByVal Colors As System.Collections.Generic.List(Of Color)) Implements IDocumentViewer.SetSubfieldColors
		' The caller's list itself is kept, not a copy, so later changes to it are seen here.
		m_Colors = Colors

	End Sub
End Class
