<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrecisionRecall
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents PrecisionTree As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Public WithEvents mnSave As System.Windows.Forms.MenuItem
    Public WithEvents mnSaveDetails As System.Windows.Forms.MenuItem
    Public WithEvents mnMinus As System.Windows.Forms.MenuItem
    Public WithEvents mnClose As System.Windows.Forms.MenuItem
    Public WithEvents mnFile As System.Windows.Forms.MenuItem
    Public MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PrecisionTree_Panel As System.Windows.Forms.Panel
    Friend WithEvents mnHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnContents As System.Windows.Forms.MenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrecisionRecall))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PrecisionTree = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.PrecisionTree_Panel = New System.Windows.Forms.Panel
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnFile = New System.Windows.Forms.MenuItem
        Me.mnSave = New System.Windows.Forms.MenuItem
        Me.mnSaveDetails = New System.Windows.Forms.MenuItem
        Me.mnMinus = New System.Windows.Forms.MenuItem
        Me.mnClose = New System.Windows.Forms.MenuItem
        Me.mnHelp = New System.Windows.Forms.MenuItem
        Me.mnContents = New System.Windows.Forms.MenuItem
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        CType(Me.PrecisionTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PrecisionTree_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrecisionTree
        '
        resources.ApplyResources(Me.PrecisionTree, "PrecisionTree")
        Me.PrecisionTree.Name = "PrecisionTree"
        Me.PrecisionTree.OcxState = CType(resources.GetObject("PrecisionTree.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'PrecisionTree_Panel
        '
        Me.PrecisionTree_Panel.Controls.Add(Me.PrecisionTree)
        resources.ApplyResources(Me.PrecisionTree_Panel, "PrecisionTree_Panel")
        Me.PrecisionTree_Panel.Name = "PrecisionTree_Panel"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnFile, Me.mnHelp})
        '
        'mnFile
        '
        Me.mnFile.Index = 0
        Me.mnFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnSave, Me.mnSaveDetails, Me.mnMinus, Me.mnClose})
        resources.ApplyResources(Me.mnFile, "mnFile")
        '
        'mnSave
        '
        Me.mnSave.Index = 0
        resources.ApplyResources(Me.mnSave, "mnSave")
        '
        'mnSaveDetails
        '
        Me.mnSaveDetails.Index = 1
        resources.ApplyResources(Me.mnSaveDetails, "mnSaveDetails")
        '
        'mnMinus
        '
        Me.mnMinus.Index = 2
        resources.ApplyResources(Me.mnMinus, "mnMinus")
        '
        'mnClose
        '
        Me.mnClose.Index = 3
        resources.ApplyResources(Me.mnClose, "mnClose")
        '
        'mnHelp
        '
        Me.mnHelp.Index = 1
        Me.mnHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnContents})
        resources.ApplyResources(Me.mnHelp, "mnHelp")
        '
        'mnContents
        '
        Me.mnContents.Index = 0
        resources.ApplyResources(Me.mnContents, "mnContents")
        '
        'frmPrecisionRecall
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.PrecisionTree_Panel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmPrecisionRecall"
        Me.ShowInTaskbar = False
        CType(Me.PrecisionTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PrecisionTree_Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
