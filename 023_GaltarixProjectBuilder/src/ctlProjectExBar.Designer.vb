Partial Class ctlProjectExBar
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents uebProject As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim UltraExplorerBarItem4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem6 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem7 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim UltraExplorerBarItem8 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim UltraExplorerBarItem9 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim UltraExplorerBarItem10 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim UltraExplorerBarItem11 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim UltraExplorerBarItem12 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim UltraExplorerBarItem13 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim UltraExplorerBarItem14 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim UltraExplorerBarItem15 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim UltraExplorerBarItem16 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlProjectExBar))
        Me.uebProject = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.uebProject, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uebProject
        '
        Me.uebProject.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarItem1.Key = "New Invoice Project"
        Appearance1.Image = 2
        UltraExplorerBarItem1.Settings.AppearancesSmall.Appearance = Appearance1
        UltraExplorerBarItem1.Text = "New Invoice Project"
        UltraExplorerBarItem2.Key = "Open Project"
        Appearance2.Image = 3
        UltraExplorerBarItem2.Settings.AppearancesSmall.Appearance = Appearance2
        UltraExplorerBarItem2.Text = "Open Project"
        UltraExplorerBarItem3.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.SeparatorWithText
        UltraExplorerBarItem3.Text = "New Item"
        UltraExplorerBarItem4.Key = "Show Script"
        Appearance3.Image = 0
        UltraExplorerBarItem4.Settings.AppearancesSmall.Appearance = Appearance3
        UltraExplorerBarItem4.Text = "Show Script"
        UltraExplorerBarItem5.Key = "Knowledge Base"
        Appearance4.Image = 4
        UltraExplorerBarItem5.Settings.AppearancesSmall.Appearance = Appearance4
        UltraExplorerBarItem5.Text = "Knowledge Base"
        UltraExplorerBarItem5.Visible = False
        UltraExplorerBarItem6.Key = "Project Settings"
        Appearance5.Image = 1
        UltraExplorerBarItem6.Settings.AppearancesSmall.Appearance = Appearance5
        UltraExplorerBarItem6.Text = "Project Settings"
        UltraExplorerBarGroup1.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem1, UltraExplorerBarItem2, UltraExplorerBarItem3, UltraExplorerBarItem4, UltraExplorerBarItem5, UltraExplorerBarItem6})
        UltraExplorerBarGroup1.ItemSettings.AllowDragCopy = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.Show
        UltraExplorerBarGroup1.ItemSettings.AllowDragMove = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.Show
        UltraExplorerBarGroup1.Key = "Tasks"
        UltraExplorerBarGroup1.Settings.AllowDrag = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup1.Text = "Tasks"
        UltraExplorerBarItem7.Key = "Project0"
        UltraExplorerBarItem7.Text = "Project0"
        UltraExplorerBarItem8.Key = "Project1"
        UltraExplorerBarItem8.Text = "Project1"
        UltraExplorerBarItem9.Key = "Project2"
        UltraExplorerBarItem9.Text = "Project2"
        UltraExplorerBarItem10.Key = "Project3"
        UltraExplorerBarItem10.Text = "Project3"
        UltraExplorerBarItem11.Key = "Project4"
        UltraExplorerBarItem11.Text = "Project4"
        UltraExplorerBarItem12.Key = "Project5"
        UltraExplorerBarItem12.Text = "Project5"
        UltraExplorerBarItem13.Key = "Project6"
        UltraExplorerBarItem13.Text = "Project6"
        UltraExplorerBarItem14.Key = "Project7"
        UltraExplorerBarItem14.Text = "Project7"
        UltraExplorerBarItem15.Key = "Project8"
        UltraExplorerBarItem15.Text = "Project8"
        UltraExplorerBarItem16.Key = "Project9"
        UltraExplorerBarItem16.Text = "Project9"
        UltraExplorerBarGroup2.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem7, UltraExplorerBarItem8, UltraExplorerBarItem9, UltraExplorerBarItem10, UltraExplorerBarItem11, UltraExplorerBarItem12, UltraExplorerBarItem13, UltraExplorerBarItem14, UltraExplorerBarItem15, UltraExplorerBarItem16})
        UltraExplorerBarGroup2.ItemSettings.AllowDragCopy = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.Show
        UltraExplorerBarGroup2.ItemSettings.AllowDragMove = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.Show
        UltraExplorerBarGroup2.ItemSettings.Indent = -20
        UltraExplorerBarGroup2.ItemSettings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup2.Key = "Recent Projects"
        UltraExplorerBarGroup2.Settings.AllowDrag = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup2.Text = "Recent Projects"
        Me.uebProject.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2})
        Me.uebProject.GroupSettings.AllowDrag = Infragistics.Win.DefaultableBoolean.[False]
        Me.uebProject.GroupSettings.AllowItemDrop = Infragistics.Win.DefaultableBoolean.[False]
        Me.uebProject.ImageListLarge = Me.ImageList1
        Me.uebProject.ImageListSmall = Me.ImageList1
        Me.uebProject.ItemSettings.AllowDragCopy = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.Show
        Me.uebProject.ItemSettings.AllowDragMove = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.Show
        Me.uebProject.Location = New System.Drawing.Point(0, 0)
        Me.uebProject.Name = "uebProject"
        Me.uebProject.NavigationAllowGroupReorder = False
        Me.uebProject.ShowDefaultContextMenu = False
        Me.uebProject.Size = New System.Drawing.Size(180, 312)
        Me.uebProject.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        '
        'ctlProjectExBar
        '
        Me.Controls.Add(Me.uebProject)
        Me.Name = "ctlProjectExBar"
        Me.Size = New System.Drawing.Size(180, 312)
        CType(Me.uebProject, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
