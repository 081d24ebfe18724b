' Draws highlight zones on MpsViewer1 for the parts of a field alternative: the alternative
' itself, its subfields, one subfield across all alternatives, and the keyword words inside
' subfields. Every zone is created through Zones.Append with m_bAutomaticZoneAdd set to True just
' before and False just after, so the flag is True exactly while a zone is being appended. Items
' are drawn only for the page in m_CurrentDisplayPage. The rectangles that are drawn are merged
' into one bounding box, which is passed to MakeRectangleVisible with a margin of 20 when
' scrolling is requested. Zone labels follow m_eZoneInformation: a confidence percentage, the
' subfield name, or nothing.
Option Strict Off
Option Explicit On

Imports Galtarix.Memphis.Viewer

Partial Public Class frmDocView
	Inherits System.Windows.Forms.Form
	Implements Galtarix.Locator.IDocumentViewer
	Implements Galtarix.Locator.IDocumentViewerProperties
	Implements Galtarix.Locator.IViewerControl

	''' <summary>
	''' Display all alternatives of a field
	''' </summary>
	''' <param name="oAlt">Alternative</param>
	''' <param name="BGColor">Default field color</param>
	''' <param name="bScrollTo">Scroll to field position</param>
	Private Sub DisplayAlternative(ByVal oAlt As Cascade.XDoc.CscXDocFieldAlternative, ByVal BGColor As UInteger, ByVal bScrollTo As Boolean)

		Dim nCount As Integer
		Dim nIndex As Integer
		Dim oZone As Memphis.Viewer.MpsSelectionZone
		Dim nFirstSF As Integer
		Dim nLastSF As Integer
		Dim nLeft As Integer
		Dim nTop As Integer
		Dim lWidth As Integer
		Dim lHeight As Integer
		Dim oSF As Cascade.XDoc.CscXDocSubField


		' An alternative with subfields is drawn subfield by subfield and then its keywords. One
		' without subfields is drawn as its own single rectangle.
		nCount = oAlt.SubFields.Count
		If nCount > 0 Then
			' The bounding box starts empty: left and top at Integer.MaxValue, and width and
			' height at -1. The -1 marks that nothing has been merged yet, and it survives only if
			' every subfield is skipped.
			nLeft = Integer.MaxValue
			nTop = Integer.MaxValue
			lWidth = -1
			lHeight = -1
			' When a current subfield index is set and the highlight mode is not SUBFIELD_NAME,
			' only that one subfield is drawn. The index must then be below nCount for ItemByIndex
			' to find it.
			If m_CurrentAlternativeSubFieldIndex >= 0 AndAlso m_LocatorHighlightMode <> Galtarix.Locator.eLocatorHighlightMode.SUBFIELD_NAME Then
				nFirstSF = m_CurrentAlternativeSubFieldIndex
				nLastSF = m_CurrentAlternativeSubFieldIndex
			Else
				nFirstSF = 0
				nLastSF = nCount - 1
			End If
			For nIndex = nFirstSF To nLastSF
				oSF = oAlt.SubFields.ItemByIndex(nIndex)
				' Subfields on another page or with zero width or height get no zone and do not
				' widen the bounding box.
				If oSF.PageIndex <> m_CurrentDisplayPage OrElse oSF.Width = 0 Or oSF.Height = 0 Then
					Continue For
				End If

				m_bAutomaticZoneAdd = True
				oZone = MpsViewer1.Zones.Append(oSF.Left, oSF.Top, oSF.Width, oSF.Height, "")
				m_bAutomaticZoneAdd = False

				' If m_eZoneInformation matches none of these cases, the zone keeps the empty text
				' passed to Append and its TextVisible is left untouched.
				Select Case m_eZoneInformation
					Case Galtarix.Locator.IDocumentViewer.eZoneInformation.Confidence
						oZone.TextVisible = True
						' The "0.00%" format multiplies by 100, so a confidence of 0.8734 is shown
						' as "87.34%".
						oZone.Text = oAlt.SubFields.ItemByIndex(nIndex).Confidence.ToString("0.00%")
					Case Galtarix.Locator.IDocumentViewer.eZoneInformation.None
						oZone.TextVisible = False
						oZone.Text = ""
					Case Galtarix.Locator.IDocumentViewer.eZoneInformation.SubfieldName
						oZone.TextVisible = True
						oZone.Text = oSF.Name
				End Select
				oZone.Transparent = True
				' m_Colors gives a per-position colour for each subfield index. With no list, or
				' an index past its end, the caller's BGColor is used instead.
				If m_Colors Is Nothing OrElse nIndex > m_Colors.Count - 1 Then
					oZone.BackgroundColor = BGColor
					oZone.TextBackColor = BGColor
				Else
					oZone.BackgroundColor = Convert.ToUInt32(RGB(0, 0, 0))
					oZone.TextBackColor = Convert.ToUInt32(RGB(0, 0, 0))
					' RGB packs the components as R + G*256 + B*65536, and that value is converted
					' to the UInteger the zone expects.
					oZone.BackgroundColor = Convert.ToUInt32(RGB(m_Colors(nIndex).R, m_Colors(nIndex).G, m_Colors(nIndex).B))
					oZone.TextBackColor = Convert.ToUInt32(RGB(m_Colors(nIndex).R, m_Colors(nIndex).G, m_Colors(nIndex).B))
				End If
				oZone.BorderVisible = False

				' Merges this subfield into the bounding box. For example, a first subfield at
				' left 10, width 30 gives nLeft 10 and lWidth 30. A second one at left 5, width 10
				' grows lWidth to 35 and sets nLeft to 5, so the box spans 5 to 40.
				If oSF.Left < nLeft Then
					If lWidth <> -1 Then lWidth = lWidth + nLeft - oSF.Left
					nLeft = oSF.Left
				End If
				If oSF.Top < nTop Then
					If lHeight <> -1 Then lHeight = lHeight + nTop - oSF.Top
					nTop = oSF.Top
				End If
				' Moving nLeft and nTop first means these right and bottom checks compare against
				' the already shifted origin. For the first subfield, lWidth of -1 always makes
				' the check true.
				If (oSF.Left + oSF.Width > nLeft + lWidth) Then lWidth = oSF.Left + oSF.Width - nLeft
				If (oSF.Top + oSF.Height > nTop + lHeight) Then lHeight = oSF.Top + oSF.Height - nTop

				' Keyword words of each drawn subfield get their own zones, appended after the
				' subfield's zone.
				DisplaySubfieldKeywords(oSF)
			Next
			' A width still at -1 means no subfield was drawn, so there is nothing to scroll to.
			If bScrollTo AndAlso lWidth <> -1 Then
				MpsViewer1.MakeRectangleVisible(nLeft, nTop, lWidth, lHeight, 20)
			End If
		Else
			' Without subfields only the page is checked; the alternative's size is not.
			If oAlt.PageIndex <> m_CurrentDisplayPage Then
				Exit Sub
			End If
			m_bAutomaticZoneAdd = True
			' This branch always labels the zone with the alternative's confidence, whatever
			' m_eZoneInformation says.
			oZone = MpsViewer1.Zones.Append(oAlt.Left, oAlt.Top, oAlt.Width, oAlt.Height, oAlt.Confidence.ToString("0.00%"))
			m_bAutomaticZoneAdd = False

			oZone.Transparent = True
			oZone.BackgroundColor = BGColor
			oZone.TextBackColor = BGColor
			oZone.BorderVisible = False
			oZone.TextVisible = True
			If bScrollTo Then
				MpsViewer1.MakeRectangleVisible(oAlt.Left, oAlt.Top, oAlt.Width, oAlt.Height, 20)
			End If
		End If
	End Sub
	''' <summary>
	''' Display keyword zones in subfields
	''' </summary>
	''' <param name="oSubfield">Subfield alternative</param>
	Private Sub DisplaySubfieldKeywords(ByRef oSubfield As Cascade.XDoc.CscXDocSubField)
		Dim i As Integer
		Dim oZone As Memphis.Viewer.MpsSelectionZone
		Dim oWord As Cascade.XDoc.CscXDocWord
		Dim nKeyword As Integer

		' Keywords whose WordId is negative or not below the document's word count are skipped, so
		' no invalid index reaches Words.ItemByIndex.
		For i = 0 To oSubfield.Keywords.Count - 1
			nKeyword = oSubfield.Keywords(i).WordId
			If nKeyword > -1 AndAlso nKeyword < m_CurrentXDoc.Words.Count Then
				oWord = m_CurrentXDoc.Words.ItemByIndex(nKeyword)

				m_bAutomaticZoneAdd = True
				oZone = MpsViewer1.Zones.Append(oWord.Left, oWord.Top, oWord.Width, oWord.Height, oWord.Text)
				m_bAutomaticZoneAdd = False


				oZone.TextVisible = False
				oZone.Transparent = True
				oZone.BorderVisible = False
				' Keyword zones use a fixed colour independent of BGColor and m_Colors. Their text
				' is hidden and is kept in StringTag instead.
				oZone.BackgroundColor = Convert.ToUInt32(RGB(&HF9, &H9E, &H41))
				oZone.TextBackColor = Convert.ToUInt32(RGB(&HF9, &H9E, &H41))
				oZone.StringTag = oWord.Text
			End If
		Next
	End Sub
	''' <summary>
	''' Disply an info field's alternative(s) if SubFields are present
	''' </summary>
	''' <param name="oAlt">Field alternative</param>
	''' <param name="nCurrentSubFieldIndex">Current subfield index</param>
	''' <param name="BGColor">Background color</param>
	''' <param name="SelectedColor">Selected color</param>
	''' <param name="bScrollTo">Scroll to field boundaries</param>
	Private Sub DisplayAlternativeWithSubFields(ByVal oAlt As Cascade.XDoc.CscXDocFieldAlternative, ByVal nCurrentSubFieldIndex As Integer, _
												ByVal BGColor As UInteger, ByVal SelectedColor As UInteger, ByVal bScrollTo As Boolean)

		Dim i As Integer
		Dim nLeft As Integer
		Dim nTop As Integer
		Dim lWidth As Integer
		Dim lHeight As Integer
		Dim oSF As Cascade.XDoc.CscXDocSubField
		Dim lBGColor As UInteger
		Dim strSubFieldInfoText As String
		Dim oZone As Memphis.Viewer.MpsSelectionZone

		nLeft = Integer.MaxValue
		nTop = Integer.MaxValue
		lWidth = -1
		lHeight = -1

		' Unlike DisplayAlternative, every subfield on the page is drawn here, and no keyword
		' zones are added. The label text is passed straight to Append rather than set afterwards.
		For i = 0 To oAlt.SubFields.Count - 1
			oZone = Nothing
			oSF = oAlt.SubFields.ItemByIndex(i)
			If oSF.PageIndex <> m_CurrentDisplayPage OrElse oSF.Width = 0 Or oSF.Height = 0 Then
				Continue For
			End If

			' Only the subfield at nCurrentSubFieldIndex gets SelectedColor. An index matching no
			' subfield leaves all of them in BGColor.
			If i = nCurrentSubFieldIndex Then
				lBGColor = SelectedColor
			Else
				lBGColor = BGColor
			End If

			m_bAutomaticZoneAdd = True
			strSubFieldInfoText = ""
			Select Case m_eZoneInformation
				Case Galtarix.Locator.IDocumentViewer.eZoneInformation.Confidence
					strSubFieldInfoText = oAlt.SubFields.ItemByIndex(i).Confidence.ToString("0.00%")
				Case Galtarix.Locator.IDocumentViewer.eZoneInformation.None
					strSubFieldInfoText = ""
				Case Galtarix.Locator.IDocumentViewer.eZoneInformation.SubfieldName
					strSubFieldInfoText = oAlt.SubFields.ItemByIndex(i).Name
			End Select

			oZone = MpsViewer1.Zones.Append(oSF.Left, oSF.Top, oSF.Width, oSF.Height, strSubFieldInfoText)
			m_bAutomaticZoneAdd = False

			oZone.Transparent = True
			oZone.BackgroundColor = lBGColor
			oZone.TextBackColor = lBGColor
			oZone.BorderVisible = False

			' Same bounding-box merge as in DisplayAlternative, limited to the subfields drawn on
			' this page.
			If oSF.Left < nLeft Then
				If lWidth <> -1 Then lWidth = lWidth + nLeft - oSF.Left
				nLeft = oSF.Left
			End If
			If oSF.Top < nTop Then
				If lHeight <> -1 Then lHeight = lHeight + nTop - oSF.Top
				nTop = oSF.Top
			End If
			If (oSF.Left + oSF.Width > nLeft + lWidth) Then lWidth = oSF.Left + oSF.Width - nLeft
			If (oSF.Top + oSF.Height > nTop + lHeight) Then lHeight = oSF.Top + oSF.Height - nTop

		Next
		' Scrolling is skipped when no subfield on the current page had a nonzero size.
		If bScrollTo AndAlso lWidth <> -1 Then
			MpsViewer1.MakeRectangleVisible(nLeft, nTop, lWidth, lHeight, 20)
		End If
	End Sub
	''' <summary>
	''' Display a subfield alternative
	''' </summary>
	''' <param name="oSubField">Subfield alternative</param>
	''' <param name="BGColor">Background color</param>
	''' <param name="bScrollTo">Scroll to field boundaries</param>
	Private Sub DisplaySubFieldAlternative(ByVal oSubField As Cascade.XDoc.CscXDocSubField, ByVal BGColor As UInteger, ByVal bScrollTo As Boolean)
		Dim oZone As Galtarix.Memphis.Viewer.MpsSelectionZone
		Dim strSubFieldInfoText As String

		' A subfield with empty text draws nothing and does not scroll. Its page and size are not
		' checked here.
		If Len(oSubField.Text) > 0 Then
			m_bAutomaticZoneAdd = True
			strSubFieldInfoText = ""
			Select Case m_eZoneInformation
				Case Galtarix.Locator.IDocumentViewer.eZoneInformation.Confidence
					strSubFieldInfoText = oSubField.Confidence.ToString("0.00%")
				Case Galtarix.Locator.IDocumentViewer.eZoneInformation.None
					strSubFieldInfoText = ""
				Case Galtarix.Locator.IDocumentViewer.eZoneInformation.SubfieldName
					strSubFieldInfoText = oSubField.Name
			End Select
			oZone = MpsViewer1.Zones.Append(oSubField.Left, oSubField.Top, oSubField.Width, oSubField.Height, strSubFieldInfoText)
			m_bAutomaticZoneAdd = False

			oZone.Transparent = True
			oZone.BackgroundColor = BGColor
			oZone.TextBackColor = BGColor
			oZone.BorderVisible = False
			' TextVisible is forced on, so with eZoneInformation None the zone still shows its
			' empty text.
			oZone.TextVisible = True
			If bScrollTo Then
				MpsViewer1.MakeRectangleVisible(oSubField.Left, oSubField.Top, oSubField.Width, oSubField.Height, 20)
			End If
		End If
	End Sub
	''' <summary>
	''' Disply a SubField. There may or not be a subfield alternative
	''' </summary>
	''' <remarks>
	''' If bShowAllAlternatives is true, nSubFieldIndex contains the index to the subfield
	''' (in each alternative). The first alternative is highlighted in one color and the
	''' remaining alternatives are highlighted in another color.
	'''
	''' If bShowAllAlternatives is false, the current subfield of the current alternative is displayed.
	'''
	''' This procedure will also determine the total area surrounding the subfields and
	''' if bScrollTo is true, scroll to the total area
	''' </remarks>
	Private Sub DisplaySubField(ByVal oLocField As Cascade.XDoc.CscXDocField, ByVal nSubFieldIndex As Integer, ByVal BGColor As UInteger, _
								ByVal SelectedColor As UInteger, ByVal bShowAllAlternatives As Boolean, ByVal bScrollTo As Boolean)
		Dim nLeft As Integer
		Dim nTop As Integer
		Dim lWidth As Integer
		Dim lHeight As Integer
		Dim i As Integer
		Dim oSF As Cascade.XDoc.CscXDocSubField
		Dim lBGColor As UInteger
		Dim oZone As Galtarix.Memphis.Viewer.MpsSelectionZone
		Dim strSubFieldInfoText As String

		' The same subfield position is taken from every alternative, which assumes each
		' alternative has at least nSubFieldIndex + 1 subfields.
		If bShowAllAlternatives Then 'Display the subfield region in each alternative
			nLeft = Integer.MaxValue
			nTop = Integer.MaxValue
			lWidth = -1
			lHeight = -1
			For i = 0 To oLocField.Alternatives.Count - 1
				' Alternative 0 is drawn in SelectedColor and all later alternatives in BGColor.
				If i = 0 Then
					lBGColor = SelectedColor
				Else
					lBGColor = BGColor
				End If

				oSF = oLocField.Alternatives.ItemByIndex(i).SubFields.ItemByIndex(nSubFieldIndex)
				' Alternatives whose subfield text is empty or lies on another page are not drawn
				' and do not widen the scroll area.
				If Len(oSF.Text) > 0 AndAlso oSF.PageIndex = m_CurrentDisplayPage Then
					m_bAutomaticZoneAdd = True
					strSubFieldInfoText = ""
					Select Case m_eZoneInformation
						Case Galtarix.Locator.IDocumentViewer.eZoneInformation.Confidence
							strSubFieldInfoText = oSF.Confidence.ToString("0.00%")
						Case Galtarix.Locator.IDocumentViewer.eZoneInformation.None
							strSubFieldInfoText = ""
						Case Galtarix.Locator.IDocumentViewer.eZoneInformation.SubfieldName
							strSubFieldInfoText = oSF.Name
					End Select
					oZone = MpsViewer1.Zones.Append(oSF.Left, oSF.Top, oSF.Width, oSF.Height, strSubFieldInfoText)
					m_bAutomaticZoneAdd = False

					oZone.Transparent = True
					oZone.BackgroundColor = lBGColor
					oZone.TextBackColor = lBGColor
					oZone.BorderVisible = False

					' Bounding-box merge across alternatives, so scrolling covers every drawn copy
					' of the subfield.
					If oSF.Left < nLeft Then
						If lWidth <> -1 Then lWidth = lWidth + nLeft - oSF.Left
						nLeft = oSF.Left
					End If
					If oSF.Top < nTop Then
						If lHeight <> -1 Then lHeight = lHeight + nTop - oSF.Top
						nTop = oSF.Top
					End If
					If (oSF.Left + oSF.Width > nLeft + lWidth) Then lWidth = oSF.Left + oSF.Width - nLeft
					If (oSF.Top + oSF.Height > nTop + lHeight) Then lHeight = oSF.Top + oSF.Height - nTop
				End If
			Next
			If bScrollTo AndAlso lWidth <> -1 Then
				MpsViewer1.MakeRectangleVisible(nLeft, nTop, lWidth, lHeight, 20)
			End If
		Else 'Display the subfield in the current alternative
			' This path ignores nSubFieldIndex and BGColor. It draws the subfield chosen by
			' m_CurrentAlternativeIndex and m_CurrentAlternativeSubFieldIndex in SelectedColor,
			' and both indexes must be valid.
			DisplaySubFieldAlternative(oLocField.Alternatives.ItemByIndex(m_CurrentAlternativeIndex).SubFields.ItemByIndex(m_CurrentAlternativeSubFieldIndex), SelectedColor, bScrollTo)
		End If
	End Sub

End Class
