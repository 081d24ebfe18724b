' Draws highlight zones over the page shown in the viewer, turns a left click on the page into a
' selected word, and loads each page into the viewer from either its PDF source or its page image.
' SetKeywords and HighlightSpecialRects only store strings; DisplayKeywords and
' DisplaySpecialRects later read them and add coloured zones for the current display page only.
' Both drawing routines hold m_bAutomaticZoneAdd at True while they append zones. The module at
' the end creates one ResourceManager on first use and reads each localized string under the
' culture set through Culture.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System
Imports System.Reflection
Imports Galtarix.Cascade.AFC
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.PDFDocument
Imports Galtarix.Memphis.Viewer
Imports System.IO
Imports System.Text

Partial Public Class frmDocView
    Inherits System.Windows.Forms.Form
    Implements Galtarix.Locator.IDocumentViewer
    Implements Galtarix.Locator.IDocumentViewerProperties
    Implements Galtarix.Locator.IViewerControl

    Friend Enum ImageMode As Integer
        Color = 0
        BW = 1
    End Enum

    Public Enum TooltipMode As Integer
        TTMNothing = 0
        TTMLines = 1
        TTMParagraphs = 2
    End Enum

    'IDocumentViewerProperties


    Private Sub MpsViewer1_MouseDownEvent(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_MouseDownEvent) Handles MpsViewer1.MouseDownEvent
        ' With no document loaded there is nothing to hit-test, so clicks are ignored.
        If m_CurrentXDoc Is Nothing Then
            Return
        End If


        ' x and y are passed to Client2Doc and then to GetWordAtPoint, so the word lookup uses
        ' whatever coordinates Client2Doc leaves in them.
        Dim x As Int32 = e.x
        Dim y As Int32 = e.y
        ' Only button value 1 starts a selection; any other button leaves the selection and events
        ' untouched.
        If e.button = 1 Then
            MpsViewer1.Client2Doc(x, y)
            Dim oWord As CscXDocWord = m_CurrentXDoc.GetWordAtPoint(m_CurrentDisplayPage, x, y)
            ' A click on empty space keeps the previous m_oWords and raises no event.
            If Not oWord Is Nothing Then
                ' A fresh collection is built on each hit, so a click replaces the selection
                ' instead of adding to it.
                m_oWords = New CscXDocWords
                m_oWords.Append(oWord)
                RaiseEvent WordsSelected(m_oWords)
            End If
        End If
    End Sub

    Public Property ReturnWords() As Boolean Implements Galtarix.Locator.IDocumentViewerProperties.ReturnWords
        Get
            Return m_bReturnWords
        End Get
        Set(ByVal Value As Boolean)
            m_bReturnWords = Value
        End Set
    End Property

    ''' <summary>
    ''' Only the exact string "Do it" makes DisplayKeywords draw anything; any other value,
    ''' including an empty one, turns keyword zones off.
    ''' </summary>
    Public Sub SetKeywords(ByVal s As String) Implements Galtarix.Locator.IDocumentViewerProperties.SetKeywords
        m_KeywordString = s
    End Sub

