''' <summary>
''' Window and display settings of a document viewer.
''' </summary>
Public Interface IDocumentViewerProperties
    Property ReturnWords() As Boolean
    Sub SetKeywords(ByVal s As String)
    Sub HighlightSpecialRects(ByVal s As String)
    ''' <summary>
    ''' Position, size and visibility of the viewer window come as pairs of Get and Set methods, one
    ''' pair each for Height, Left, Top, Visible and Width, rather than as properties.
    ''' </summary>
    Function GetWindowHeight() As Integer
    Function GetWindowLeft() As Integer
    Function GetWindowTop() As Integer
    Function GetWindowVisible() As Boolean
    Function GetWindowWidth() As Integer
    Sub SetWindowHeight(ByVal nVal As Integer)
    Sub SetWindowLeft(ByVal nVal As Integer)
    Sub SetWindowTop(ByVal nVal As Integer)
    Sub SetWindowVisible(ByVal bVal As Boolean)
    Sub SetWindowWidth(ByVal nVal As Integer)
End Interface
