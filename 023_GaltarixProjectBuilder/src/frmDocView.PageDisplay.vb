' Shows one page of the current XDoc in the image viewer and overlays highlight zones on it,
' according to the form's highlight state. A call first checks the page number and updates the
' page counter. It reloads the image only when the page changes or a reload is forced, and keeps
' the scroll position. It then refreshes the text pane and the previous/next buttons, and tells
' the observer about the image and the page. Keywords and special rectangles are drawn next.
' Finally the code branches on m_HighlightMode: locator modes draw alternatives or subfields,
' table modes hand the first alternative's table to DisplayTable, and the all-fields mode draws
' one zone per field or table row on the page.
Option Strict Off
Option Explicit On
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Stat
Imports Galtarix.Cascade.TableLoc
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.Viewer
Imports Infragistics.Win.UltraWinToolbars
Imports System.Drawing.Printing
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.Cascade.AFC
Imports Galtarix.Cascade.AxStat2
Imports Galtarix.OEM
Imports Galtarix.ProjectExtension.Common
Imports Galtarix.ProjectExtension.UI
Imports Infragistics.Win.UltraWinTree
Imports Galtarix.Recognizer
Imports Galtarix.Cascade.TextEdit
Imports Galtarix.Locator
Imports Galtarix.Shared


Partial Public Class frmDocView
    Inherits System.Windows.Forms.Form
    Implements Galtarix.Locator.IDocumentViewer, Galtarix.Locator.IDocumentViewerProperties, Galtarix.Locator.IViewerControl

#Region "Declarations"

#End Region