#Region "Das folgende ist aus dem Schwanz von dlgZoneTemplate genommen"

    Private Sub DisplayKeywords()
        If m_KeywordString <> "Do it" Then Exit Sub


        ' m_CurrentXDoc and m_CurrentLocatorIndex are not checked here, so a document must be
        ' loaded and the index must address an existing locator before this runs.
        Dim oField As CscXDocField = m_CurrentXDoc.Locators.ItemByIndex(m_CurrentLocatorIndex)

        Dim nr As Integer
        ' The flag stays True for the whole loop and is cleared only after it, so an exception
        ' from Append leaves it set.
        m_bAutomaticZoneAdd = True
        For nr = 0 To oField.Keywords.Count - 1
            Dim oKw As CscXDocKeyword = oField.Keywords.Item(nr)
            ' Keywords on other pages are skipped, so a call draws only the zones for the page
            ' currently displayed.
            If oKw.PageNr = m_CurrentDisplayPage Then
                Dim zone As MpsSelectionZone

                ' The label is the keyword text plus its confidence as a percentage with two
                ' decimals. A confidence of 0.8734 shows as "Total (87.34%)".
                zone = MpsViewer1.Zones.Append(oKw.Left, oKw.Top, oKw.Width, oKw.Height, oKw.Text & " (" & Format(oKw.Confidence * 100, "0.00") & "%)")

                zone.BorderVisible = False

                ' RGB packs red + green*256 + blue*65536, so this orange is 249 + 40448 + 4259840
                ' = 4300537. The value is positive and fits in UInt32, and the label background
                ' reuses it so the text blends into the fill.
                zone.BackgroundColor = CType(RGB(249, 158, 65), UInt32)
                zone.TextBackColor = CType(RGB(249, 158, 65), UInt32)
            End If
        Next
        m_bAutomaticZoneAdd = False
    End Sub

    Private Sub DisplaySpecialRects()
        ' The string must read "R:G:B:rects", where the rects are separated by "|" and each is
        ' "page;left;top;width;height;label". For example, "255:0:0:0;10;20;100;30;Total" gives
        ' one red zone on page 0 at (10,20), sized 100x30 and labelled Total. With fewer than four
        ' colon parts, oAr(3) throws, and any text after a fourth colon is dropped.
        Dim oAr As String() = m_SpecialRects.Split(CType(":", Char))
        Dim oRcs As String() = oAr(3).Split(CType("|", Char))
        Dim oRc As String
        Dim zone As MpsSelectionZone
        Dim z As Int32
        Dim oRcAr As String()

        m_bAutomaticZoneAdd = True
        ' UBound gives the last index, so a rect list without "|" still runs once for its single
        ' entry.
        For z = 0 To UBound(oRcs)
            oRc = oRcs(z)
            oRcAr = oRc.Split(CType(";", Char))
            ' CType throws on a page field that is not numeric, and a rect with fewer than six ";"
            ' parts fails on the Append line.
            If CType(oRcAr(0), Int32) = m_CurrentDisplayPage Then
                zone = MpsViewer1.Zones.Append(CType(oRcAr(1), Int32), CType(oRcAr(2), Int32), CType(oRcAr(3), Int32), CType(oRcAr(4), Int32), oRcAr(5))

                zone.BorderVisible = False

                ' Each colour part must be 0 to 255, because RGB rejects other values.
                zone.BackgroundColor = Convert.ToUInt32(RGB(CType(oAr(0), Int32), CType(oAr(1), Int32), CType(oAr(2), Int32)))
                zone.TextBackColor = zone.BackgroundColor
            End If
        Next
        m_bAutomaticZoneAdd = False
    End Sub

    ''' <summary>
    ''' The string is parsed only when DisplaySpecialRects runs, so a malformed value fails there
    ''' and not at this call.
    ''' </summary>
    Public Sub HighlightSpecialRects(ByVal s As String) Implements Galtarix.Locator.IDocumentViewerProperties.HighlightSpecialRects
        m_SpecialRects = s
    End Sub
#End Region

    Public Delegate Sub OnClassifySelectionEventHandler(ByVal RichTextBox As RichTextBox)
    Public Delegate Sub OnClassifyParagraphsEventHandler(ByVal RichTextBox As RichTextBox)
    ''' <summary>
    ''' ClassIds is ByRef, so the handler can hand back a per-line class array to the raiser.
    ''' </summary>
    Public Delegate Sub OnClassifyLinesEventHandler(ByVal RichTextBox As RichTextBox, ByRef ClassIds() As Int32)
    Public Delegate Sub OnProcessCurrentDocumentEventHandler(ByVal bClassify As Boolean, ByVal bExtract As Boolean)
    ''' <summary>
    ''' bCancel is ByRef, so a handler can set it to True to tell the raiser to stop the save.
    ''' </summary>
    Public Delegate Sub OnSaveCurrentDocumentEventHandler(ByRef bCancel As Boolean)
    Public Delegate Sub ViewerVisibleEventHandler(ByVal bVisible As Boolean)

