Imports System.Drawing
Imports System.Collections.Generic

''' <summary>
''' How a locator's alternatives are highlighted in a document viewer.
''' </summary>
Public Enum eLocatorHighlightMode
    lhHighlightAllAlternatives = 0
    lhHighlightOneAlternative = 1
    lhHighlightOneSubfield = 2
    SUBFIELD_NAME = 3
End Enum

''' <summary>
''' A viewer that shows a document node and highlights locator results on it.
''' </summary>
Public Interface IDocumentViewer
    ''' <summary>
    ''' The text shown in a highlight zone.
    ''' </summary>
    Enum eZoneInformation
        eZoneInfoNone = 0
        None = 0
        Confidence = 1
        SubfieldName = 2
    End Enum

    Event WordsSelected(ByVal Words As Galtarix.Cascade.XDoc.CscXDocWords)

    Property LocatorHighlightMode() As eLocatorHighlightMode
    Property ZoneInformation() As eZoneInformation
    Sub ShowDocNode(ByVal DocNode As Galtarix.Cascade.Project.CscDocNode, ByVal MakeVisible As Boolean)
    Sub ShowDocNodePage(ByVal PageIndex As Integer)
    Sub RefreshImage(ByVal PageNr As Integer)
    Sub Clear()
    Sub ResetHighlighting()
    Sub EnableNextDoc(ByVal Enable As Boolean)
    Sub EnablePrevDoc(ByVal Enable As Boolean)
    Sub SetSubfieldColors(ByVal Colors As List(Of Color))
    Sub SetViewerObserver(ByVal ViewerObserver As IViewerObserver, ByVal AllowEdit As Boolean)
    Function GetCurrentFilename() As String
    Function GetViewer() As Galtarix.Memphis.Viewer.AxMpsViewer
End Interface
