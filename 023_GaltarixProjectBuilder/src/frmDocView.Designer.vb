Option Strict Off
Option Explicit On

Imports Galtarix.ImageProcessing
Imports Galtarix.CaptureSite.Validation.Impl
Imports System.Resources
Imports System.Drawing
Imports System.ComponentModel
Imports Microsoft.Win32
Imports Galtarix.ProjectBuilder.Highlighting
Imports Galtarix.Locator
Imports Galtarix.Verification
Imports Galtarix.Mailroom
Imports Galtarix.Shared.Controls
Partial Class frmDocView
    Inherits System.Windows.Forms.Form
    Implements Galtarix.Locator.IDocumentViewer, Galtarix.Locator.IDocumentViewerProperties, Galtarix.Locator.IViewerControl

#Region " Windows Form-Designer generierter Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocView))
        Dim ViewSet As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("ViewSet")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Show Text", "ViewSet")
        Dim ShowImagePopupMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ShowImagePopupMenu")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrevPage")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrevDoc")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDoc")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Best Fit")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Fit To Width")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rotate Left")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rotate Right")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifyCurrentDocument")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExtractCurrentDocument")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ProcessCurrentDocument")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Help")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrevPage")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDoc")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrevDoc")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Show Text", "ViewSet")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupTextWindow As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupTextWindow")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifySelection")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifyLines")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifyParagraphs")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifySelection")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifyLines")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifyParagraphs")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Best Fit")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Highlight Fields", "")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassifyCurrentDocument")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExtractCurrentDocument")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ProcessCurrentDocument")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Help")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Fit To Width")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rotate Left")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rotate Right")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool8 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowImageColor", "ViewSet")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ShowImagePopupMenu1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ShowImagePopupMenu")
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool6 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowImageColor", "ViewSet")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowImageBW", "ViewSet")
        Dim StateButtonTool5 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowImageBW", "ViewSet")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.frmDocView_Fill_Panel = New System.Windows.Forms.Panel
        Me.grpBoxClassifiedTo = New System.Windows.Forms.GroupBox
        Me.picSelection = New System.Windows.Forms.PictureBox
        Me.picTrainSet = New System.Windows.Forms.PictureBox
        Me.picTestFolder = New System.Windows.Forms.PictureBox
        Me.picClassified = New System.Windows.Forms.PictureBox
        Me.txtClassName = New System.Windows.Forms.TextBox
        Me.lblClassifiedTo = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.MpsViewer1 = New Galtarix.Memphis.Viewer.AxMpsViewer
        Me._frmDocView_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmDocView_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmDocView_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmDocView_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.frmDocView_Fill_Panel.SuspendLayout()
        Me.grpBoxClassifiedTo.SuspendLayout()
        CType(Me.picSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTrainSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTestFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picClassified, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.MpsViewer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RichTextBox1
        '
        Me.RichTextBox1.AllowDrop = True
        Me.RichTextBox1.AutoWordSelection = True
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.UltraToolbarsManager1.SetContextMenuUltra(Me.RichTextBox1, "PopupTextWindow")
        Me.RichTextBox1.DetectUrls = False
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(434, 364)
        Me.RichTextBox1.TabIndex = 3
        Me.RichTextBox1.Text = ""
        '
        'frmDocView_Fill_Panel
        '
        Me.frmDocView_Fill_Panel.Controls.Add(Me.grpBoxClassifiedTo)
        Me.frmDocView_Fill_Panel.Controls.Add(Me.Panel1)
        Me.frmDocView_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmDocView_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmDocView_Fill_Panel.Location = New System.Drawing.Point(0, 32)
        Me.frmDocView_Fill_Panel.Name = "frmDocView_Fill_Panel"
        Me.frmDocView_Fill_Panel.Size = New System.Drawing.Size(434, 392)
        Me.frmDocView_Fill_Panel.TabIndex = 0
        '
        'grpBoxClassifiedTo
        '
        Me.grpBoxClassifiedTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpBoxClassifiedTo.Controls.Add(Me.picSelection)
        Me.grpBoxClassifiedTo.Controls.Add(Me.picTrainSet)
        Me.grpBoxClassifiedTo.Controls.Add(Me.picTestFolder)
        Me.grpBoxClassifiedTo.Controls.Add(Me.picClassified)
        Me.grpBoxClassifiedTo.Controls.Add(Me.txtClassName)
        Me.grpBoxClassifiedTo.Controls.Add(Me.lblClassifiedTo)
        Me.grpBoxClassifiedTo.Location = New System.Drawing.Point(0, -4)
        Me.grpBoxClassifiedTo.Name = "grpBoxClassifiedTo"
        Me.grpBoxClassifiedTo.Size = New System.Drawing.Size(434, 32)
        Me.grpBoxClassifiedTo.TabIndex = 7
        Me.grpBoxClassifiedTo.TabStop = False
        '
        'picSelection
        '
        Me.picSelection.Image = CType(resources.GetObject("picSelection.Image"), System.Drawing.Image)
        Me.picSelection.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picSelection.Location = New System.Drawing.Point(360, 16)
        Me.picSelection.Name = "picSelection"
        Me.picSelection.Size = New System.Drawing.Size(16, 16)
        Me.picSelection.TabIndex = 9
        Me.picSelection.TabStop = False
        Me.picSelection.Visible = False
        '
        'picTrainSet
        '
        Me.picTrainSet.Image = CType(resources.GetObject("picTrainSet.Image"), System.Drawing.Image)
        Me.picTrainSet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picTrainSet.Location = New System.Drawing.Point(336, 16)
        Me.picTrainSet.Name = "picTrainSet"
        Me.picTrainSet.Size = New System.Drawing.Size(24, 16)
        Me.picTrainSet.TabIndex = 8
        Me.picTrainSet.TabStop = False
        Me.picTrainSet.Visible = False
        '
        'picTestFolder
        '
        Me.picTestFolder.Image = CType(resources.GetObject("picTestFolder.Image"), System.Drawing.Image)
        Me.picTestFolder.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picTestFolder.Location = New System.Drawing.Point(312, 16)
        Me.picTestFolder.Name = "picTestFolder"
        Me.picTestFolder.Size = New System.Drawing.Size(16, 16)
        Me.picTestFolder.TabIndex = 7
        Me.picTestFolder.TabStop = False
        Me.picTestFolder.Visible = False
        '
        'picClassified
        '
        Me.picClassified.Image = CType(resources.GetObject("picClassified.Image"), System.Drawing.Image)
        Me.picClassified.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picClassified.Location = New System.Drawing.Point(4, 8)
        Me.picClassified.Name = "picClassified"
        Me.picClassified.Size = New System.Drawing.Size(16, 16)
        Me.picClassified.TabIndex = 4
        Me.picClassified.TabStop = False
        '
        'txtClassName
        '
        Me.txtClassName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtClassName.BackColor = System.Drawing.Color.White
        Me.txtClassName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClassName.Location = New System.Drawing.Point(104, 8)
        Me.txtClassName.Name = "txtClassName"
        Me.txtClassName.ReadOnly = True
        Me.txtClassName.Size = New System.Drawing.Size(322, 20)
        Me.txtClassName.TabIndex = 5
        Me.txtClassName.Text = "< not classified >"
        '
        'lblClassifiedTo
        '
        Me.lblClassifiedTo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblClassifiedTo.Location = New System.Drawing.Point(24, 12)
        Me.lblClassifiedTo.Name = "lblClassifiedTo"
        Me.lblClassifiedTo.Size = New System.Drawing.Size(88, 16)
        Me.lblClassifiedTo.TabIndex = 6
        Me.lblClassifiedTo.Text = "Klassifiziert als:"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.MpsViewer1)
        Me.Panel1.Controls.Add(Me.RichTextBox1)
        Me.Panel1.Location = New System.Drawing.Point(0, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(434, 364)
        Me.Panel1.TabIndex = 8
        '
        'MpsViewer1
        '
        Me.MpsViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MpsViewer1.Enabled = True
        Me.MpsViewer1.Location = New System.Drawing.Point(0, 0)
        Me.MpsViewer1.Name = "MpsViewer1"
        Me.MpsViewer1.OcxState = CType(resources.GetObject("MpsViewer1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MpsViewer1.RightToLeft = False
        Me.MpsViewer1.Size = New System.Drawing.Size(434, 364)
        Me.MpsViewer1.TabIndex = 1
        Me.MpsViewer1.Visible = False
        '
        '_frmDocView_Toolbars_Dock_Area_Left
        '
        Me._frmDocView_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocView_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmDocView_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmDocView_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmDocView_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 32)
        Me._frmDocView_Toolbars_Dock_Area_Left.Name = "_frmDocView_Toolbars_Dock_Area_Left"
        Me._frmDocView_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 392)
        Me._frmDocView_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmDocView_Toolbars_Dock_Area_Right
        '
        Me._frmDocView_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocView_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmDocView_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmDocView_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmDocView_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(434, 32)
        Me._frmDocView_Toolbars_Dock_Area_Right.Name = "_frmDocView_Toolbars_Dock_Area_Right"
        Me._frmDocView_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 392)
        Me._frmDocView_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmDocView_Toolbars_Dock_Area_Top
        '
        Me._frmDocView_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocView_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmDocView_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmDocView_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmDocView_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmDocView_Toolbars_Dock_Area_Top.Name = "_frmDocView_Toolbars_Dock_Area_Top"
        Me._frmDocView_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(434, 32)
        Me._frmDocView_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmDocView_Toolbars_Dock_Area_Bottom
        '
        Me._frmDocView_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocView_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmDocView_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmDocView_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmDocView_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 424)
        Me._frmDocView_Toolbars_Dock_Area_Bottom.Name = "_frmDocView_Toolbars_Dock_Area_Bottom"
        Me._frmDocView_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(434, 0)
        Me._frmDocView_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 50
        Me.ToolTip1.ReshowDelay = 100
        '
        'StatusBar1
        '
        Me.StatusBar1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.StatusBar1.Location = New System.Drawing.Point(0, 424)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(434, 22)
        Me.StatusBar1.TabIndex = 5
        Me.StatusBar1.Text = "StatusBar1"
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Width = 217
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Name = "StatusBarPanel2"
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.Name = "StatusBarPanel3"
        '
        'ToolTip2
        '
        Me.ToolTip2.AutomaticDelay = 100
        Me.ToolTip2.AutoPopDelay = 20000
        Me.ToolTip2.InitialDelay = 100
        Me.ToolTip2.ReshowDelay = 100
        Me.ToolTip2.ShowAlways = True
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        ViewSet.AllowAllUp = False
        Me.UltraToolbarsManager1.OptionSets.Add(ViewSet)
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.OfficeXP
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        StateButtonTool3.Checked = True
        StateButtonTool3.InstanceProps.IsFirstInGroup = True
        ButtonTool5.InstanceProps.IsFirstInGroup = True
        ButtonTool16.InstanceProps.IsFirstInGroup = True
        ButtonTool18.InstanceProps.IsFirstInGroup = True
        ButtonTool22.InstanceProps.IsFirstInGroup = True
        ButtonTool25.InstanceProps.IsFirstInGroup = True
        ButtonTool28.InstanceProps.IsFirstInGroup = True
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool3, ShowImagePopupMenu, ButtonTool5, ButtonTool11, ButtonTool16, ButtonTool17, ButtonTool18, ButtonTool19, ButtonTool20, ButtonTool21, ButtonTool22, ButtonTool23, ButtonTool24, ButtonTool25, ButtonTool26, ButtonTool27, ButtonTool28})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.Etched
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Office2000
        UltraToolbar1.Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        UltraToolbar1.Text = "Standard"
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        ButtonTool36.SharedProps.AppearancesSmall.Appearance = Appearance1
        ButtonTool36.SharedProps.Caption = "Next Page"
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance2
        ButtonTool1.SharedProps.Caption = "Prev. Page"
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        ButtonTool3.SharedProps.AppearancesLarge.Appearance = Appearance3
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        ButtonTool3.SharedProps.AppearancesSmall.Appearance = Appearance4
        ButtonTool3.SharedProps.Caption = "Next Document"
        ButtonTool3.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F12
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        ButtonTool6.SharedProps.AppearancesLarge.Appearance = Appearance5
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        ButtonTool6.SharedProps.AppearancesSmall.Appearance = Appearance6
        ButtonTool6.SharedProps.Caption = "Prev. Document"
        ButtonTool6.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F11
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        ButtonTool8.SharedProps.AppearancesLarge.Appearance = Appearance7
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        ButtonTool8.SharedProps.AppearancesSmall.Appearance = Appearance8
        ButtonTool8.SharedProps.Caption = "ZoomIn"
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        ButtonTool10.SharedProps.AppearancesLarge.Appearance = Appearance9
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        ButtonTool10.SharedProps.AppearancesSmall.Appearance = Appearance10
        ButtonTool10.SharedProps.Caption = "ZoomOut"
        StateButtonTool4.Checked = True
        StateButtonTool4.OptionSetKey = "ViewSet"
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        StateButtonTool4.SharedProps.AppearancesLarge.Appearance = Appearance11
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        StateButtonTool4.SharedProps.AppearancesSmall.Appearance = Appearance12
        StateButtonTool4.SharedProps.Caption = "Show Text"
        StateButtonTool4.SharedProps.Category = "dummy"
        PopupTextWindow.SharedProps.Caption = "TextWindow"
        PopupTextWindow.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2, ButtonTool7, ButtonTool9})
        ButtonTool4.SharedProps.Caption = "Classify Selection"
        ButtonTool12.SharedProps.Caption = "Classify Lines"
        ButtonTool13.SharedProps.Caption = "Classify Paragraphs"
        ButtonTool13.SharedProps.Visible = False
        Appearance13.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        ButtonTool14.SharedProps.AppearancesSmall.Appearance = Appearance13
        ButtonTool14.SharedProps.Caption = "Best Fit"
        StateButtonTool1.Checked = True
        StateButtonTool1.SharedProps.Caption = "Highlight Fields"
        Appearance14.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        ButtonTool15.SharedProps.AppearancesSmall.Appearance = Appearance14
        ButtonTool15.SharedProps.Caption = "Save"
        Appearance15.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        ButtonTool29.SharedProps.AppearancesSmall.Appearance = Appearance15
        ButtonTool29.SharedProps.Caption = "Classify Current Document"
        ButtonTool29.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F5
        Appearance16.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        ButtonTool30.SharedProps.AppearancesSmall.Appearance = Appearance16
        ButtonTool30.SharedProps.Caption = "Extract Current Document"
        ButtonTool30.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F6
        Appearance17.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        ButtonTool31.SharedProps.AppearancesSmall.Appearance = Appearance17
        ButtonTool31.SharedProps.Caption = "Process Current Document"
        ButtonTool31.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F7
        Appearance18.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        ButtonTool32.SharedProps.AppearancesSmall.Appearance = Appearance18
        ButtonTool32.SharedProps.Caption = "Help"
        Appearance19.Image = CType(resources.GetObject("Appearance21.Image"), Object)
        ButtonTool33.SharedProps.AppearancesSmall.Appearance = Appearance19
        ButtonTool33.SharedProps.Caption = "Fit To Width"
        Appearance20.Image = CType(resources.GetObject("Appearance22.Image"), Object)
        ButtonTool34.SharedProps.AppearancesSmall.Appearance = Appearance20
        ButtonTool34.SharedProps.Caption = "Rotate Left"
        Appearance21.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        ButtonTool35.SharedProps.AppearancesSmall.Appearance = Appearance21
        ButtonTool35.SharedProps.Caption = "Rotate Right"
        StateButtonTool8.OptionSetKey = "ViewSet"
        Appearance33.Image = CType(resources.GetObject("Appearance34.Image"), Object)
        StateButtonTool8.SharedProps.AppearancesLarge.Appearance = Appearance33
        Appearance34.Image = CType(resources.GetObject("Appearance35.Image"), Object)
        StateButtonTool8.SharedProps.AppearancesSmall.Appearance = Appearance34
        StateButtonTool8.SharedProps.Caption = "ShowImageColor"
        StateButtonTool8.SharedProps.Category = "dummy"
        ShowImagePopupMenu1.DropDownArrowStyle = Infragistics.Win.UltraWinToolbars.DropDownArrowStyle.SegmentedStateButton
        Appearance36.Image = My.Resources.Resources.PageWithImage_256_16
        ShowImagePopupMenu1.SharedProps.AppearancesSmall.Appearance = Appearance36
        ShowImagePopupMenu1.SharedProps.Caption = "ShowImagePopupMenu"
        ShowImagePopupMenu1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool6, StateButtonTool2})
        StateButtonTool5.OptionSetKey = "ViewSet"
        Appearance31.Image = CType(resources.GetObject("Appearance33.Image"), Object)
        StateButtonTool5.SharedProps.AppearancesSmall.Appearance = Appearance31
        StateButtonTool5.SharedProps.Caption = "ShowImageBW"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool36, ButtonTool1, ButtonTool3, ButtonTool6, ButtonTool8, ButtonTool10, StateButtonTool4, PopupTextWindow, ButtonTool4, ButtonTool12, ButtonTool13, ButtonTool14, StateButtonTool1, ButtonTool15, ButtonTool29, ButtonTool30, ButtonTool31, ButtonTool32, ButtonTool33, ButtonTool34, ButtonTool35, StateButtonTool8, ShowImagePopupMenu1, StateButtonTool5})
        '
        'frmDocView
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(434, 446)
        Me.Controls.Add(Me.frmDocView_Fill_Panel)
        Me.Controls.Add(Me._frmDocView_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmDocView_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmDocView_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._frmDocView_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.StatusBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(442, 480)
        Me.Name = "frmDocView"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Document Viewer"
        Me.frmDocView_Fill_Panel.ResumeLayout(False)
        Me.grpBoxClassifiedTo.ResumeLayout(False)
        Me.grpBoxClassifiedTo.PerformLayout()
        CType(Me.picSelection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTrainSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTestFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picClassified, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.MpsViewer1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