#Region "Interface IDocumentViewer"
    ''' <summary>
    ''' Assigning any value here also switches m_HighlightMode to single-locator-field highlighting,
    ''' whatever mode was active before.
    ''' </summary>
    Public Property LocatorHighlightMode() As Galtarix.Locator.eLocatorHighlightMode Implements Galtarix.Locator.IDocumentViewer.LocatorHighlightMode
        Get
            Return m_LocatorHighlightMode
        End Get
        Set(ByVal Value As Galtarix.Locator.eLocatorHighlightMode)
            m_LocatorHighlightMode = Value
            m_HighlightMode = eHighlightMode.cscHighlightOneLocatorField
        End Set
    End Property
    Public Property ZoneInformation() As Galtarix.Locator.IDocumentViewer.eZoneInformation Implements Galtarix.Locator.IDocumentViewer.ZoneInformation
        Get
            Return m_eZoneInformation
        End Get
        Set(ByVal Value As Galtarix.Locator.IDocumentViewer.eZoneInformation)
            m_eZoneInformation = Value
        End Set
    End Property
    ''' <summary>
    ''' Both values fall back to their zero enum member, and m_HighlightMode keeps whatever
    ''' LocatorHighlightMode last set.
    ''' </summary>
    Public Sub ResetHighlighting() Implements Galtarix.Locator.IDocumentViewer.ResetHighlighting
        m_eZoneInformation = 0
        m_LocatorHighlightMode = 0
    End Sub
#End Region

#Region "Im Wesentlichen aus srcLocator.ctlDocumentViewer"
    ''' <summary>
    ''' PageNr picks the page and, through IndexOfSourceFile, the source file it came from; the file
    ''' type decides between the PDF path and the image path.
    ''' </summary>
    Private Sub AssignDocument(ByVal PageNr As Integer)
        If m_CurrentXDoc Is Nothing Then
            Return
        End If


        Dim SourceFileIndex As Integer = m_CurrentXDoc.CDoc.Pages.ItemByIndex(PageNr).IndexOfSourceFile
        ' Lower-casing the type lets "PDF" and "pdf" both take the PDF branch.
        If m_CurrentXDoc.CDoc.SourceFiles.ItemByIndex(SourceFileIndex).FileType.ToLower = "pdf" Then
            MpsViewer1.Document = m_CurrentXDoc.CDoc.SourceFiles.ItemByIndex(SourceFileIndex).PDFDocument
            ' The whole PDF becomes the viewer document, so the page is then chosen by setting
            ' DisplayPage to PageNr.
            MpsViewer1.DisplayPage = PageNr

            '12.11.2008 In Cascade 4.0.6 wird bei PDF-Dokumenten die Anzahl der Seiten nicht korrekt angezeigt. Deshalb wird als Fix, damit in Document-Viewer nicht versehentlich gedreht werden kann, die erlauben Knöpfe ausgeschaltet
            UltraToolbarsManager1.Tools("Rotate Left").SharedProps.Enabled = False
            UltraToolbarsManager1.Tools("Rotate Right").SharedProps.Enabled = False
            ' The image branch below does not re-enable these three tools, so they stay off after
            ' a PDF page until other code turns them back on.
            UltraToolbarsManager1.Tools("Save").SharedProps.Enabled = False

        Else
            ' Non-PDF pages are shown as a single page image fetched from the page itself.
            Dim oImg As CscImage = m_CurrentXDoc.CDoc.Pages.ItemByIndex(PageNr).GetImage()
            MpsViewer1.Document = oImg
            ' SwitchToImage is called only while the viewer is visible; a hidden viewer just
            ' receives the new image.
            If MpsViewer1.Visible Then
                SwitchToImage()
            End If
        End If
    End Sub

