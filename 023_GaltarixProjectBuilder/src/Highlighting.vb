Namespace Highlighting

    ''' <summary>
    ''' What the document viewer highlights. The table modes that frmDocView.DisplayXDocPage sets
    ''' share their values with the drawing modes that DisplayTable draws, and the Highlight Fields
    ''' button switches between all fields and none.
    ''' </summary>
    Public Enum eHighlightMode
        cscHighlightNone
        cscHighlightAllFields
        cscHighlightOneLocatorField
        tblHighlightOneLocatorField
        Cell
        Column
        ColumnAlternating
        Row
        RowAlternating
        [Select]
        tblHighlightTableCells = Cell
        tblHighlightOneFieldOneColumn = Column
        tblHighlightColumn = ColumnAlternating
        tblHighlightTable = Row
        tblHighlightOneFieldTable = RowAlternating
        tblHighlightOneCell = [Select]
        KeepHighlighting = cscHighlightAllFields
        DoNotKeepHighlighting = cscHighlightNone
    End Enum

End Namespace
