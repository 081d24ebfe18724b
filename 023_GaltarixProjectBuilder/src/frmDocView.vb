' Holds the state and events of a document viewer form that hosts an embedded viewer control, a
' rich text box, Infragistics toolbars and a status bar. The constructor builds the designer
' controls, binds a resource manager for localized strings, and resets the page index and
' toolbar-click flag. The fields track the current document, page, highlight and locator
' selection, text encoding, image mode and tooltip mode, which the form's other members read and
' update. Public events let a host react to classify, process, save, visibility, navigation and
' word-selection requests.
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Locator
Imports System.Drawing
Imports System.Drawing.Imaging

Partial Public Class frmDocView
    Inherits System.Windows.Forms.Form
    Implements IDocumentViewer, IDocumentViewerProperties, IViewerControl

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Strings are looked up in the embedded resource "Galtarix.ProjectBuilder.frmDocView_lng"
        ' in the assembly that defines frmMain, so renaming or moving that resource, or frmMain,
        ' breaks the lookup.
        m_oResMgr = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.frmDocView_lng", GetType(frmMain).Module.Assembly)
        ' Page index starts at 0 and no toolbar click is recorded, so the form begins in a known
        ' state before any document is loaded.
        m_CurrentDisplayPage = 0
        m_ToolbarWasClicked = False
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Child components are released only when disposing is True; on the finalizer path (False)
        ' those managed objects may already be finalized, so they are left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the form's own window and control cleanup always
        ' happens.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These designer-created fields are declared WithEvents, so Handles clauses elsewhere in the
    ''' class can bind to their events.
    ''' </summary>
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmDocView_Fill_Panel As Panel
    Friend WithEvents _frmDocView_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDocView_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDocView_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDocView_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents MpsViewer1 As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents picClassified As System.Windows.Forms.PictureBox
    Friend WithEvents lblClassifiedTo As System.Windows.Forms.Label
    Friend WithEvents txtClassName As System.Windows.Forms.TextBox
    Friend WithEvents grpBoxClassifiedTo As System.Windows.Forms.GroupBox
    Friend WithEvents picTestFolder As System.Windows.Forms.PictureBox
    Friend WithEvents picTrainSet As System.Windows.Forms.PictureBox
    Friend WithEvents picSelection As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel

#End Region

    Private Const RightToLeftZoomFactor As Double = 1.6
    Private m_oResMgr As System.Resources.ResourceManager
    ''' <summary>
    ''' Position and size start at -1 rather than 0, which is itself a valid coordinate, so code can
    ''' tell a stored value apart from the unset state.
    ''' </summary>
    Private m_Left As Integer = -1
    Private m_Top As Integer = -1
    Private m_Width As Integer = -1
    Private m_Height As Integer = -1
    Private m_Colors As List(Of Color)
    Private m_CurrentDisplayPage As Integer
    Private m_CurrentXDoc As CscXDocument
    Private m_CurrentFilename As String
    Private m_ToolbarWasClicked As Boolean
    Private m_HighlightMode As eHighlightMode
    Private m_LocatorHighlightMode As eLocatorHighlightMode
    Private m_CurrentLocatorIndex As Integer
    Private m_CurrentAlternativeIndex As Integer
    Private m_CurrentAlternativeSubFieldIndex As Integer
    Private m_CurrentFieldIndex As Integer
    Private m_bShowAllAlternatives As Boolean
    Private m_ContrastedHighlighting As Boolean = False
    Private m_bHighlighting As Boolean
    Private m_ViewerObserver As IViewerObserver
    Private m_ClassName As String
    Private m_DocSource As modMain.DocViewerSource
    Private m_bEnableSave As Boolean
    Private m_bEnableRotate As Boolean = True
    ''' <summary>
    ''' Text defaults to Unicode encoding until another encoding is assigned.
    ''' </summary>
    Private m_TextEncoding As CscTextEncoding = CscTextEncoding.CscTextEncodingUnicode
    Private m_bOnSetText As Boolean = False
    Private m_bTextModified As Boolean = False
    Private m_TextFilename As String
    Private m_ClassIdsByLine As Integer()
    Private m_LastToolTipOnText As String
    Private m_bCanProcess As Boolean = False
    ''' <summary>
    ''' Zone reporting starts as none, and automatic zone adding is off until enabled.
    ''' </summary>
    Private m_eZoneInformation As IDocumentViewer.eZoneInformation = IDocumentViewer.eZoneInformation.eZoneInfoNone
    Private m_bAutomaticZoneAdd As Boolean = False
    Private m_oWords As CscXDocWords
    Private m_bReturnWords As Boolean = False

    ''' <summary>
    ''' These events are not tied to an interface, so only handlers holding a reference typed as
    ''' frmDocView can subscribe to them.
    ''' </summary>
    Public Event OnClassifySelection As OnClassifySelectionEventHandler
    Public Event OnClassifyLines As OnClassifyLinesEventHandler
    Public Event OnClassifyParagraphs As OnClassifyParagraphsEventHandler
    Public Event OnProcessCurrentDocument As OnProcessCurrentDocumentEventHandler
    Public Event OnSaveCurrentDocument As OnSaveCurrentDocumentEventHandler
    Public Event ViewerVisible As ViewerVisibleEventHandler

    ''' <summary>
    ''' Keyword and special-rectangle strings start empty rather than Nothing, so string operations
    ''' on them need no null check.
    ''' </summary>
    Private m_KeywordString As String = ""
    Private m_SpecialRects As String = ""
    Private m_bOriginalImageIsColor As Boolean = False
    Private m_CurrentImageMode As ImageMode = ImageMode.Color
    Private m_TextModeSelected As Boolean = False
    Private m_FromMakeTextVisible As Boolean = False
    Private m_ImageEnabled As Boolean = False
    Private m_TextEnabled As Boolean = False
    Private m_TooltipMode As TooltipMode = TooltipMode.TTMNothing
    Private Const nCONTEXTID As Integer = 4
    ''' <summary>
    ''' Coordinates start at -1, outside any on-screen position, to show that none has been recorded
    ''' yet.
    ''' </summary>
    Private m_x As Integer = -1
    Private m_y As Integer = -1

    ''' <summary>
    ''' Each of these events implements an interface event, so handlers attached through an
    ''' IViewerControl or IDocumentViewer reference receive what this form raises.
    ''' </summary>
    Public Event NextDocPressed As IViewerControl.NextDocPressedEventHandler Implements IViewerControl.NextDocPressed
    Public Event PrevDocPressed As IViewerControl.PrevDocPressedEventHandler Implements IViewerControl.PrevDocPressed
    Public Event NextPagePressed As IViewerControl.NextPagePressedEventHandler Implements IViewerControl.NextPagePressed
    Public Event PrevPagePressed As IViewerControl.PrevPagePressedEventHandler Implements IViewerControl.PrevPagePressed
    Public Event WordsSelected As IDocumentViewer.WordsSelectedEventHandler Implements IDocumentViewer.WordsSelected

End Class