#Region "IViewerControl Implementations"

    ''' <summary>
    ''' PageNr is zero-based. Passing -1 redraws the current page, and bLoadImage forces the image
    ''' to reload even when the page has not changed. If there is no document, or the page is out of
    ''' range, nothing happens at all, not even a status bar update.
    ''' </summary>
    Public Sub DisplayXDocPage(ByVal PageNr As Integer, Optional ByVal bLoadImage As Boolean = False) Implements Galtarix.Locator.IViewerControl.DisplayXDocPage

        Dim s As String = ""
        Dim stbtn As StateButtonTool

        ' Passing -1 lets callers redraw the current page after the highlight state changes,
        ' without knowing which page is shown.
        If PageNr = -1 Then
            PageNr = m_CurrentDisplayPage
        End If

        Dim clr As UInt32

        ' The range is checked against CDoc.Pages, and the same count drives the counter text and
        ' the next-button test below.
        If (Not m_CurrentXDoc Is Nothing) AndAlso (PageNr >= 0 And PageNr < m_CurrentXDoc.CDoc.Pages.Count) Then
            ' The counter is one-based for display, so index 0 of a 3-page document shows "1 / 3".
            StatusBarPanel3.Text = (PageNr + 1) & " / " & m_CurrentXDoc.CDoc.Pages.Count
            ' The image is replaced only here; on a plain redraw the loaded image is kept and only
            ' the zones further down are rebuilt.
            If m_CurrentDisplayPage <> PageNr Or bLoadImage Then

                stbtn = CType(UltraToolbarsManager1.Tools("ShowImageBW"), StateButtonTool)

                Dim nScrollOffsetX As Integer
                Dim nScrollOffsetY As Integer

                ' The offsets are read before the document is swapped and restored with ScrollTo
                ' afterwards, so paging through a document keeps the same viewport instead of
                ' jumping.
                nScrollOffsetX = MpsViewer1.ScrollOffsetX
                nScrollOffsetY = MpsViewer1.ScrollOffsetY

                ' This must be set before the image is fetched, because both the bitonal branch
                ' and AssignDocument read m_CurrentDisplayPage.
                m_CurrentDisplayPage = PageNr

                ' A bitonal copy is shown only when the ShowImageBW toggle is checked and the
                ' image is in colour, using the project's ColorConversion setting; otherwise
                ' AssignDocument loads the page as it is.
                If stbtn.Checked AndAlso IsImageColor(Nothing) Then
                    MpsViewer1.Document = m_CurrentXDoc.CDoc.Pages.ItemByIndex(m_CurrentDisplayPage).GetBitonalImage(pfrmMain.Project.ColorConversion)
                Else
                    AssignDocument(m_CurrentDisplayPage)
                End If

                MpsViewer1.ScrollTo(nScrollOffsetX, nScrollOffsetY)

            End If

            ' This runs on every call, even when the image was not reloaded. The text pane is
            ' filled from the XDoc page when the document has representations, and emptied
            ' otherwise.
            If m_CurrentXDoc.Representations.Count > 0 Then
                SetTextFromXDocPage(m_CurrentXDoc.Pages.ItemByIndex(m_CurrentDisplayPage))
            Else
                SetText("")
            End If

            Dim bNextButtonEnabled As Boolean = False
            Dim bPrevButtonEnabled As Boolean = False

            ' For example, with 3 pages, page 0 disables Prev and enables Next, and page 2 does
            ' the reverse; a single-page document disables both.
            If PageNr > 0 Then
                bPrevButtonEnabled = True
            End If

            If PageNr < m_CurrentXDoc.CDoc.Pages.Count - 1 Then
                bNextButtonEnabled = True
            End If

            UltraToolbarsManager1.Tools("PrevPage").SharedProps.Enabled = bPrevButtonEnabled
            UltraToolbarsManager1.Tools("NextPage").SharedProps.Enabled = bNextButtonEnabled

            ' With no image loaded, the text view is brought forward and the method stops, so no
            ' zones are drawn and the observer is not notified.
            If MpsViewer1.Document Is Nothing Then
                MakeTextVisible()
                Exit Sub
            End If

            ' All zones are cleared on each call, so every highlight below is rebuilt from the
            ' current mode and index fields.
            MpsViewer1.Zones.Clear()

            ' The observer hears about the image change and then the page change, with the
            ' zero-based page and the page count, even when only the zones were redrawn.
            If Not m_ViewerObserver Is Nothing Then
                m_ViewerObserver.ViewerImageChanged()
            End If
            If Not m_ViewerObserver Is Nothing Then
                m_ViewerObserver.ViewerPageChanged(PageNr, m_CurrentXDoc.CDoc.Pages.Count)
            End If

            Dim iBestConfAlt As Integer
            Dim f As CscXDocField
            Dim field As CscXDocField

            Dim fieldAlt As CscXDocFieldAlternative
            Dim clrBg As UInt32

            Dim alt As CscXDocFieldAlternative

            ' Keywords and special rectangles are drawn before the mode branch, so they appear in
            ' every mode, including cscHighlightNone.
            DisplayKeywords()
            If (m_SpecialRects.Length > 0) Then
                DisplaySpecialRects()
            End If

            ' Each locator and table case exits after drawing; only cscHighlightAllFields falls
            ' through to the per-field loop at the end.
            Select Case m_HighlightMode
                Case eHighlightMode.cscHighlightNone
                    Exit Sub

                Case eHighlightMode.cscHighlightOneLocatorField

                    ' An index past the end of Locators ends the call; no lower bound is checked
                    ' here.
                    If m_CurrentXDoc.Locators.Count <= m_CurrentLocatorIndex Then
                        Exit Sub
                    End If

                    f = m_CurrentXDoc.Locators.ItemByIndex(m_CurrentLocatorIndex)

                    Select Case m_LocatorHighlightMode

                        Case eLocatorHighlightMode.lhHighlightAllAlternatives

                            ' The sentinel sits below any real confidence, so the first
                            ' alternative is always taken. Because the test is strictly greater,
                            ' ties keep the earlier index: confidences 40, 90, 90 pick index 1.
                            ' With no alternatives, BestMatch stays -1 and nothing is drawn.
                            iBestConfAlt = -999999

                            Dim BestMatch As Integer = -1

                            If m_CurrentAlternativeIndex = -1 Then

                                ' With no alternative selected (-1), the best-confidence
                                ' alternative is drawn blue and marked as selected, and all the
                                ' others are drawn red.
                                For a As Integer = 0 To f.Alternatives.Count - 1

                                    fieldAlt = f.Alternatives.ItemByIndex(a)

                                    If fieldAlt.Confidence > iBestConfAlt Then
                                        iBestConfAlt = fieldAlt.Confidence
                                        BestMatch = a
                                    End If
                                Next

                                For a As Integer = 0 To f.Alternatives.Count - 1
                                    fieldAlt = f.Alternatives.ItemByIndex(a)
                                    If BestMatch = a Then
                                        clr = Convert.ToUInt32(RGB(128, 128, 255))
                                        DisplayAlternative(fieldAlt, clr, True)
                                    Else
                                        clr = Convert.ToUInt32(RGB(255, 128, 128))
                                        DisplayAlternative(fieldAlt, clr, False)
                                    End If
                                Next a
                            ElseIf m_bShowAllAlternatives Then
                                ' With a selection and the show-all flag set, the selected
                                ' alternative is drawn green and marked, and the rest are drawn
                                ' blue.
                                For a As Integer = 0 To f.Alternatives.Count - 1
                                    fieldAlt = f.Alternatives.ItemByIndex(a)
                                    If m_CurrentAlternativeIndex = a Then
                                        clr = Convert.ToUInt32(RGB(128, 255, 128))
                                        DisplayAlternative(fieldAlt, clr, True)
                                    Else
                                        clr = Convert.ToUInt32(RGB(128, 128, 255))
                                        DisplayAlternative(fieldAlt, clr, False)
                                    End If
                                Next a
                            Else

                                ' Without show-all, only the selected alternative is drawn, and
                                ' only if its index is inside the list.
                                If (0 <= m_CurrentAlternativeIndex) And (m_CurrentAlternativeIndex < f.Alternatives.Count) Then

                                    fieldAlt = f.Alternatives.ItemByIndex(m_CurrentAlternativeIndex)
                                    clr = Convert.ToUInt32(RGB(128, 255, 128))
                                    DisplayAlternative(fieldAlt, clr, True)

                                End If
                            End If

                        Case eLocatorHighlightMode.lhHighlightOneAlternative

                            ' A locator with no alternatives leaves only the keywords and special
                            ' rectangles on screen.
                            If f.Alternatives.Count = 0 Then
                                Exit Sub
                            End If

                            alt = Nothing

                            ' -1 falls back to the first alternative, drawn blue on blue. A chosen
                            ' index 0 gets green, and any higher index gets blue, both on a green
                            ' background. An index past the end leaves alt as Nothing, and nothing
                            ' is drawn.
                            If m_CurrentAlternativeIndex = -1 Then
                                alt = f.Alternatives.ItemByIndex(0)
                                clr = Convert.ToUInt32(RGB(128, 128, 255))
                                clrBg = Convert.ToUInt32(RGB(128, 128, 255))
                            ElseIf m_CurrentAlternativeIndex < f.Alternatives.Count Then
                                alt = f.Alternatives.ItemByIndex(m_CurrentAlternativeIndex)
                                If m_CurrentAlternativeIndex > 0 Then
                                    clr = Convert.ToUInt32(RGB(128, 128, 255))
                                Else
                                    clr = Convert.ToUInt32(RGB(128, 255, 128))
                                End If
                                clrBg = Convert.ToUInt32(RGB(128, 255, 128))
                            End If

                            If Not alt Is Nothing Then
                                If m_bShowAllAlternatives Then
                                    DisplayAlternativeWithSubFields(alt, m_CurrentAlternativeSubFieldIndex, clr, clrBg, True)
                                Else
                                    ' Without show-all, only the subfield at
                                    ' m_CurrentAlternativeSubFieldIndex is drawn, always green,
                                    ' replacing the colour picked above; that subfield index is
                                    ' not range-checked here.
                                    clr = Convert.ToUInt32(RGB(128, 255, 128))
                                    DisplaySubFieldAlternative(alt.SubFields.ItemByIndex(m_CurrentAlternativeSubFieldIndex), clr, True)
                                End If
                            End If

                        Case eLocatorHighlightMode.lhHighlightOneSubfield
                            clr = Convert.ToUInt32(RGB(128, 128, 255))
                            clrBg = Convert.ToUInt32(RGB(128, 255, 128))
                            ' This mode passes the whole locator field, not one alternative, so
                            ' the subfield choice spans the field's alternatives.
                            DisplaySubField(f, m_CurrentAlternativeSubFieldIndex, clr, clrBg, m_bShowAllAlternatives, True)
                            Exit Sub

                    End Select

                    Exit Sub

                Case eHighlightMode.tblHighlightOneLocatorField

                    iBestConfAlt = -999999

                    If m_CurrentXDoc.Locators.Count <= m_CurrentLocatorIndex Then
                        Exit Sub
                    End If

                    field = m_CurrentXDoc.Locators.ItemByIndex(m_CurrentLocatorIndex)

                    Dim BestMatch As Integer = -1

                    ' -1 draws nothing in this mode. A valid index switches m_HighlightMode to
                    ' tblHighlightOneCell for good, so the next call, such as a page change, takes
                    ' the one-cell branch and decodes the index there.
                    If m_CurrentAlternativeIndex = -1 Then

                    ElseIf (0 <= m_CurrentAlternativeIndex) And (m_CurrentAlternativeIndex < field.Alternatives.Count) Then

                        fieldAlt = field.Alternatives.ItemByIndex(m_CurrentAlternativeIndex)
                        clr = Convert.ToUInt32(RGB(128, 255, 128))

                        m_HighlightMode = eHighlightMode.tblHighlightOneCell

                        DisplayTable(fieldAlt.Table, -1, -1)

                    End If

                    Exit Sub

                Case eHighlightMode.tblHighlightOneFieldTable

                    If m_CurrentXDoc.Locators.Count <= m_CurrentLocatorIndex Then
                        Exit Sub
                    End If

                    field = m_CurrentXDoc.Locators.ItemByIndex(m_CurrentLocatorIndex)

                    If field.Alternatives.Count = 0 Then
                        Exit Sub
                    End If

                    ' All the table modes below use only the first alternative's table, and they
                    ' exit quietly when the locator has no alternatives or that alternative has no
                    ' table.
                    Dim tbl As CscXDocTable = field.Alternatives.ItemByIndex(0).Table

                    If tbl Is Nothing Then
                        Exit Sub
                    End If

                    DisplayTable(tbl, -1, -1)

                    Exit Sub

                Case eHighlightMode.tblHighlightOneFieldOneColumn

                    If m_CurrentXDoc.Locators.Count <= m_CurrentLocatorIndex Then
                        Exit Sub
                    End If

                    field = m_CurrentXDoc.Locators.ItemByIndex(m_CurrentLocatorIndex)

                    If field.Alternatives.Count = 0 Then
                        Exit Sub
                    End If

                    Dim tbl As CscXDocTable = field.Alternatives.ItemByIndex(0).Table

                    If tbl Is Nothing Then
                        Exit Sub
                    End If

                    ' Column mode passes the alternative index unchanged as the third argument and
                    ' -1 as the second.
                    DisplayTable(tbl, -1, m_CurrentAlternativeIndex)

                    Exit Sub

                Case eHighlightMode.tblHighlightOneCell

                    Dim tbl As CscXDocTable = Nothing

                    If m_CurrentXDoc.Locators.Count <= m_CurrentLocatorIndex Then
                        Exit Sub
                    End If

                    field = m_CurrentXDoc.Locators.ItemByIndex(m_CurrentLocatorIndex)

                    If field.Alternatives.Count = 0 Then
                        Exit Sub
                    End If

                    tbl = field.Alternatives.ItemByIndex(0).Table

                    If tbl Is Nothing Then
                        Exit Sub
                    End If

                    ' The index packs two values as first*1000 + second. For example, 3004 gives
                    ' CInt(3.004) = 3 and 3004 Mod 1000 = 4; the column and cell modes below
                    ' decode it the same way.
                    DisplayTable(tbl, CInt(m_CurrentAlternativeIndex / 1000), m_CurrentAlternativeIndex Mod 1000)

                    Exit Sub

                Case eHighlightMode.tblHighlightColumn

                    If m_CurrentXDoc.Locators.Count <= m_CurrentLocatorIndex Then
                        Exit Sub
                    End If

                    field = m_CurrentXDoc.Locators.ItemByIndex(m_CurrentLocatorIndex)

                    If field.Alternatives.Count = 0 Then
                        Exit Sub
                    End If

                    Dim tbl As CscXDocTable = field.Alternatives.ItemByIndex(0).Table

                    If tbl Is Nothing Then
                        Exit Sub
                    End If

                    DisplayTable(tbl, CInt(m_CurrentAlternativeIndex / 1000), m_CurrentAlternativeIndex Mod 1000)

                    Exit Sub

                Case eHighlightMode.tblHighlightTable

                    If m_CurrentXDoc.Locators.Count <= m_CurrentLocatorIndex Then
                        Exit Sub
                    End If

                    field = m_CurrentXDoc.Locators.ItemByIndex(m_CurrentLocatorIndex)

                    If field.Alternatives.Count = 0 Then
                        Exit Sub
                    End If

                    Dim tbl As CscXDocTable = field.Alternatives.ItemByIndex(0).Table

                    If tbl Is Nothing Then
                        Exit Sub
                    End If

                    ' Table mode passes the whole index as the second argument and -1 as the
                    ' third, the reverse of column mode.
                    DisplayTable(tbl, m_CurrentAlternativeIndex, -1)

                    Exit Sub

                Case eHighlightMode.tblHighlightTableCells

                    If m_CurrentXDoc.Locators.Count <= m_CurrentLocatorIndex Then
                        Exit Sub
                    End If

                    field = m_CurrentXDoc.Locators.ItemByIndex(m_CurrentLocatorIndex)

                    If field.Alternatives.Count = 0 Then
                        Exit Sub
                    End If

                    Dim tbl As CscXDocTable = field.Alternatives.ItemByIndex(0).Table

                    If tbl Is Nothing Then
                        Exit Sub
                    End If

                    DisplayTable(tbl, CInt(m_CurrentAlternativeIndex / 1000), m_CurrentAlternativeIndex Mod 1000)

                    Exit Sub

                ' This is the only mode that reaches the field loop; any value not listed exits
                ' through Case Else.
                Case eHighlightMode.cscHighlightAllFields

                Case Else
                    Exit Sub

            End Select
            'draw rectangle for each field
            Dim j As Integer
            Dim selZone As MpsSelectionZone

            ' Table fields get one zone for each row that touches this page; every other field
            ' gets a single zone.
            For j = 0 To m_CurrentXDoc.Fields.Count - 1

                f = m_CurrentXDoc.Fields.ItemByIndex(j)

                If f.FieldType = CscExtractionFieldType.cscExtractionFieldTypeTable Then

                    Dim bFirstCell As Boolean

                    Dim k As Integer

                    For k = 0 To f.Table.Rows.Count - 1

                        Dim tblrow As CscXDocTableRow = f.Table.Rows.ItemByIndex(k)

                        ' Rows are skipped unless they span the shown page, so a row covering
                        ' pages 1 to 3 appears on page 2.
                        If tblrow.StartPage > m_CurrentDisplayPage OrElse tblrow.EndPage < m_CurrentDisplayPage Then
                            Continue For
                        End If

                        ' The label joins only the cells on this page after the zero-based row
                        ' number, for example "2: A, B". bFirstCell keeps a comma from leading the
                        ' list.
                        Dim rowText As String = (k).ToString() + ": "

                        bFirstCell = True

                        For l As Integer = 0 To tblrow.Cells.Count - 1

                            Dim tblcell As CscXDocTableCell = tblrow.Cells.ItemByIndex(l)

                            If tblcell.PageIndex = m_CurrentDisplayPage Then

                                If bFirstCell Then
                                    bFirstCell = False
                                Else
                                    rowText += ", "
                                End If

                                rowText += tblcell.Text

                            End If

                        Next

                        ' The flag is raised only for the length of the Append call and lowered
                        ' right after, so it is true only while these automatic zones are being
                        ' added.
                        m_bAutomaticZoneAdd = True
                        ' The row's bounds are read for the shown page, because a row can span
                        ' several pages with different geometry on each.
                        selZone = MpsViewer1.Zones.Append(tblrow.Left(m_CurrentDisplayPage), tblrow.Top(m_CurrentDisplayPage), tblrow.Width(m_CurrentDisplayPage), tblrow.Height(m_CurrentDisplayPage), "")
                        m_bAutomaticZoneAdd = False

                        selZone.Transparent = True

                        ' The selected field is drawn green and scrolled into view with a margin
                        ' of 20; index -1 (no selection) turns every zone green; all the others
                        ' are drawn blue.
                        If m_CurrentFieldIndex = j Then
                            selZone.BackgroundColor = Convert.ToUInt32(RGB(128, 255, 128))
                            selZone.TextBackColor = Convert.ToUInt32(RGB(128, 255, 128))
                            MpsViewer1.MakeRectangleVisible(tblrow.Left(m_CurrentDisplayPage), tblrow.Top(m_CurrentDisplayPage), tblrow.Width(m_CurrentDisplayPage), tblrow.Height(m_CurrentDisplayPage), 20)
                        ElseIf m_CurrentFieldIndex = -1 Then
                            selZone.BackgroundColor = Convert.ToUInt32(RGB(128, 255, 128))
                            selZone.TextBackColor = Convert.ToUInt32(RGB(128, 255, 128))
                        Else
                            selZone.BackgroundColor = Convert.ToUInt32(RGB(128, 128, 255))
                            selZone.TextBackColor = Convert.ToUInt32(RGB(128, 128, 255))
                        End If

                        ' Zones are transparent and have no border; the visible text comes from
                        ' StringTag.
                        selZone.BorderVisible = False
                        selZone.TextVisible = True
                        selZone.StringTag = rowText

                    Next k

                Else

                    Dim nFieldPageIndex As Integer

                    ' The field's page comes from its first word when it has words, and from the
                    ' field's own PageIndex otherwise.
                    If f.Words.Count = 0 Then
                        nFieldPageIndex = f.PageIndex
                    Else
                        nFieldPageIndex = f.Words.ItemByIndex(0).PageIndex
                    End If

                    If nFieldPageIndex <> m_CurrentDisplayPage Then
                        Continue For
                    End If

                    m_bAutomaticZoneAdd = True
                    selZone = MpsViewer1.Zones.Append(f.Left, f.Top, f.Width, f.Height, "")
                    m_bAutomaticZoneAdd = False

                    selZone.Transparent = True

                    If m_CurrentFieldIndex = j Then
                        selZone.BackgroundColor = Convert.ToUInt32(RGB(128, 255, 128))
                        selZone.TextBackColor = Convert.ToUInt32(RGB(128, 255, 128))
                        MpsViewer1.MakeRectangleVisible(f.Left, f.Top, f.Width, f.Height, 20)
                    ElseIf m_CurrentFieldIndex = -1 Then
                        selZone.BackgroundColor = Convert.ToUInt32(RGB(128, 255, 128))
                        selZone.TextBackColor = Convert.ToUInt32(RGB(128, 255, 128))
                    Else
                        selZone.BackgroundColor = Convert.ToUInt32(RGB(128, 128, 255))
                        selZone.TextBackColor = Convert.ToUInt32(RGB(128, 128, 255))
                    End If

                    selZone.BorderVisible = False
                    selZone.TextVisible = True
                    ' The label reads as the name, a colon, and the quoted text, for example
                    ' Total:"12.50".
                    selZone.StringTag = f.Name + ":""" + f.Text + """"

                End If

            Next

        End If

    End Sub

#End Region

End Class