#End Region

    Public Sub SetImageToBW(ByVal bCheked As Boolean)
        ' The cast requires the tool keyed "ShowImageBW" to be a StateButtonTool, and otherwise it
        ' throws InvalidCastException.
        CType(UltraToolbarsManager1.Tools("ShowImageBW"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = bCheked
    End Sub

End Class

#Region "Language resources"

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
 System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module frmDocView_lng

    ''' <summary>
    ''' Stays Nothing until the first read of ResourceManager, which then creates and caches it.
    ''' </summary>
    Private resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' While this is Nothing, GetString resolves strings under the current UI culture.
    ''' </summary>
    Private resourceCulture As Global.System.Globalization.CultureInfo

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            ' The first-use check has no lock, so concurrent first reads may each build a manager;
            ' they are equivalent, and the last assignment is the one kept.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name has to match the embedded resource name, or every GetString call
                ' below fails to find its resources.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.frmDocView_lng", GetType(frmDocView_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    ''' <summary>
    ''' The leading underscore is there because ReadOnly is a Visual Basic keyword; the key looked
    ''' up is still "readonly".
    ''' </summary>
    Friend ReadOnly Property _readonly() As String
        Get
            Return ResourceManager.GetString("readonly", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property BestAlt() As String
        Get
            Return ResourceManager.GetString("BestAlt", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property Cannot_rotate() As String
        Get
            ' Property names swap spaces and punctuation for underscores, while the lookup keys
            ' keep the original text, so renaming a property does not change its key.
            Return ResourceManager.GetString("Cannot rotate", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property classified_as() As String
        Get
            Return ResourceManager.GetString("classified as", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property Do_you_want_to_save_the_current_text_file_() As String
        Get
            Return ResourceManager.GetString("Do you want to save the current text file?", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property DocViewer() As String
        Get
            Return ResourceManager.GetString("DocViewer", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property LineClassifiedTo() As String
        Get
            Return ResourceManager.GetString("LineClassifiedTo", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property LineNotClassified() As String
        Get
            Return ResourceManager.GetString("LineNotClassified", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property not_classified() As String
        Get
            Return ResourceManager.GetString("not classified", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Best_Fit() As String
        Get
            Return ResourceManager.GetString("TOOL_Best Fit", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ClassifyCurrentDocument() As String
        Get
            Return ResourceManager.GetString("TOOL_ClassifyCurrentDocument", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ClassifyLines() As String
        Get
            Return ResourceManager.GetString("TOOL_ClassifyLines", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ClassifyParagraphs() As String
        Get
            Return ResourceManager.GetString("TOOL_ClassifyParagraphs", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ClassifySelection() As String
        Get
            Return ResourceManager.GetString("TOOL_ClassifySelection", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ExtractCurrentDocument() As String
        Get
            Return ResourceManager.GetString("TOOL_ExtractCurrentDocument", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Fit_To_Width() As String
        Get
            Return ResourceManager.GetString("TOOL_Fit To Width", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Help() As String
        Get
            Return ResourceManager.GetString("TOOL_Help", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Highlight_Fields() As String
        Get
            Return ResourceManager.GetString("TOOL_Highlight Fields", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_NextDoc() As String
        Get
            Return ResourceManager.GetString("TOOL_NextDoc", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_NextPage() As String
        Get
            Return ResourceManager.GetString("TOOL_NextPage", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_PrevDoc() As String
        Get
            Return ResourceManager.GetString("TOOL_PrevDoc", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_PrevPage() As String
        Get
            Return ResourceManager.GetString("TOOL_PrevPage", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ProcessCurrentDocument() As String
        Get
            Return ResourceManager.GetString("TOOL_ProcessCurrentDocument", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_RotateLeft() As String
        Get
            Return ResourceManager.GetString("TOOL_RotateLeft", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_RotateRight() As String
        Get
            Return ResourceManager.GetString("TOOL_RotateRight", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Save() As String
        Get
            Return ResourceManager.GetString("TOOL_Save", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Show_Image() As String
        Get
            Return ResourceManager.GetString("TOOL_Show Image", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Show_Text() As String
        Get
            Return ResourceManager.GetString("TOOL_Show Text", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ShowBW() As String
        Get
            Return ResourceManager.GetString("TOOL_ShowBW", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ShowImgPopupMenu() As String
        Get
            Return ResourceManager.GetString("TOOL_ShowImgPopupMenu", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ZoomIn() As String
        Get
            Return ResourceManager.GetString("TOOL_ZoomIn", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ZoomOut() As String
        Get
            Return ResourceManager.GetString("TOOL_ZoomOut", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' If a key is absent from the resources, GetString returns Nothing rather than throwing, and
    ''' callers receive Nothing as the label.
    ''' </summary>
    Friend ReadOnly Property Unknown_CASCADELib_CscTextEncoding_enum_entry() As String
        Get
            Return ResourceManager.GetString("Unknown CASCADELib.CscTextEncoding enum entry", resourceCulture)
        End Get
    End Property
End Module

#End Region
