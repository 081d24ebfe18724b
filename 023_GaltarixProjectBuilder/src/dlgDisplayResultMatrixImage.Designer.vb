<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgDisplayResultMatrixImage
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgDisplayResultMatrixImage))
        PictureBox1 = New System.Windows.Forms.PictureBox()
        grpFileName = New Infragistics.Win.Misc.UltraGroupBox()
        lblFileName = New System.Windows.Forms.Label()
        OK_Button = New System.Windows.Forms.Button()
        CType(PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(grpFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        grpFileName.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        resources.ApplyResources(PictureBox1, "PictureBox1")
        PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PictureBox1.Name = "PictureBox1"
        PictureBox1.TabStop = False
        '
        'grpFileName
        '
        resources.ApplyResources(grpFileName, "grpFileName")
        grpFileName.Controls.Add(lblFileName)
        grpFileName.Name = "grpFileName"
        grpFileName.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lblFileName
        '
        resources.ApplyResources(lblFileName, "lblFileName")
        lblFileName.BackColor = System.Drawing.Color.Transparent
        lblFileName.Name = "lblFileName"
        '
        'OK_Button
        '
        resources.ApplyResources(OK_Button, "OK_Button")
        OK_Button.Name = "OK_Button"
        '
        'dlgDisplayResultMatrixImage
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(OK_Button)
        Me.Controls.Add(grpFileName)
        Me.Controls.Add(PictureBox1)
        Me.Name = "dlgDisplayResultMatrixImage"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TopMost = True
        CType(PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(grpFileName, System.ComponentModel.ISupportInitialize).EndInit()
        grpFileName.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents grpFileName As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents OK_Button As System.Windows.Forms.Button
End Class
