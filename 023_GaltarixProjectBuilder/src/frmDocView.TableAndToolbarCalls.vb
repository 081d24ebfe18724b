' Draws table highlights as selection zones on the image viewer and handles the toolbar actions
' for zoom, paging, status text and switching between the image view and the text view.
' DisplayTable reads geometry from an XDoc table and appends one coloured zone per cell, column or
' row, depending on m_HighlightMode. The view-switching methods keep two things in step: which of
' MpsViewer1 and RichTextBox1 is visible, and the checked state of the image popup menu, its Color
' and BW buttons and the Show Text button. While they change checked states in code, they raise
' m_ToolbarWasClicked or m_FromMakeTextVisible. SwitchToImagePopupMenu does nothing while
' m_ToolbarWasClicked is set, so a programmatic check cannot restart the image switch.
Option Strict On
Option Explicit On 

Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator
Imports Galtarix.Locator.LocatorControls.Viewer
Partial Public Class frmDocView
    Inherits System.Windows.Forms.Form
    Implements IDocumentViewer, IDocumentViewerProperties, IViewerControl

#Region "Private Members"

#End Region

    ''' <summary>
    '''   Highlights a table
    ''' </summary>
    Private Sub DisplayTable(ByVal oTable As CscXDocTable, ByVal SelectedCol As Integer, ByVal SelectedRow As Integer)
        Dim lColor As Integer
        Dim lBkg2 As Integer
        Dim lBkg3 As Integer
        Dim lHighlight As Integer
        Dim nRow As Integer
        Dim nCol As Integer
        Dim oRow As CscXDocTableRow
        Dim oCell As CscXDocTableCell
        Dim oCol As CscXDocTableColumn

        Dim oZone As Memphis.Viewer.MpsSelectionZone

        ' Black border colour. RGB returns an Integer, and each colour is cast to UInt32 because
        ' the zone properties take that type.
        lColor = RGB(0, 0, 0)

        'The two cosmetic background colors for the table
        lBkg2 = RGB(249, 246, 211)
        lBkg3 = RGB(253, 233, 146)
        lHighlight = RGB(243, 177, 66)

        ' The flag is True only while this method appends zones, so code that reads it can tell
        ' these table zones apart from zones added in other ways.
        m_bAutomaticZoneAdd = True

        Select Case Me.m_HighlightMode
            Case eHighlightMode.Cell
                ' Draws every cell on the displayed page, banded by row: odd rows get lBkg2 and
                ' even rows get lBkg3. For example, row 0 gets lBkg3 and row 1 gets lBkg2.
                For nRow = 0 To oTable.Rows.Count - 1
                    oRow = oTable.Rows.ItemByIndex(nRow)
                    For nCol = 0 To oRow.Cells.Count - 1
                        oCell = oRow.Cells.ItemByIndex(nCol)
                        ' Only show the highlights based on the page displayed
                        ' Note: this does not exactly work for vertically
                        'stacked multi-page tables
                        If oCell.PageIndex = Me.m_CurrentDisplayPage Then
                            ' Cell coordinates are used directly because cells carry a single
                            ' PageIndex. Columns and rows, by contrast, take the page as an
                            ' argument.
                            oZone = MpsViewer1.Zones.Append(oCell.Left, oCell.Top, oCell.Width, oCell.Height, "")
                            If ((nRow Mod 2) = 1) Then
                                oZone.BackgroundColor = CType(lBkg2, UInt32)
                            Else
                                oZone.BackgroundColor = CType(lBkg3, UInt32)
                            End If
                            oZone.BorderWidth = 1
                            ' Transparent zones keep the page image readable under the colour. The
                            ' border is shown only when contrasted highlighting is on.
                            oZone.Transparent = True
                            oZone.BorderVisible = Me.m_ContrastedHighlighting
                            oZone.BorderColor = CType(lColor, UInt32)
                        End If
                    Next
                Next

            Case eHighlightMode.Column
                ' One zone per column, sized for the displayed page. There is no page filter here,
                ' so every column gets a zone. Only the column equal to SelectedCol is
                ' highlighted, so passing -1 highlights none.
                For nCol = 0 To oTable.Columns.Count - 1
                    oCol = oTable.Columns.ItemByIndex(nCol)
                    oZone = MpsViewer1.Zones.Append(oCol.Left(m_CurrentDisplayPage), oCol.Top(m_CurrentDisplayPage), oCol.Width(m_CurrentDisplayPage), oCol.Height(m_CurrentDisplayPage), "")
                    If (nCol = SelectedCol) Then
                        oZone.BackgroundColor = CType(lHighlight, UInt32)
                    Else
                        oZone.BackgroundColor = CType(lBkg2, UInt32)
                    End If
                    oZone.BorderWidth = 1
                    oZone.Transparent = True
                    oZone.BorderVisible = Me.m_ContrastedHighlighting
                    oZone.BorderColor = CType(lColor, UInt32)
                Next

            Case eHighlightMode.ColumnAlternating
                For nCol = 0 To oTable.Columns.Count - 1
                    oCol = oTable.Columns.ItemByIndex(nCol)
                    oZone = MpsViewer1.Zones.Append(oCol.Left(m_CurrentDisplayPage), oCol.Top(m_CurrentDisplayPage), oCol.Width(m_CurrentDisplayPage), oCol.Height(m_CurrentDisplayPage), "")
                    ' SelectedRow = -1 gives plain banding: odd columns get lBkg2 and even columns
                    ' get lBkg3.
                    If SelectedRow = -1 Then
                        If ((nCol Mod 2)) = 1 Then
                            oZone.BackgroundColor = CType(lBkg2, UInt32)
                        Else
                            oZone.BackgroundColor = CType(lBkg3, UInt32)
                        End If
                    Else
                        ' Otherwise this is an inclusive range from SelectedCol to SelectedRow.
                        ' For example, SelectedCol = 1 and SelectedRow = 3 highlight columns 1, 2
                        ' and 3 and colour the rest lBkg2. If SelectedCol is greater than
                        ' SelectedRow, nothing is highlighted.
                        If nCol >= SelectedCol And nCol <= SelectedRow Then
                            oZone.BackgroundColor = CType(lHighlight, UInt32)
                        Else
                            oZone.BackgroundColor = CType(lBkg2, UInt32)
                        End If
                    End If
                    oZone.BorderWidth = 1
                    oZone.Transparent = True
                    oZone.BorderVisible = Me.m_ContrastedHighlighting
                    oZone.BorderColor = CType(lColor, UInt32)
                Next

            Case eHighlightMode.Row
                ' One zone per row. Only the row equal to SelectedRow gets the highlight colour.
                For nRow = 0 To oTable.Rows.Count - 1
                    oRow = oTable.Rows.ItemByIndex(nRow)
                    oZone = MpsViewer1.Zones.Append(oRow.Left(m_CurrentDisplayPage), oRow.Top(m_CurrentDisplayPage), oRow.Width(m_CurrentDisplayPage), oRow.Height(m_CurrentDisplayPage), "")
                    If (nRow = SelectedRow) Then
                        oZone.BackgroundColor = CType(lHighlight, UInt32)
                    Else
                        oZone.BackgroundColor = CType(lBkg2, UInt32)
                    End If
                    oZone.BorderWidth = 1
                    oZone.Transparent = True
                    oZone.BorderVisible = Me.m_ContrastedHighlighting
                    oZone.BorderColor = CType(lColor, UInt32)
                Next

            Case eHighlightMode.RowAlternating
                For nRow = 0 To oTable.Rows.Count - 1
                    oRow = oTable.Rows.ItemByIndex(nRow)
                    ' Rows with no width on the displayed page get no zone, so this mode draws
                    ' only rows that have geometry on that page.
                    If oRow.Width(m_CurrentDisplayPage) > 0 Then
                        oZone = MpsViewer1.Zones.Append(oRow.Left(m_CurrentDisplayPage), oRow.Top(m_CurrentDisplayPage), oRow.Width(m_CurrentDisplayPage), oRow.Height(m_CurrentDisplayPage), "")
                        If SelectedRow = -1 Then
                            If ((nRow Mod 2) = 1) Then
                                oZone.BackgroundColor = CType(lBkg2, UInt32)
                            Else
                                oZone.BackgroundColor = CType(lBkg3, UInt32)
                            End If
                        Else
                            ' Same inclusive range as the column-alternating case, applied to row
                            ' indexes. For example, 2 and 4 highlight rows 2, 3 and 4.
                            If nRow >= SelectedCol And nRow <= SelectedRow Then
                                oZone.BackgroundColor = CType(lHighlight, UInt32)
                            Else
                                oZone.BackgroundColor = CType(lBkg2, UInt32)
                            End If
                        End If
                        oZone.BorderWidth = 1
                        oZone.Transparent = True
                        oZone.BorderVisible = Me.m_ContrastedHighlighting
                        oZone.BorderColor = CType(lColor, UInt32)
                    End If
                Next

            Case eHighlightMode.Select
                'Highlights 1 cell
                For nRow = 0 To oTable.Rows.Count - 1
                    oRow = oTable.Rows.ItemByIndex(nRow)
                    For nCol = 0 To oRow.Cells.Count - 1
                        oCell = oRow.Cells.ItemByIndex(nCol)
                        ' Only show the highlights based on the page displayed
                        ' Note: this does not exactly work for vertically
                        'stacked multi-page tables
                        If oCell.PageIndex = m_CurrentDisplayPage Then
                            oZone = MpsViewer1.Zones.Append(oCell.Left, oCell.Top, oCell.Width, oCell.Height, "")
                            If nRow = SelectedRow And nCol = SelectedCol Then
                                oZone.BackgroundColor = CType(lHighlight, UInt32)
                            Else
                                oZone.BackgroundColor = CType(lBkg2, UInt32)
                            End If
                            oZone.BorderWidth = 1
                            oZone.Transparent = True
                            oZone.BorderVisible = m_ContrastedHighlighting
                            oZone.BorderColor = CType(lColor, UInt32)
                        End If
                    Next
                Next
        End Select

        ' Reset after all appends, so later zone additions are no longer counted as table
        ' highlights.
        m_bAutomaticZoneAdd = False
    End Sub

#Region "Toolbar calls for zoom, page, image/text state"

    ''' <summary>
    ''' Zooms whichever view is visible. For the text box the limit is checked before the 0.1 step,
    ''' so a factor of 1.95 passes the check and becomes 2.05. The result can therefore go slightly
    ''' past 2.
    ''' </summary>
    Private Sub OnZoomIn()
        If MpsViewer1.Visible Then
            MpsViewer1.ZoomIn()
        Else
            If RichTextBox1.ZoomFactor < 2 Then
                RichTextBox1.ZoomFactor += 0.1F
            End If
        End If
    End Sub

    Private Sub OnZoomOut()
        If MpsViewer1.Visible Then
            MpsViewer1.ZoomOut()
        Else
            ' Same rule on the way down: 0.85 passes the check and becomes 0.75.
            If RichTextBox1.ZoomFactor > 0.8 Then
                RichTextBox1.ZoomFactor -= 0.1F
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies only to the image viewer. In text mode the toolbar disables this tool, and the call
    ''' does nothing.
    ''' </summary>
    Private Sub OnBestFit()
        If MpsViewer1.Visible Then
            MpsViewer1.ZoomMode = Memphis.Viewer.MpsZoomMode.mpsZoomBestFit
        End If
    End Sub

    Private Sub OnFitToWidth()
        If MpsViewer1.Visible Then
            MpsViewer1.ZoomMode = Memphis.Viewer.MpsZoomMode.mpsZoomFitToWidth
        End If
    End Sub

    Private Sub OnNextPage()
        ' After the page changes, the colour flag is read again because pages can differ. The BW
        ' tool is enabled only when images are enabled, the page is in colour and a document is
        ' loaded.
        DisplayXDocPage(m_CurrentDisplayPage + 1, False)
        m_bOriginalImageIsColor = IsImageColor(Nothing)
        UltraToolbarsManager1.Tools("ShowImageBW").SharedProps.Enabled = (m_ImageEnabled And m_bOriginalImageIsColor And (Not m_CurrentXDoc Is Nothing))
    End Sub

    Private Sub OnPrevPage()
        DisplayXDocPage(m_CurrentDisplayPage - 1, False)
        m_bOriginalImageIsColor = IsImageColor(Nothing)
        UltraToolbarsManager1.Tools("ShowImageBW").SharedProps.Enabled = (m_ImageEnabled And m_bOriginalImageIsColor And (Not m_CurrentXDoc Is Nothing))
    End Sub

