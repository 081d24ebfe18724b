' Shows a bitonal version of the displayed page in the viewer when that page comes from a color
' source, keeping the scroll position. DisplayInBW decides this through IsImageColor and then
' swaps the viewer's document. Both read the shared m_CurrentXDoc and m_CurrentDisplayPage, so a
' document and a page index must be set before either is called.
Option Strict Off
Option Explicit On

Imports Galtarix.Cascade.Project
Imports Galtarix.OEM.BarCodeReader
Imports Galtarix.Gandalf.RecoBarCodeReaderOEM
Imports Galtarix.Gandalf.RecoOCRReaderOEM
Imports Galtarix.Cascade.BarCodeReaderOEM
Imports Galtarix.Cascade.OCRReaderOEM
Imports Galtarix.Cascade.Classifier
Imports Galtarix.Cascade.FieldExtractionModel
Imports Galtarix.Memphis
Imports Galtarix.Cascade.Forms
Imports Galtarix.Cascade.Exceptions
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.XDoc.Query
Imports Galtarix.Cascade.Database
Imports Galtarix.Cascade.ExternalValidator
Imports Galtarix.Cascade.AFC
Imports Galtarix.Cascade.PDFDocument
Imports Galtarix.Cascade.Stat
Imports Galtarix.Locator


Partial Public Class frmDocView
    Inherits System.Windows.Forms.Form
    Implements IDocumentViewer, IDocumentViewerProperties, IViewerControl


#Region "Toolbar Actions"


    Public Sub DisplayInBW(ByVal value As ICscColorConversion)
        If m_CurrentXDoc Is Nothing Or m_CurrentDisplayPage < 0 Then Exit Sub
        If Me.Visible Then
            If IsImageColor() Then
                ' Checks the toolbar toggle so its state matches the bitonal image now shown.
                CType(UltraToolbarsManager1.Tools("ShowImageBW"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
                ' Offsets are saved before the viewer's document is replaced, so the view can be
                ' returned to the same place afterward.
                Dim _scrollOffsetX As Integer = MpsViewer1.ScrollOffsetX
                Dim _scrollOffsetY As Integer = MpsViewer1.ScrollOffsetY
                'execute Cascade OCX DisplayInBW
                MpsViewer1.Document = m_CurrentXDoc.CDoc.Pages.ItemByIndex(m_CurrentDisplayPage).GetBitonalImage(value)
                MpsViewer1.ScrollTo(_scrollOffsetX, _scrollOffsetY)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Without an argument this uses the current document, and returns False if there is none; the
    ''' page index always comes from m_CurrentDisplayPage.
    ''' </summary>
    Private Function IsImageColor(Optional ByVal xDoc As CscXDocument = Nothing) As Boolean
        If xDoc Is Nothing Then
            If m_CurrentXDoc Is Nothing Then
                Return False
            Else
                xDoc = m_CurrentXDoc
            End If
        End If

        'Check for image color
        If xDoc.CDoc.SourceFiles.ItemByIndex(xDoc.CDoc.Pages.ItemByIndex(m_CurrentDisplayPage).IndexOfSourceFile).FileType.ToLower = "pdf" Then
            ' Pages from PDF sources always count as color, with no format query.
            Return True
        Else
            Dim _CscImage As New Galtarix.Cascade.Image.CscImage()
            ' Asks for the color format of this page, at PageIndexInSourceFile, in its source
            ' file, read as TIFF.
            Dim _ColorDepth As Integer = _CscImage.StgFilterControl(Galtarix.Cascade.Image.CscImageFileFormat.eCscImageFileTiff, Galtarix.Cascade.Image.CscStgControlOptions.eCscImageQueryColorFormat, xDoc.CDoc.SourceFiles.ItemByIndex(xDoc.CDoc.Pages.ItemByIndex(m_CurrentDisplayPage).IndexOfSourceFile).FileName, xDoc.CDoc.Pages.ItemByIndex(m_CurrentDisplayPage).PageIndexInSourceFile, 0)

            ' A depth of 1 means bitonal; any other value, such as 24, counts as color.
            If _ColorDepth = 1 Then
                Return False
            Else
                Return True
            End If
        End If
    End Function


#End Region
End Class
