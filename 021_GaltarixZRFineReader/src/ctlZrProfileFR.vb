' A Windows Forms user control that implements the recognizer's zone-profile control interface and
' edits recognition options through Infragistics editors, check boxes and a language list. The
' constructor builds the designer components with the loading flag raised, then makes the control
' paint with a transparent background. It then fills the writing-style, field-marking, case-mode
' and text-category combo boxes with localized entries before calling LocalizeControls. It keeps
' the profile and recognizer in fields, and one resource manager supplies all display text.
Option Strict On
Option Explicit On

Imports Galtarix.Recognizer
Imports Galtarix.Memphis.FR

Partial Public Class ctlZrProfileFR
    Inherits System.Windows.Forms.UserControl
    Implements Galtarix.Recognizer.IZoneRecogProfileControl

#Region " Windows Form Designer generated code "

    Friend WithEvents lblLang As System.Windows.Forms.Label
    Friend WithEvents chkLBLanguages As System.Windows.Forms.CheckedListBox
    Friend WithEvents optNumeric As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents GroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tbProhibitedLetters As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblProhibitedLetters As System.Windows.Forms.Label
    Friend WithEvents cmbImpliedTextCategory As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblImpliedTextCategory As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkSingleLine As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSingleColumn As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents GroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents nudCellsCount As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cmbCaseRecogMode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblCaseRecogMode As System.Windows.Forms.Label
    Friend WithEvents pbSampleFMT As System.Windows.Forms.PictureBox
    Friend WithEvents chkFastMode As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblCellsCount As System.Windows.Forms.Label
    Friend WithEvents cmbFieldMarkingType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblFieldMarkingType As System.Windows.Forms.Label
    Friend WithEvents chkProhibitItalic As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkProhibitSubscript As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkProhibitSuperscript As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkOneLinePerBlock As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkOneWordPerLine As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents GroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkGothic As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkMicrE13B As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkOCRB As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkOCRA As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkHandprint As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIndex As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cmbWritingStyle As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblWritingStyle As System.Windows.Forms.Label
    Friend WithEvents grpLanguages As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkMatrix As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypewriter As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkNormal As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ilFMT As System.Windows.Forms.ImageList
    'The control overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is disposed only on an explicit Dispose, not during
        ' finalization; the base call runs in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region
    Friend WithEvents chkRemoveNoise As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    ''' <summary>
    ''' In the constructor this flag is True only while InitializeComponent runs, and False before
    ''' and after it.
    ''' </summary>
    Private m_bLoading As Boolean = False
    Private m_Profile As MpsZoneRecogProfileFR
    Private m_Recognizer As MpsZoneRecognizerFR
    ''' <summary>
    ''' The strings come from the resource base name in this control's own assembly, using the
    ''' current UI culture. GetString returns Nothing for a key that is not in the resources.
    ''' </summary>
    Private m_ResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.ZR.FineReader.ctlZrProfileFR_lng", GetType(ctlZrProfileFR).Module.Assembly)

    Public Sub New()
        MyBase.New()
        ' The flag is raised before the designer code and cleared right after it, so it covers
        ' only the initial creation and setting of controls.
        m_bLoading = True
        InitializeComponent()
        m_bLoading = False
        ' This style must be set before the transparent BackColor on the next line. Windows Forms
        ' rejects Color.Transparent with an ArgumentException unless SupportsTransparentBackColor
        ' is enabled.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = System.Drawing.Color.Transparent

        ' Each item is added with the same localized string as both data value and display text.
        ' Any code that reads or sets the selection therefore compares against the translated text
        ' for the current culture, not the resource key. The entries appear in the order they are
        ' added.
        With cmbWritingStyle.Items
            .Add(m_ResMgr.GetString("Default"), m_ResMgr.GetString("Default"))
            .Add(m_ResMgr.GetString("American"), m_ResMgr.GetString("American"))
            .Add(m_ResMgr.GetString("German"), m_ResMgr.GetString("German"))
            .Add(m_ResMgr.GetString("Russian"), m_ResMgr.GetString("Russian"))
            .Add(m_ResMgr.GetString("Polish"), m_ResMgr.GetString("Polish"))
            .Add(m_ResMgr.GetString("Thai"), m_ResMgr.GetString("Thai"))
            .Add(m_ResMgr.GetString("Japanese"), m_ResMgr.GetString("Japanese"))
        End With

        ' Eight field-marking entries are added in a fixed order. Each uses the localized string
        ' as both its stored value and its label.
        With cmbFieldMarkingType.Items
            .Add(m_resmgr.GetString("SimpleText"), m_resmgr.GetString("SimpleText"))
            .Add(m_resmgr.GetString("UnderlinedText"), m_resmgr.GetString("UnderlinedText"))
            .Add(m_resmgr.GetString("TextInFrame"), m_resmgr.GetString("TextInFrame"))
            .Add(m_resmgr.GetString("GreyBoxes"), m_resmgr.GetString("GreyBoxes"))
            .Add(m_resmgr.GetString("SeparateBoxes"), m_resmgr.GetString("SeparateBoxes"))
            .Add(m_resmgr.GetString("SimpleComb"), m_resmgr.GetString("SimpleComb"))
            .Add(m_resmgr.GetString("CombInFrame"), m_resmgr.GetString("CombInFrame"))
            .Add(m_resmgr.GetString("PartitionedFrame"), m_resmgr.GetString("PartitionedFrame"))
        End With

        ' Three case-recognition modes are added, with the automatic mode first.
        With cmbCaseRecogMode.Items
            .Add(m_resmgr.GetString("AutoCase"), m_resmgr.GetString("AutoCase"))
            .Add(m_resmgr.GetString("SmallCase"), m_resmgr.GetString("SmallCase"))
            .Add(m_resmgr.GetString("CapitalCase"), m_resmgr.GetString("CapitalCase"))
        End With

        ' Five implied-text-category entries are added, with Unknown first. As above, value and
        ' label are the same localized string.
        With cmbImpliedTextCategory.Items
            .Add(m_resmgr.GetString("Unknown"), m_resmgr.GetString("Unknown"))
            .Add(m_resmgr.GetString("NaturalText"), m_resmgr.GetString("NaturalText"))
            .Add(m_resmgr.GetString("TableCells"), m_resmgr.GetString("TableCells"))
            .Add(m_resmgr.GetString("FormFields"), m_resmgr.GetString("FormFields"))
            .Add(m_resmgr.GetString("Listing"), m_resmgr.GetString("Listing"))
        End With

        ' The combo boxes are filled first, so their items exist before LocalizeControls runs at
        ' the end of construction.
        LocalizeControls()
    End Sub



End Class
