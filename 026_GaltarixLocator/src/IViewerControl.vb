''' <summary>
''' Page display and page/document navigation of a document viewer.
''' </summary>
Public Interface IViewerControl
    Event NextDocPressed()
    Event PrevDocPressed()
    Event NextPagePressed(ByVal PageNr As Integer)
    Event PrevPagePressed(ByVal PageNr As Integer)

    Sub DisplayXDocPage(ByVal PageNr As Integer, Optional ByVal bLoadImage As Boolean = False)
End Interface
