Partial Class ctlCorrectionGeneral
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkFieldPreviews As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkFieldNext As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grpLayout As Infragistics.Win.Misc.UltraGroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCorrectionGeneral))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkFieldPreviews = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkFieldNext = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpLayout = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optFieldsSortedBy = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.grpFatures = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkFullImagePreview = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkOCRValue = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkAutodupe = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpSave = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkFastSave = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.grpLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLayout.SuspendLayout()
        CType(Me.optFieldsSortedBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFatures, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFatures.SuspendLayout()
        CType(Me.grpSave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSave.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        '
        'chkFieldPreviews
        '
        resources.ApplyResources(Me.chkFieldPreviews, "chkFieldPreviews")
        Me.chkFieldPreviews.BackColor = System.Drawing.Color.Transparent
        Me.chkFieldPreviews.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkFieldPreviews.Checked = True
        Me.chkFieldPreviews.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFieldPreviews.Name = "chkFieldPreviews"
        '
        'chkFieldNext
        '
        resources.ApplyResources(Me.chkFieldNext, "chkFieldNext")
        Me.chkFieldNext.BackColor = System.Drawing.Color.Transparent
        Me.chkFieldNext.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkFieldNext.Checked = True
        Me.chkFieldNext.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFieldNext.Name = "chkFieldNext"
        '
        'grpLayout
        '
        resources.ApplyResources(Me.grpLayout, "grpLayout")
        Me.grpLayout.Controls.Add(Me.optFieldsSortedBy)
        Me.grpLayout.Controls.Add(Me.Label6)
        Me.grpLayout.Controls.Add(Me.Label1)
        Me.grpLayout.Controls.Add(Me.chkFieldNext)
        Me.grpLayout.Controls.Add(Me.chkFieldPreviews)
        Me.grpLayout.Name = "grpLayout"
        Me.grpLayout.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'optFieldsSortedBy
        '
        resources.ApplyResources(Me.optFieldsSortedBy, "optFieldsSortedBy")
        Me.optFieldsSortedBy.BackColor = System.Drawing.Color.Transparent
        Me.optFieldsSortedBy.BackColorInternal = System.Drawing.Color.Transparent
        Me.optFieldsSortedBy.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "flds"
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = "docs"
        resources.ApplyResources(ValueListItem2, "ValueListItem2")
        ValueListItem2.ForceApplyResources = ""
        Me.optFieldsSortedBy.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optFieldsSortedBy.ItemSpacingVertical = 8
        Me.optFieldsSortedBy.Name = "optFieldsSortedBy"
        Me.optFieldsSortedBy.TextIndentation = 5
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Name = "Label6"
        '
        'grpFatures
        '
        resources.ApplyResources(Me.grpFatures, "grpFatures")
        Me.grpFatures.Controls.Add(Me.chkFullImagePreview)
        Me.grpFatures.Controls.Add(Me.Label2)
        Me.grpFatures.Controls.Add(Me.chkOCRValue)
        Me.grpFatures.Controls.Add(Me.chkAutodupe)
        Me.grpFatures.MinimumSize = New System.Drawing.Size(505, 151)
        Me.grpFatures.Name = "grpFatures"
        Me.grpFatures.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkFullImagePreview
        '
        resources.ApplyResources(Me.chkFullImagePreview, "chkFullImagePreview")
        Me.chkFullImagePreview.BackColor = System.Drawing.Color.Transparent
        Me.chkFullImagePreview.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkFullImagePreview.Checked = True
        Me.chkFullImagePreview.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFullImagePreview.Name = "chkFullImagePreview"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Name = "Label2"
        '
        'chkOCRValue
        '
        resources.ApplyResources(Me.chkOCRValue, "chkOCRValue")
        Me.chkOCRValue.BackColor = System.Drawing.Color.Transparent
        Me.chkOCRValue.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkOCRValue.Checked = True
        Me.chkOCRValue.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOCRValue.Name = "chkOCRValue"
        '
        'chkAutodupe
        '
        resources.ApplyResources(Me.chkAutodupe, "chkAutodupe")
        Me.chkAutodupe.BackColor = System.Drawing.Color.Transparent
        Me.chkAutodupe.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutodupe.Checked = True
        Me.chkAutodupe.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutodupe.Name = "chkAutodupe"
        '
        'grpSave
        '
        Me.grpSave.Controls.Add(Me.chkFastSave)
        Me.grpSave.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.grpSave, "grpSave")
        Me.grpSave.Name = "grpSave"
        Me.grpSave.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkFastSave
        '
        resources.ApplyResources(Me.chkFastSave, "chkFastSave")
        Me.chkFastSave.BackColor = System.Drawing.Color.Transparent
        Me.chkFastSave.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkFastSave.Checked = True
        Me.chkFastSave.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFastSave.Name = "chkFastSave"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Name = "Label4"
        '
        'ctlCorrectionGeneral
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.grpFatures)
        Me.Controls.Add(Me.grpSave)
        Me.Controls.Add(Me.grpLayout)
        Me.Name = "ctlCorrectionGeneral"
        resources.ApplyResources(Me, "$this")
        CType(Me.grpLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLayout.ResumeLayout(False)
        CType(Me.optFieldsSortedBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFatures, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFatures.ResumeLayout(False)
        CType(Me.grpSave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSave.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpFatures As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkOCRValue As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutodupe As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkFullImagePreview As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grpSave As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkFastSave As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents optFieldsSortedBy As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
