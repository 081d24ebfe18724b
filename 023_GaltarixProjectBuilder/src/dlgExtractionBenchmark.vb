#Region " Imports "

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinProgressBar
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Galtarix.OEM
Imports System.Threading
Imports System.ComponentModel
Imports System.Text
Imports Galtarix.Cascade.Project2
Imports Galtarix.Shared
Imports Galtarix.Memphis.FR2
Imports System.Drawing.Imaging

#End Region

Partial Friend Class dlgExtractionBenchmark
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code  "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgExtractionBenchmark))
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand13 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpLegendBenchmark = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.BenchLabelDText = New Infragistics.Win.Misc.UltraLabel()
        Me.BenchLabelD = New Infragistics.Win.Misc.UltraLabel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.BenchLabelCText = New Infragistics.Win.Misc.UltraLabel()
        Me.BenchLabelC = New Infragistics.Win.Misc.UltraLabel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.BenchLabelBText = New Infragistics.Win.Misc.UltraLabel()
        Me.BenchLabelB = New Infragistics.Win.Misc.UltraLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BenchLabelAText = New Infragistics.Win.Misc.UltraLabel()
        Me.BenchLabelA = New Infragistics.Win.Misc.UltraLabel()
        Me.grpSummary = New Infragistics.Win.Misc.UltraGroupBox()
        Me.GridSum = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.grpDetails = New Infragistics.Win.Misc.UltraGroupBox()
        Me.GridFields = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnStart = New Infragistics.Win.Misc.UltraButton()
        Me.lblClass = New System.Windows.Forms.Label()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.ProgressBar = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpLegendComprare = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.CompLabelDText = New Infragistics.Win.Misc.UltraLabel()
        Me.CompLabelD = New Infragistics.Win.Misc.UltraLabel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.CompLabelCText = New Infragistics.Win.Misc.UltraLabel()
        Me.CompLabelC = New Infragistics.Win.Misc.UltraLabel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.CompLabelBText = New Infragistics.Win.Misc.UltraLabel()
        Me.CompLabelB = New Infragistics.Win.Misc.UltraLabel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.CompLabelAText = New Infragistics.Win.Misc.UltraLabel()
        Me.CompLabelA = New Infragistics.Win.Misc.UltraLabel()
        Me.tlpOptions = New System.Windows.Forms.TableLayoutPanel()
        Me.grpBenchmark2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cboSelectBenchmark2 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtCommentBenchmark2 = New System.Windows.Forms.TextBox()
        Me.txtDateBenchmark2 = New System.Windows.Forms.TextBox()
        Me.btnDeleteBenchmark2 = New System.Windows.Forms.Button()
        Me.lblCommentBenchmark2 = New System.Windows.Forms.Label()
        Me.lblDateBenchmark2 = New System.Windows.Forms.Label()
        Me.lblDetailsBenchmark2 = New System.Windows.Forms.Label()
        Me.lblSelectBenchmark2 = New System.Windows.Forms.Label()
        Me.grpBenchmark1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cboSelectBenchmark1 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtCommentBenchmark1 = New System.Windows.Forms.TextBox()
        Me.txtDateBenchmark1 = New System.Windows.Forms.TextBox()
        Me.btnDeleteBenchmark1 = New System.Windows.Forms.Button()
        Me.chkIsMasterBenchmark1 = New System.Windows.Forms.CheckBox()
        Me.lblCommentBenchmark1 = New System.Windows.Forms.Label()
        Me.lblDateBenchmark1 = New System.Windows.Forms.Label()
        Me.lblDetailsBenchmark1 = New System.Windows.Forms.Label()
        Me.lblSelectBenchmark1 = New System.Windows.Forms.Label()
        Me.grpSummaryComparison = New Infragistics.Win.Misc.UltraGroupBox()
        Me.gridSumComp = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.grpDetailsComparison = New Infragistics.Win.Misc.UltraGroupBox()
        Me.gridFieldsComp = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnExport = New Infragistics.Win.Misc.UltraButton()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.StatusBar = New System.Windows.Forms.StatusStrip()
        Me.lbl_ElapsedTime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FormatFieldCellsEditor = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.utcBenchmark = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.TimerShowTooltip = New System.Windows.Forms.Timer(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.grpLegendBenchmark, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLegendBenchmark.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.grpSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSummary.SuspendLayout()
        CType(Me.GridSum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDetails.SuspendLayout()
        CType(Me.GridFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.grpLegendComprare, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLegendComprare.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.tlpOptions.SuspendLayout()
        CType(Me.grpBenchmark2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBenchmark2.SuspendLayout()
        CType(Me.cboSelectBenchmark2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBenchmark1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBenchmark1.SuspendLayout()
        CType(Me.cboSelectBenchmark1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSummaryComparison, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSummaryComparison.SuspendLayout()
        CType(Me.gridSumComp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDetailsComparison, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDetailsComparison.SuspendLayout()
        CType(Me.gridFieldsComp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar.SuspendLayout()
        CType(Me.utcBenchmark, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcBenchmark.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.grpLegendBenchmark)
        Me.UltraTabPageControl1.Controls.Add(Me.grpSummary)
        Me.UltraTabPageControl1.Controls.Add(Me.grpDetails)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox1)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'grpLegendBenchmark
        '
        resources.ApplyResources(Me.grpLegendBenchmark, "grpLegendBenchmark")
        Appearance9.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = "FontData|"
        Me.grpLegendBenchmark.Appearance = Appearance9
        Me.grpLegendBenchmark.Controls.Add(Me.TableLayoutPanel1)
        Me.grpLegendBenchmark.Name = "grpLegendBenchmark"
        Me.grpLegendBenchmark.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.[Office2003]
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.BenchLabelDText)
        Me.Panel4.Controls.Add(Me.BenchLabelD)
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'BenchLabelDText
        '
        resources.ApplyResources(Me.BenchLabelDText, "BenchLabelDText")
        Me.BenchLabelDText.Name = "BenchLabelDText"
        '
        'BenchLabelD
        '
        resources.ApplyResources(Appearance28, "Appearance28")
        resources.ApplyResources(Appearance28.FontData, "Appearance28.FontData")
        Appearance28.ForceApplyResources = "FontData|"
        Me.BenchLabelD.Appearance = Appearance28
        Me.BenchLabelD.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.BenchLabelD, "BenchLabelD")
        Me.BenchLabelD.Name = "BenchLabelD"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.BenchLabelCText)
        Me.Panel3.Controls.Add(Me.BenchLabelC)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'BenchLabelCText
        '
        resources.ApplyResources(Me.BenchLabelCText, "BenchLabelCText")
        Me.BenchLabelCText.Name = "BenchLabelCText"
        '
        'BenchLabelC
        '
        resources.ApplyResources(Appearance29, "Appearance29")
        resources.ApplyResources(Appearance29.FontData, "Appearance29.FontData")
        Appearance29.ForceApplyResources = "FontData|"
        Me.BenchLabelC.Appearance = Appearance29
        Me.BenchLabelC.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.BenchLabelC, "BenchLabelC")
        Me.BenchLabelC.Name = "BenchLabelC"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.BenchLabelBText)
        Me.Panel2.Controls.Add(Me.BenchLabelB)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'BenchLabelBText
        '
        resources.ApplyResources(Me.BenchLabelBText, "BenchLabelBText")
        Me.BenchLabelBText.Name = "BenchLabelBText"
        '
        'BenchLabelB
        '
        resources.ApplyResources(Appearance30, "Appearance30")
        resources.ApplyResources(Appearance30.FontData, "Appearance30.FontData")
        Appearance30.ForceApplyResources = "FontData|"
        Me.BenchLabelB.Appearance = Appearance30
        Me.BenchLabelB.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.BenchLabelB, "BenchLabelB")
        Me.BenchLabelB.Name = "BenchLabelB"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BenchLabelAText)
        Me.Panel1.Controls.Add(Me.BenchLabelA)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'BenchLabelAText
        '
        resources.ApplyResources(Me.BenchLabelAText, "BenchLabelAText")
        Me.BenchLabelAText.Name = "BenchLabelAText"
        '
        'BenchLabelA
        '
        resources.ApplyResources(Appearance31, "Appearance31")
        resources.ApplyResources(Appearance31.FontData, "Appearance31.FontData")
        Appearance31.ForceApplyResources = "FontData|"
        Me.BenchLabelA.Appearance = Appearance31
        Me.BenchLabelA.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.BenchLabelA, "BenchLabelA")
        Me.BenchLabelA.Name = "BenchLabelA"
        '
        'grpSummary
        '
        resources.ApplyResources(Me.grpSummary, "grpSummary")
        Appearance18.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance18.FontData, "Appearance18.FontData")
        resources.ApplyResources(Appearance18, "Appearance18")
        Appearance18.ForceApplyResources = "FontData|"
        Me.grpSummary.Appearance = Appearance18
        Me.grpSummary.Controls.Add(Me.GridSum)
        Me.grpSummary.Name = "grpSummary"
        Me.grpSummary.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.[Office2003]
        '
        'GridSum
        '
        Appearance14.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
        resources.ApplyResources(Appearance14, "Appearance14")
        Appearance14.ForceApplyResources = "FontData|"
        Me.GridSum.DisplayLayout.Appearance = Appearance14
        Me.GridSum.DisplayLayout.MaxColScrollRegions = 1
        Me.GridSum.DisplayLayout.MaxRowScrollRegions = 1
        Appearance15.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
        resources.ApplyResources(Appearance15, "Appearance15")
        Appearance15.ForceApplyResources = "FontData|"
        Me.GridSum.DisplayLayout.Override.CardAreaAppearance = Appearance15
        Me.GridSum.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.None
        resources.ApplyResources(Appearance34.FontData, "Appearance34.FontData")
        resources.ApplyResources(Appearance34, "Appearance34")
        Appearance34.ForceApplyResources = "FontData|"
        Me.GridSum.DisplayLayout.Override.FixedHeaderAppearance = Appearance34
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance16.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance16.FontData, "Appearance16.FontData")
        Appearance16.ForeColor = System.Drawing.Color.White
        Appearance16.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        resources.ApplyResources(Appearance16, "Appearance16")
        Appearance16.ForceApplyResources = "|FontData"
        Me.GridSum.DisplayLayout.Override.HeaderAppearance = Appearance16
        Me.GridSum.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance17.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance17.FontData, "Appearance17.FontData")
        resources.ApplyResources(Appearance17, "Appearance17")
        Appearance17.ForceApplyResources = "FontData|"
        Me.GridSum.DisplayLayout.Override.RowSelectorAppearance = Appearance17
        Me.GridSum.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance19.BackColor = System.Drawing.Color.Transparent
        Appearance19.BackColor2 = System.Drawing.Color.Transparent
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.None
        resources.ApplyResources(Appearance19.FontData, "Appearance19.FontData")
        resources.ApplyResources(Appearance19, "Appearance19")
        Appearance19.ForceApplyResources = "FontData|"
        Me.GridSum.DisplayLayout.Override.SelectedRowAppearance = Appearance19
        Me.GridSum.DisplayLayout.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Vertical
        Me.GridSum.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.GridSum.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        resources.ApplyResources(Me.GridSum, "GridSum")
        Me.GridSum.Name = "GridSum"
        '
        'grpDetails
        '
        resources.ApplyResources(Me.grpDetails, "grpDetails")
        Appearance36.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance36.FontData, "Appearance36.FontData")
        resources.ApplyResources(Appearance36, "Appearance36")
        Appearance36.ForceApplyResources = "FontData|"
        Me.grpDetails.Appearance = Appearance36
        Me.grpDetails.Controls.Add(Me.GridFields)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.[Office2003]
        '
        'GridFields
        '
        Me.GridFields.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance20.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance20.FontData, "Appearance20.FontData")
        resources.ApplyResources(Appearance20, "Appearance20")
        Appearance20.ForceApplyResources = "FontData|"
        Me.GridFields.DisplayLayout.Appearance = Appearance20
        Me.GridFields.DisplayLayout.MaxColScrollRegions = 1
        Me.GridFields.DisplayLayout.MaxRowScrollRegions = 1
        Appearance21.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance21.FontData, "Appearance21.FontData")
        resources.ApplyResources(Appearance21, "Appearance21")
        Appearance21.ForceApplyResources = "FontData|"
        Me.GridFields.DisplayLayout.Override.CardAreaAppearance = Appearance21
        Me.GridFields.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        resources.ApplyResources(Appearance22.FontData, "Appearance22.FontData")
        resources.ApplyResources(Appearance22, "Appearance22")
        Appearance22.ForceApplyResources = "FontData|"
        Me.GridFields.DisplayLayout.Override.FixedCellAppearance = Appearance22
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.None
        resources.ApplyResources(Appearance23.FontData, "Appearance23.FontData")
        resources.ApplyResources(Appearance23, "Appearance23")
        Appearance23.ForceApplyResources = "FontData|"
        Me.GridFields.DisplayLayout.Override.FixedHeaderAppearance = Appearance23
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        Appearance6.ForeColor = System.Drawing.Color.White
        Appearance6.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "|FontData"
        Me.GridFields.DisplayLayout.Override.HeaderAppearance = Appearance6
        Me.GridFields.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance12.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        Me.GridFields.DisplayLayout.Override.RowSelectorAppearance = Appearance12
        Appearance13.BackColor = System.Drawing.Color.Transparent
        Appearance13.BackColor2 = System.Drawing.Color.Transparent
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.None
        resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
        resources.ApplyResources(Appearance13, "Appearance13")
        Appearance13.ForceApplyResources = "FontData|"
        Me.GridFields.DisplayLayout.Override.SelectedRowAppearance = Appearance13
        Me.GridFields.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.GridFields.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        resources.ApplyResources(Me.GridFields, "GridFields")
        Me.GridFields.Name = "GridFields"
        '
        'UltraGroupBox1
        '
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Appearance37.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance37.FontData, "Appearance37.FontData")
        resources.ApplyResources(Appearance37, "Appearance37")
        Appearance37.ForceApplyResources = "FontData|"
        Me.UltraGroupBox1.Appearance = Appearance37
        Me.UltraGroupBox1.Controls.Add(Me.btnStart)
        Me.UltraGroupBox1.Controls.Add(Me.lblClass)
        Me.UltraGroupBox1.Controls.Add(Me.lblProgress)
        Me.UltraGroupBox1.Controls.Add(Me.btnCancel)
        Me.UltraGroupBox1.Controls.Add(Me.ProgressBar)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.[Office2003]
        '
        'btnStart
        '
        resources.ApplyResources(Me.btnStart, "btnStart")
        Me.btnStart.Name = "btnStart"
        '
        'lblClass
        '
        resources.ApplyResources(Me.lblClass, "lblClass")
        Me.lblClass.BackColor = System.Drawing.Color.Transparent
        Me.lblClass.Name = "lblClass"
        '
        'lblProgress
        '
        resources.ApplyResources(Me.lblProgress, "lblProgress")
        Me.lblProgress.BackColor = System.Drawing.Color.Transparent
        Me.lblProgress.Name = "lblProgress"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'ProgressBar
        '
        resources.ApplyResources(Me.ProgressBar, "ProgressBar")
        Me.ProgressBar.Name = "ProgressBar"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.grpLegendComprare)
        Me.UltraTabPageControl2.Controls.Add(Me.tlpOptions)
        Me.UltraTabPageControl2.Controls.Add(Me.grpSummaryComparison)
        Me.UltraTabPageControl2.Controls.Add(Me.grpDetailsComparison)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'grpLegendComprare
        '
        resources.ApplyResources(Me.grpLegendComprare, "grpLegendComprare")
        Appearance38.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance38.FontData, "Appearance38.FontData")
        resources.ApplyResources(Appearance38, "Appearance38")
        Appearance38.ForceApplyResources = "FontData|"
        Me.grpLegendComprare.Appearance = Appearance38
        Me.grpLegendComprare.Controls.Add(Me.TableLayoutPanel2)
        Me.grpLegendComprare.Name = "grpLegendComprare"
        Me.grpLegendComprare.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.[Office2003]
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel2.Controls.Add(Me.Panel5, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel6, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel7, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel8, 0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.CompLabelDText)
        Me.Panel5.Controls.Add(Me.CompLabelD)
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        '
        'CompLabelDText
        '
        resources.ApplyResources(Me.CompLabelDText, "CompLabelDText")
        Me.CompLabelDText.Name = "CompLabelDText"
        '
        'CompLabelD
        '
        Appearance24.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance24.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance24.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance24, "Appearance24")
        resources.ApplyResources(Appearance24.FontData, "Appearance24.FontData")
        Appearance24.ForceApplyResources = "FontData|"
        Me.CompLabelD.Appearance = Appearance24
        Me.CompLabelD.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.CompLabelD, "CompLabelD")
        Me.CompLabelD.Name = "CompLabelD"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.CompLabelCText)
        Me.Panel6.Controls.Add(Me.CompLabelC)
        resources.ApplyResources(Me.Panel6, "Panel6")
        Me.Panel6.Name = "Panel6"
        '
        'CompLabelCText
        '
        resources.ApplyResources(Me.CompLabelCText, "CompLabelCText")
        Me.CompLabelCText.Name = "CompLabelCText"
        '
        'CompLabelC
        '
        Appearance27.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance27.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance27.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance27, "Appearance27")
        resources.ApplyResources(Appearance27.FontData, "Appearance27.FontData")
        Appearance27.ForceApplyResources = "FontData|"
        Me.CompLabelC.Appearance = Appearance27
        Me.CompLabelC.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.CompLabelC, "CompLabelC")
        Me.CompLabelC.Name = "CompLabelC"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.CompLabelBText)
        Me.Panel7.Controls.Add(Me.CompLabelB)
        resources.ApplyResources(Me.Panel7, "Panel7")
        Me.Panel7.Name = "Panel7"
        '
        'CompLabelBText
        '
        resources.ApplyResources(Me.CompLabelBText, "CompLabelBText")
        Me.CompLabelBText.Name = "CompLabelBText"
        '
        'CompLabelB
        '
        Appearance25.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance25.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance25.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance25.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance25, "Appearance25")
        resources.ApplyResources(Appearance25.FontData, "Appearance25.FontData")
        Appearance25.ForceApplyResources = "FontData|"
        Me.CompLabelB.Appearance = Appearance25
        Me.CompLabelB.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.CompLabelB, "CompLabelB")
        Me.CompLabelB.Name = "CompLabelB"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.CompLabelAText)
        Me.Panel8.Controls.Add(Me.CompLabelA)
        resources.ApplyResources(Me.Panel8, "Panel8")
        Me.Panel8.Name = "Panel8"
        '
        'CompLabelAText
        '
        resources.ApplyResources(Me.CompLabelAText, "CompLabelAText")
        Me.CompLabelAText.Name = "CompLabelAText"
        '
        'CompLabelA
        '
        Appearance26.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance26.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance26.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance26, "Appearance26")
        resources.ApplyResources(Appearance26.FontData, "Appearance26.FontData")
        Appearance26.ForceApplyResources = "FontData|"
        Me.CompLabelA.Appearance = Appearance26
        Me.CompLabelA.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.CompLabelA, "CompLabelA")
        Me.CompLabelA.Name = "CompLabelA"
        '
        'tlpOptions
        '
        resources.ApplyResources(Me.tlpOptions, "tlpOptions")
        Me.tlpOptions.BackColor = System.Drawing.Color.Transparent
        Me.tlpOptions.Controls.Add(Me.grpBenchmark2, 0, 0)
        Me.tlpOptions.Controls.Add(Me.grpBenchmark1, 0, 0)
        Me.tlpOptions.Name = "tlpOptions"
        '
        'grpBenchmark2
        '
        resources.ApplyResources(Me.grpBenchmark2, "grpBenchmark2")
        Appearance40.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance40.FontData, "Appearance40.FontData")
        resources.ApplyResources(Appearance40, "Appearance40")
        Appearance40.ForceApplyResources = "FontData|"
        Me.grpBenchmark2.Appearance = Appearance40
        Me.grpBenchmark2.Controls.Add(Me.cboSelectBenchmark2)
        Me.grpBenchmark2.Controls.Add(Me.txtCommentBenchmark2)
        Me.grpBenchmark2.Controls.Add(Me.txtDateBenchmark2)
        Me.grpBenchmark2.Controls.Add(Me.btnDeleteBenchmark2)
        Me.grpBenchmark2.Controls.Add(Me.lblCommentBenchmark2)
        Me.grpBenchmark2.Controls.Add(Me.lblDateBenchmark2)
        Me.grpBenchmark2.Controls.Add(Me.lblDetailsBenchmark2)
        Me.grpBenchmark2.Controls.Add(Me.lblSelectBenchmark2)
        Me.grpBenchmark2.Name = "grpBenchmark2"
        Me.grpBenchmark2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.[Office2003]
        '
        'cboSelectBenchmark2
        '
        resources.ApplyResources(Me.cboSelectBenchmark2, "cboSelectBenchmark2")
        Me.cboSelectBenchmark2.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboSelectBenchmark2.Name = "cboSelectBenchmark2"
        '
        'txtCommentBenchmark2
        '
        resources.ApplyResources(Me.txtCommentBenchmark2, "txtCommentBenchmark2")
        Me.txtCommentBenchmark2.BackColor = System.Drawing.SystemColors.Control
        Me.txtCommentBenchmark2.Name = "txtCommentBenchmark2"
        Me.txtCommentBenchmark2.ReadOnly = True
        '
        'txtDateBenchmark2
        '
        resources.ApplyResources(Me.txtDateBenchmark2, "txtDateBenchmark2")
        Me.txtDateBenchmark2.Name = "txtDateBenchmark2"
        Me.txtDateBenchmark2.ReadOnly = True
        '
        'btnDeleteBenchmark2
        '
        resources.ApplyResources(Me.btnDeleteBenchmark2, "btnDeleteBenchmark2")
        Me.btnDeleteBenchmark2.Name = "btnDeleteBenchmark2"
        Me.btnDeleteBenchmark2.UseVisualStyleBackColor = True
        '
        'lblCommentBenchmark2
        '
        Me.lblCommentBenchmark2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblCommentBenchmark2, "lblCommentBenchmark2")
        Me.lblCommentBenchmark2.Name = "lblCommentBenchmark2"
        '
        'lblDateBenchmark2
        '
        Me.lblDateBenchmark2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDateBenchmark2, "lblDateBenchmark2")
        Me.lblDateBenchmark2.Name = "lblDateBenchmark2"
        '
        'lblDetailsBenchmark2
        '
        Me.lblDetailsBenchmark2.AutoEllipsis = True
        Me.lblDetailsBenchmark2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDetailsBenchmark2, "lblDetailsBenchmark2")
        Me.lblDetailsBenchmark2.Name = "lblDetailsBenchmark2"
        '
        'lblSelectBenchmark2
        '
        Me.lblSelectBenchmark2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSelectBenchmark2, "lblSelectBenchmark2")
        Me.lblSelectBenchmark2.Name = "lblSelectBenchmark2"
        '
        'grpBenchmark1
        '
        resources.ApplyResources(Me.grpBenchmark1, "grpBenchmark1")
        Appearance39.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance39.FontData, "Appearance39.FontData")
        resources.ApplyResources(Appearance39, "Appearance39")
        Appearance39.ForceApplyResources = "FontData|"
        Me.grpBenchmark1.Appearance = Appearance39
        Me.grpBenchmark1.Controls.Add(Me.cboSelectBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.txtCommentBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.txtDateBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.btnDeleteBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.chkIsMasterBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.lblCommentBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.lblDateBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.lblDetailsBenchmark1)
        Me.grpBenchmark1.Controls.Add(Me.lblSelectBenchmark1)
        Me.grpBenchmark1.Name = "grpBenchmark1"
        Me.grpBenchmark1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.[Office2003]
        '
        'cboSelectBenchmark1
        '
        resources.ApplyResources(Me.cboSelectBenchmark1, "cboSelectBenchmark1")
        Me.cboSelectBenchmark1.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboSelectBenchmark1.Name = "cboSelectBenchmark1"
        '
        'txtCommentBenchmark1
        '
        resources.ApplyResources(Me.txtCommentBenchmark1, "txtCommentBenchmark1")
        Me.txtCommentBenchmark1.Name = "txtCommentBenchmark1"
        Me.txtCommentBenchmark1.ReadOnly = True
        '
        'txtDateBenchmark1
        '
        resources.ApplyResources(Me.txtDateBenchmark1, "txtDateBenchmark1")
        Me.txtDateBenchmark1.Name = "txtDateBenchmark1"
        Me.txtDateBenchmark1.ReadOnly = True
        '
        'btnDeleteBenchmark1
        '
        resources.ApplyResources(Me.btnDeleteBenchmark1, "btnDeleteBenchmark1")
        Me.btnDeleteBenchmark1.Name = "btnDeleteBenchmark1"
        Me.btnDeleteBenchmark1.UseVisualStyleBackColor = True
        '
        'chkIsMasterBenchmark1
        '
        resources.ApplyResources(Me.chkIsMasterBenchmark1, "chkIsMasterBenchmark1")
        Me.chkIsMasterBenchmark1.BackColor = System.Drawing.Color.Transparent
        Me.chkIsMasterBenchmark1.Name = "chkIsMasterBenchmark1"
        Me.chkIsMasterBenchmark1.UseVisualStyleBackColor = False
        '
        'lblCommentBenchmark1
        '
        Me.lblCommentBenchmark1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblCommentBenchmark1, "lblCommentBenchmark1")
        Me.lblCommentBenchmark1.Name = "lblCommentBenchmark1"
        '
        'lblDateBenchmark1
        '
        Me.lblDateBenchmark1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDateBenchmark1, "lblDateBenchmark1")
        Me.lblDateBenchmark1.Name = "lblDateBenchmark1"
        '
        'lblDetailsBenchmark1
        '
        Me.lblDetailsBenchmark1.AutoEllipsis = True
        Me.lblDetailsBenchmark1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDetailsBenchmark1, "lblDetailsBenchmark1")
        Me.lblDetailsBenchmark1.Name = "lblDetailsBenchmark1"
        '
        'lblSelectBenchmark1
        '
        Me.lblSelectBenchmark1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSelectBenchmark1, "lblSelectBenchmark1")
        Me.lblSelectBenchmark1.Name = "lblSelectBenchmark1"
        '
        'grpSummaryComparison
        '
        resources.ApplyResources(Me.grpSummaryComparison, "grpSummaryComparison")
        Appearance41.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance41.FontData, "Appearance41.FontData")
        resources.ApplyResources(Appearance41, "Appearance41")
        Appearance41.ForceApplyResources = "FontData|"
        Me.grpSummaryComparison.Appearance = Appearance41
        Me.grpSummaryComparison.Controls.Add(Me.gridSumComp)
        Me.grpSummaryComparison.Name = "grpSummaryComparison"
        Me.grpSummaryComparison.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.[Office2003]
        '
        'gridSumComp
        '
        Me.gridSumComp.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance2, "Appearance2")
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        Appearance2.ForceApplyResources = "|FontData"
        Me.gridSumComp.DisplayLayout.Appearance = Appearance2
        UltraGridBand13.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.gridSumComp.DisplayLayout.BandsSerializer.Add(UltraGridBand13)
        Me.gridSumComp.DisplayLayout.MaxColScrollRegions = 1
        Me.gridSumComp.DisplayLayout.MaxRowScrollRegions = 1
        Appearance3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "|FontData"
        Me.gridSumComp.DisplayLayout.Override.CardAreaAppearance = Appearance3
        Me.gridSumComp.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.None
        resources.ApplyResources(Appearance33.FontData, "Appearance33.FontData")
        resources.ApplyResources(Appearance33, "Appearance33")
        Appearance33.ForceApplyResources = "FontData|"
        Me.gridSumComp.DisplayLayout.Override.FixedHeaderAppearance = Appearance33
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Appearance4.FontData.Name = resources.GetString("resource.Name")
        Appearance4.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints"), Single)
        Appearance4.ForeColor = System.Drawing.Color.White
        Appearance4.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = ""
        Me.gridSumComp.DisplayLayout.Override.HeaderAppearance = Appearance4
        Me.gridSumComp.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance5.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance5, "Appearance5")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        Appearance5.ForceApplyResources = "|FontData"
        Me.gridSumComp.DisplayLayout.Override.RowSelectorAppearance = Appearance5
        Me.gridSumComp.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.None
        Me.gridSumComp.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.gridSumComp.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.gridSumComp.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.gridSumComp.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.gridSumComp.DisplayLayout.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Vertical
        Me.gridSumComp.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.gridSumComp.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        resources.ApplyResources(Me.gridSumComp, "gridSumComp")
        Me.gridSumComp.Name = "gridSumComp"
        Me.gridSumComp.TabStop = False
        '
        'grpDetailsComparison
        '
        resources.ApplyResources(Me.grpDetailsComparison, "grpDetailsComparison")
        Appearance42.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance42.FontData, "Appearance42.FontData")
        resources.ApplyResources(Appearance42, "Appearance42")
        Appearance42.ForceApplyResources = "FontData|"
        Me.grpDetailsComparison.Appearance = Appearance42
        Me.grpDetailsComparison.Controls.Add(Me.gridFieldsComp)
        Me.grpDetailsComparison.Name = "grpDetailsComparison"
        Me.grpDetailsComparison.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.[Office2003]
        '
        'gridFieldsComp
        '
        Me.gridFieldsComp.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance11.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance11, "Appearance11")
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        Appearance11.ForceApplyResources = "|FontData"
        Me.gridFieldsComp.DisplayLayout.Appearance = Appearance11
        Me.gridFieldsComp.DisplayLayout.MaxColScrollRegions = 1
        Me.gridFieldsComp.DisplayLayout.MaxRowScrollRegions = 1
        Appearance7.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance7, "Appearance7")
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        Appearance7.ForceApplyResources = "|FontData"
        Me.gridFieldsComp.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Me.gridFieldsComp.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.None
        resources.ApplyResources(Appearance32.FontData, "Appearance32.FontData")
        resources.ApplyResources(Appearance32, "Appearance32")
        Appearance32.ForceApplyResources = "FontData|"
        Me.gridFieldsComp.DisplayLayout.Override.FixedHeaderAppearance = Appearance32
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance8.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        Appearance8.ForeColor = System.Drawing.Color.White
        Appearance8.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        resources.ApplyResources(Appearance8, "Appearance8")
        Appearance8.ForceApplyResources = "|FontData"
        Me.gridFieldsComp.DisplayLayout.Override.HeaderAppearance = Appearance8
        Me.gridFieldsComp.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance10.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance10, "Appearance10")
        resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
        Appearance10.ForceApplyResources = "|FontData"
        Me.gridFieldsComp.DisplayLayout.Override.RowSelectorAppearance = Appearance10
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.None
        resources.ApplyResources(Appearance35.FontData, "Appearance35.FontData")
        resources.ApplyResources(Appearance35, "Appearance35")
        Appearance35.ForceApplyResources = "FontData|"
        Me.gridFieldsComp.DisplayLayout.Override.RowSelectorHeaderAppearance = Appearance35
        Me.gridFieldsComp.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.gridFieldsComp.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.gridFieldsComp.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        resources.ApplyResources(Me.gridFieldsComp, "gridFieldsComp")
        Me.gridFieldsComp.Name = "gridFieldsComp"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.btnHelp.Appearance = Appearance1
        Me.btnHelp.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Name = "btnHelp"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Name = "btnClose"
        '
        'btnExport
        '
        resources.ApplyResources(Me.btnExport, "btnExport")
        Me.btnExport.Name = "btnExport"
        '
        'StatusBar
        '
        Me.StatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lbl_ElapsedTime})
        resources.ApplyResources(Me.StatusBar, "StatusBar")
        Me.StatusBar.Name = "StatusBar"
        '
        'lbl_ElapsedTime
        '
        Me.lbl_ElapsedTime.Name = "lbl_ElapsedTime"
        resources.ApplyResources(Me.lbl_ElapsedTime, "lbl_ElapsedTime")
        '
        'FormatFieldCellsEditor
        '
        resources.ApplyResources(Me.FormatFieldCellsEditor, "FormatFieldCellsEditor")
        Me.FormatFieldCellsEditor.Name = "FormatFieldCellsEditor"
        Me.FormatFieldCellsEditor.ScrollBarDisplayStyle = Infragistics.Win.UltraWinScrollBar.ScrollBarDisplayStyle.WhenNeeded
        Me.FormatFieldCellsEditor.Value = Nothing
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        '
        'utcBenchmark
        '
        resources.ApplyResources(Me.utcBenchmark, "utcBenchmark")
        Me.utcBenchmark.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcBenchmark.Controls.Add(Me.UltraTabPageControl1)
        Me.utcBenchmark.Controls.Add(Me.UltraTabPageControl2)
        Me.utcBenchmark.Name = "utcBenchmark"
        Me.utcBenchmark.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcBenchmark.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        UltraTab1.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab2.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        Me.utcBenchmark.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.utcBenchmark.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'UltraToolTipManager
        '
        Me.UltraToolTipManager.AutoPopDelay = 15000
        Me.UltraToolTipManager.ContainingControl = Me
        Me.UltraToolTipManager.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        '
        'TimerShowTooltip
        '
        Me.TimerShowTooltip.Interval = 500
        '
        'dlgExtractionBenchmark
        '
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.FormatFieldCellsEditor)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.utcBenchmark)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "dlgExtractionBenchmark"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.grpLegendBenchmark, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLegendBenchmark.ResumeLayout(False)
        Me.grpLegendBenchmark.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.grpSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSummary.ResumeLayout(False)
        CType(Me.GridSum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDetails.ResumeLayout(False)
        CType(Me.GridFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.grpLegendComprare, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLegendComprare.ResumeLayout(False)
        Me.grpLegendComprare.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.tlpOptions.ResumeLayout(False)
        CType(Me.grpBenchmark2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBenchmark2.ResumeLayout(False)
        Me.grpBenchmark2.PerformLayout()
        CType(Me.cboSelectBenchmark2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBenchmark1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBenchmark1.ResumeLayout(False)
        Me.grpBenchmark1.PerformLayout()
        CType(Me.cboSelectBenchmark1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSummaryComparison, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSummaryComparison.ResumeLayout(False)
        CType(Me.gridSumComp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDetailsComparison, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDetailsComparison.ResumeLayout(False)
        CType(Me.gridFieldsComp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar.ResumeLayout(False)
        Me.StatusBar.PerformLayout()
        CType(Me.utcBenchmark, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcBenchmark.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
