<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnProperties As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRename As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemove As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents mpsView As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlView))
        Me.mpsView = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.btnProperties = New Infragistics.Win.Misc.UltraButton
        Me.btnRename = New Infragistics.Win.Misc.UltraButton
        Me.btnRemove = New Infragistics.Win.Misc.UltraButton
        Me.btnAdd = New Infragistics.Win.Misc.UltraButton
        Me.mpsView_Panel = New System.Windows.Forms.Panel
        CType(Me.mpsView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mpsView_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'mpsView
        '
        resources.ApplyResources(Me.mpsView, "mpsView")
        Me.mpsView.Name = "mpsView"
        Me.mpsView.OcxState = CType(resources.GetObject("mpsView.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'btnProperties
        '
        resources.ApplyResources(Me.btnProperties, "btnProperties")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnProperties.Appearance = Appearance1
        Me.btnProperties.Name = "btnProperties"
        '
        'btnRename
        '
        resources.ApplyResources(Me.btnRename, "btnRename")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.btnRename.Appearance = Appearance2
        Me.btnRename.Name = "btnRename"
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.btnRemove.Appearance = Appearance3
        Me.btnRemove.Name = "btnRemove"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.btnAdd.Appearance = Appearance4
        Me.btnAdd.Name = "btnAdd"
        '
        'mpsView_Panel
        '
        resources.ApplyResources(Me.mpsView_Panel, "mpsView_Panel")
        Me.mpsView_Panel.Controls.Add(Me.mpsView)
        Me.mpsView_Panel.Name = "mpsView_Panel"
        '
        'ctlView
        '
        Me.Controls.Add(Me.btnProperties)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.mpsView_Panel)
        Me.Name = "ctlView"
        resources.ApplyResources(Me, "$this")
        CType(Me.mpsView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mpsView_Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mpsView_Panel As System.Windows.Forms.Panel

End Class
