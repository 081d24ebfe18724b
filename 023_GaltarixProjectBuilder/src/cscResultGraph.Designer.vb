Option Strict Off
Option Explicit On 
Partial Class CscResultGraph
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    Friend WithEvents txtClass As System.Windows.Forms.TextBox
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents pcbGraphBack As System.Windows.Forms.PictureBox
    Friend WithEvents pcbGraph As System.Windows.Forms.PictureBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider

#Region "Windows Form Designer generated code "
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CscResultGraph))
        Me.txtClass = New System.Windows.Forms.TextBox
        Me.lblResult = New System.Windows.Forms.Label()
        Me.pcbGraphBack = New System.Windows.Forms.PictureBox
        Me.pcbGraph = New System.Windows.Forms.PictureBox
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider
        Me.SuspendLayout()
        '
        'txtClass
        '
        Me.txtClass.BackColor = System.Drawing.Color.White
        Me.txtClass.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtClass.Location = New System.Drawing.Point(176, 0)
        Me.txtClass.Name = "txtClass"
        Me.txtClass.ReadOnly = True
        Me.txtClass.Size = New System.Drawing.Size(80, 13)
        Me.txtClass.TabIndex = 6
        Me.txtClass.TabStop = False
        Me.txtClass.Text = "Class"
        '
        'lblResult
        '
        Me.lblResult.BackColor = System.Drawing.Color.White
        Me.lblResult.Location = New System.Drawing.Point(24, 0)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(48, 16)
        Me.lblResult.TabIndex = 4
        Me.lblResult.Text = "100.0 %"
        Me.lblResult.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pcbGraphBack
        '
        Me.pcbGraphBack.BackColor = System.Drawing.Color.Gainsboro
        Me.pcbGraphBack.Location = New System.Drawing.Point(72, 0)
        Me.pcbGraphBack.Name = "pcbGraphBack"
        Me.pcbGraphBack.Size = New System.Drawing.Size(104, 16)
        Me.pcbGraphBack.TabIndex = 7
        Me.pcbGraphBack.TabStop = False
        '
        'pcbGraph
        '
        Me.pcbGraph.BackColor = System.Drawing.SystemColors.HotTrack
        Me.pcbGraph.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pcbGraph.Location = New System.Drawing.Point(72, 0)
        Me.pcbGraph.Name = "pcbGraph"
        Me.pcbGraph.Size = New System.Drawing.Size(104, 16)
        Me.pcbGraph.TabIndex = 8
        Me.pcbGraph.TabStop = False
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.Icon = CType(resources.GetObject("ErrorProvider1.Icon"), System.Drawing.Icon)
        '
        'CscResultGraph
        '
        Me.AccessibleDescription = "Accepts CscResult object and displays results in graph."
        Me.AccessibleName = "CscResultGraph"
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pcbGraph)
        Me.Controls.Add(Me.txtClass)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.pcbGraphBack)
        Me.Name = "CscResultGraph"
        Me.Size = New System.Drawing.Size(256, 16)
        Me.ResumeLayout(False)

    End Sub
#End Region


End Class
