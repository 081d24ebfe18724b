Imports Infragistics.Win.UltraWinEditors
Imports Galtarix.Recognizer

Partial Public Class ctlZrProfileFR
    Inherits System.Windows.Forms.UserControl
    Implements IZoneRecogProfileControl


End Class