#End Region

    ''' <summary>
    ''' Path is ByRef but is only read. Panel 0 shows the path and StatusBarPanel2 shows the
    ''' resolution. StatusBarPanel3 shows a one-based page number, so m_CurrentDisplayPage = 2 in a
    ''' 7-page document shows "3 / 7". Without a document or an XDoc, the panels show "- / -".
    ''' </summary>
    Private Sub DisplayFilename(ByRef Path As String)
        m_CurrentFilename = Path
        ' Display filename and DPI, if possible.
        StatusBar1.Panels.Item(0).Text = Path
        If MpsViewer1.Document Is Nothing Then
            StatusBarPanel2.Text = "- / -"
        Else
            StatusBarPanel2.Text = MpsViewer1.DocProps.XRes & "dpi / " & MpsViewer1.DocProps.YRes & "dpi"
        End If
        ' Display page, if possible.
        If (m_CurrentXDoc Is Nothing) Then
            StatusBarPanel3.Text = "- / -"
        Else
            StatusBarPanel3.Text = CType(m_CurrentDisplayPage + 1, String) & " / " & m_CurrentXDoc.CDoc.Pages.Count
        End If
    End Sub

    ' Color images display again after a restart.
    Private Sub SetImageCheckedStatus()
        Dim popImage As Infragistics.Win.UltraWinToolbars.PopupMenuTool

        popImage = CType(UltraToolbarsManager1.Tools("ShowImagePopupMenu"), Infragistics.Win.UltraWinToolbars.PopupMenuTool)

        ' A page that is not in colour always forces the Color button on, because the BW option is
        ' not offered for it.
        If m_bOriginalImageIsColor = False Then
            popImage.SharedProps.AppearancesSmall.Appearance.Image = popImage.Tools("ShowImageColor").SharedProps.AppearancesSmall.Appearance.Image
            CType(popImage.Tools("ShowImageColor"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
        Else
            If CType(popImage.Tools("ShowImageColor"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True Then
                popImage.SharedProps.AppearancesSmall.Appearance.Image = popImage.Tools("ShowImageColor").SharedProps.AppearancesSmall.Appearance.Image
                m_CurrentImageMode = ImageMode.Color
            ElseIf CType(popImage.Tools("ShowImageBW"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True Then
                popImage.SharedProps.AppearancesSmall.Appearance.Image = popImage.Tools("ShowImageBW").SharedProps.AppearancesSmall.Appearance.Image
                m_CurrentImageMode = ImageMode.BW
            ElseIf m_CurrentImageMode = ImageMode.Color Then
                CType(popImage.Tools("ShowImageColor"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
            ElseIf m_CurrentImageMode = ImageMode.BW Then
                CType(popImage.Tools("ShowImageBW"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
            End If
        End If
        ' The menu is checked with the flag raised. If checking it leads back to
        ' SwitchToImagePopupMenu, that method then does nothing.
        m_ToolbarWasClicked = True
        popImage.Checked = True
        m_ToolbarWasClicked = False

        ' The True argument makes the current page display again in the mode chosen above.
        DisplayXDocPage(m_CurrentDisplayPage, True)
    End Sub

    ''' <summary>
    ''' Shows the image viewer and enables the fit tools. The rotate tools follow EnableRotate, so
    ''' they are turned off again when rotation is not allowed.
    ''' </summary>
    Private Sub SwitchToImage()
        MpsViewer1.Visible = True
        RichTextBox1.Visible = False

        UltraToolbarsManager1.Tools("Best Fit").SharedProps.Enabled = True
        UltraToolbarsManager1.Tools("Fit To Width").SharedProps.Enabled = True

        If EnableRotate Then
            UltraToolbarsManager1.Tools("Rotate Left").SharedProps.Enabled = True
            UltraToolbarsManager1.Tools("Rotate Right").SharedProps.Enabled = True
        Else
            UltraToolbarsManager1.Tools("Rotate Left").SharedProps.Enabled = False
            UltraToolbarsManager1.Tools("Rotate Right").SharedProps.Enabled = False
        End If
    End Sub

    Private Sub SwitchToImagePopupMenu()
        Dim popImage As Infragistics.Win.UltraWinToolbars.PopupMenuTool

        ' Runs only for a real user action, not for Checked changes made under the
        ' m_ToolbarWasClicked guard. It leaves text mode, then shows the image and restores its
        ' colour state.
        If m_ToolbarWasClicked = False Then
            popImage = CType(UltraToolbarsManager1.Tools("ShowImagePopupMenu"), Infragistics.Win.UltraWinToolbars.PopupMenuTool)

            popImage.Checked = True
            m_TextModeSelected = False
            ' Color images display again after a restart.
            SwitchToImage()
            SetImageCheckedStatus()
        End If
    End Sub

    ''' <summary>
    ''' Hides the image viewer and disables the image-only tools. The image menu is then unchecked
    ''' under the guard, so the image-switch path does not start.
    ''' </summary>
    Private Sub SwitchToText()
        MpsViewer1.Visible = False
        RichTextBox1.Visible = True

        UltraToolbarsManager1.Tools("Best Fit").SharedProps.Enabled = False
        UltraToolbarsManager1.Tools("Fit To Width").SharedProps.Enabled = False
        UltraToolbarsManager1.Tools("Rotate Left").SharedProps.Enabled = False
        UltraToolbarsManager1.Tools("Rotate Right").SharedProps.Enabled = False

        m_ToolbarWasClicked = True
        CType(UltraToolbarsManager1.Tools("ShowImagePopupMenu"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Checked = False
        m_ToolbarWasClicked = False
    End Sub

    Private Sub MakeImageVisible()
        ' Returns without changes when images are disabled, or when the user chose text mode while
        ' text display is enabled.
        If (Not m_ImageEnabled) Or (m_TextEnabled And m_TextModeSelected) Then Return
        Dim popImage As Infragistics.Win.UltraWinToolbars.ToolBase

        popImage = UltraToolbarsManager1.Tools("ShowImagePopupMenu")
        CType(popImage, Infragistics.Win.UltraWinToolbars.PopupMenuTool).Checked = True
        ' A page that is not in colour, or a stored Color mode, selects the Color button. Only a
        ' colour page in BW mode selects BW.
        If (m_bOriginalImageIsColor = False) Or (m_CurrentImageMode = ImageMode.Color) Then
            CType(UltraToolbarsManager1.Tools("ShowImageColor"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
        Else
            CType(UltraToolbarsManager1.Tools("ShowImageBW"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Acts only when Show Text is unchecked, so repeated calls change nothing.
    ''' m_FromMakeTextVisible is raised around the check, so handlers of that button can tell a code
    ''' change from a click. After that, the image menu is unchecked.
    ''' </summary>
    Private Sub MakeTextVisible()
        Dim popImage As Infragistics.Win.UltraWinToolbars.ToolBase
        Dim btn As Infragistics.Win.UltraWinToolbars.StateButtonTool

        btn = CType(UltraToolbarsManager1.Tools("Show Text"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
        If btn.Checked = False Then
            m_FromMakeTextVisible = True
            btn.Checked = True
            m_FromMakeTextVisible = False

            popImage = UltraToolbarsManager1.Tools("ShowImagePopupMenu")
            CType(popImage, Infragistics.Win.UltraWinToolbars.PopupMenuTool).Checked = False
        End If
    End Sub
End Class
