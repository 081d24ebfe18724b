Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid

Partial Class dlgExtractionBenchmark
    Inherits System.Windows.Forms.Form

    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents lbl_ElapsedTime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents grpDetails As UltraGroupBox
    Friend WithEvents GridFields As UltraGrid
    Friend WithEvents grpSummary As UltraGroupBox
    Friend WithEvents grpLegendBenchmark As UltraGroupBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents FormatFieldCellsEditor As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents utcBenchmark As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tlpOptions As TableLayoutPanel
    Friend WithEvents grpBenchmark2 As UltraGroupBox
    Friend WithEvents cboSelectBenchmark2 As UltraComboEditor
    Friend WithEvents txtCommentBenchmark2 As TextBox
    Friend WithEvents txtDateBenchmark2 As TextBox
    Friend WithEvents btnDeleteBenchmark2 As Button
    Friend WithEvents lblCommentBenchmark2 As Label
    Friend WithEvents lblDateBenchmark2 As Label
    Friend WithEvents lblDetailsBenchmark2 As Label
    Friend WithEvents lblSelectBenchmark2 As Label
    Friend WithEvents grpBenchmark1 As UltraGroupBox
    Friend WithEvents cboSelectBenchmark1 As UltraComboEditor
    Friend WithEvents txtCommentBenchmark1 As TextBox
    Friend WithEvents txtDateBenchmark1 As TextBox
    Friend WithEvents btnDeleteBenchmark1 As Button
    Friend WithEvents chkIsMasterBenchmark1 As CheckBox
    Friend WithEvents lblCommentBenchmark1 As Label
    Friend WithEvents lblDateBenchmark1 As Label
    Friend WithEvents lblDetailsBenchmark1 As Label
    Friend WithEvents lblSelectBenchmark1 As Label
    Friend WithEvents grpSummaryComparison As UltraGroupBox
    Friend WithEvents gridSumComp As UltraGrid
    Friend WithEvents grpDetailsComparison As UltraGroupBox
    Friend WithEvents gridFieldsComp As UltraGrid
    Friend WithEvents grpLegendComprare As UltraGroupBox
    Friend WithEvents BenchLabelC As UltraLabel
    Friend WithEvents BenchLabelD As UltraLabel
    Friend WithEvents BenchLabelB As UltraLabel
    Friend WithEvents BenchLabelA As UltraLabel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents CompLabelD As UltraLabel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents CompLabelC As UltraLabel
    Friend WithEvents Panel7 As Panel
    Friend WithEvents CompLabelB As UltraLabel
    Friend WithEvents Panel8 As Panel
    Friend WithEvents CompLabelA As UltraLabel
    Friend WithEvents BenchLabelAText As UltraLabel
    Friend WithEvents BenchLabelBText As UltraLabel
End Class
