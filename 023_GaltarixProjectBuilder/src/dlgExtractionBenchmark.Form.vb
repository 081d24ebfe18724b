Imports Galtarix.Cascade.Project

''' <summary>
''' The form part of the extraction benchmark window: construction, disposal, the controls that
''' InitializeComponent creates and the state that the other parts share.
''' </summary>
Partial Friend Class dlgExtractionBenchmark

    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblClass As System.Windows.Forms.Label
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnExport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ProgressBar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog

    Private m_ParentForm As IDisable
    Private m_Project As CscProject
    ''' <summary>
    ''' The export reads this class's name, and its subclasses when they are included, so it must be
    ''' set before a single-class export.
    ''' </summary>
    Private m_SelectedClass As CscClass
    Private m_bInitializedFieldsGrid As Boolean
    Private m_bInitializedSumCompGrid As Boolean
    ''' <summary>
    ''' Folder passed to the save-benchmark dialog, together with the benchmark object and the
    ''' current benchmark option.
    ''' </summary>
    Private m_benchmarksSavePath As String
    Private m_commonBenchmarkClass As clsBenchmarkCommon

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Legend background colours applied on load: green for true positives, sky blue for true
        ' negatives, yellow for false negatives and red for false positives.
        m_LightGreen = Color.FromArgb(198, 239, 206)
        m_LightSkyBlue = Color.LightSkyBlue
        m_LightYellow = Color.FromArgb(255, 235, 156)
        m_LightRed = Color.FromArgb(255, 199, 206)
        ' The header buttons are created here because their WithEvents declarations have no
        ' initializer.
        m_gridSumColumnHeaderButton = New clsBenchmarkExtraction.ColumnHeaderButton
        m_gridFieldsRowSelectorHeaderButton = New clsBenchmarkExtraction.RowSelectorHeaderButton
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Child components are released only when disposing is true, not on the finalizer path.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
