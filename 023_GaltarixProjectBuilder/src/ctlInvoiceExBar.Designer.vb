Partial Class ctlInvoiceExBar
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents uebInvoice As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarItem1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarItem2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarItem3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarItem4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarItem5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarItem6 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim UltraExplorerBarItem7 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim UltraExplorerBarItem8 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlInvoiceExBar))
        Me.uebInvoice = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.uebInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uebInvoice
        '
        Me.uebInvoice.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarItem1.Key = "New Template"
        Appearance1.Image = 0
        UltraExplorerBarItem1.Settings.AppearancesSmall.Appearance = Appearance1
        UltraExplorerBarItem1.Text = "New Template"
        UltraExplorerBarItem2.Key = "Show Script"
        Appearance2.Image = 1
        UltraExplorerBarItem2.Settings.AppearancesSmall.Appearance = Appearance2
        UltraExplorerBarItem2.Text = "Show Script"
        UltraExplorerBarItem3.Key = "Properties"
        Appearance3.Image = 2
        UltraExplorerBarItem3.Settings.AppearancesSmall.Appearance = Appearance3
        UltraExplorerBarItem3.Text = "Properties"
        UltraExplorerBarItem4.Key = "Define Validation Form"
        Appearance4.Image = 3
        UltraExplorerBarItem4.Settings.AppearancesSmall.Appearance = Appearance4
        UltraExplorerBarItem4.Text = "Define Validation Form"
        UltraExplorerBarItem5.Key = "Delete Validation Form"
        Appearance5.Image = 4
        UltraExplorerBarItem5.Settings.AppearancesSmall.Appearance = Appearance5
        UltraExplorerBarItem5.Text = "Delete Validation Form"
        UltraExplorerBarGroup1.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem1, UltraExplorerBarItem2, UltraExplorerBarItem3, UltraExplorerBarItem4, UltraExplorerBarItem5})
        UltraExplorerBarGroup1.ItemSettings.AllowDragCopy = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.None
        UltraExplorerBarGroup1.ItemSettings.AllowDragMove = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.None
        UltraExplorerBarGroup1.Key = "Tasks"
        UltraExplorerBarGroup1.Settings.AllowDrag = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup1.Settings.AllowItemDrop = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup1.Text = "Tasks"
        UltraExplorerBarItem6.Key = "Templates"
        UltraExplorerBarItem6.Text = "12 Templates"
        UltraExplorerBarItem7.Key = "KnowledgeBases"
        UltraExplorerBarItem7.Text = "5 Knowledge Bases"
        UltraExplorerBarItem8.Key = "SampleDocs"
        UltraExplorerBarItem8.Text = "256 Sample Documents"
        UltraExplorerBarGroup2.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem6, UltraExplorerBarItem7, UltraExplorerBarItem8})
        UltraExplorerBarGroup2.ItemSettings.AllowDragCopy = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.None
        UltraExplorerBarGroup2.ItemSettings.AllowDragMove = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.None
        UltraExplorerBarGroup2.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        Appearance6.ForeColor = System.Drawing.Color.Black
        UltraExplorerBarGroup2.ItemSettings.AppearancesSmall.Appearance = Appearance6
        UltraExplorerBarGroup2.ItemSettings.HotTracking = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup2.ItemSettings.Indent = CType(-20, Short)
        UltraExplorerBarGroup2.ItemSettings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup2.Key = "Details"
        UltraExplorerBarGroup2.Settings.AllowDrag = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup2.Settings.AllowItemDrop = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup2.Text = "Details"
        Me.uebInvoice.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2})
        Me.uebInvoice.ImageListLarge = Me.ImageList1
        Me.uebInvoice.ImageListSmall = Me.ImageList1
        Me.uebInvoice.ItemSettings.AllowDragCopy = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.None
        Me.uebInvoice.ItemSettings.AllowDragMove = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.None
        Me.uebInvoice.Location = New System.Drawing.Point(0, 0)
        Me.uebInvoice.Name = "uebInvoice"
        Me.uebInvoice.ShowDefaultContextMenu = False
        Me.uebInvoice.Size = New System.Drawing.Size(192, 316)
        Me.uebInvoice.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ctlInvoiceExBar
        '
        Me.Controls.Add(Me.uebInvoice)
        Me.Name = "ctlInvoiceExBar"
        Me.Size = New System.Drawing.Size(192, 316)
        CType(Me.uebInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
