''' <summary>
''' Told by a document viewer when its image, page or zones change.
''' </summary>
Public Interface IViewerObserver
    Sub ViewerImageChanged()
    Sub ViewerPageChanged(ByVal PageNr As Integer, ByVal PageCount As Integer)
    Sub ViewerZoneAdded(ByVal ZoneIndex As Integer)
    Sub ViewerZoneDeleted(ByVal ZoneIndex As Integer)
    Sub ViewerZoneMoved(ByVal ZoneIndex As Integer)
    Sub ViewerZoneResized(ByVal ZoneIndex As Integer)
    Sub ViewerZoneSelected(ByVal ZoneIndex As Integer, ByVal bSelected As Boolean)
End Interface
