' Wraps an Infragistics explorer bar with a "Tasks" group and a "Details" group so a host form can
' drive it. Clicks on task items are matched by key and raised as parameterless events for the
' host to handle. The host pushes counts back through the Set*Details methods and switches the
' delete item on or off. Captions are filled from a resource manager on Load, so item keys stay
' fixed while display text follows the UI culture.
Imports Infragistics.Win.UltraWinExplorerBar

Public Class ctlInvoiceExBar

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Looks strings up by this base name inside the control's own assembly, for the current UI
    ''' culture.
    ''' </summary>
    Private m_oResMgr As New System.Resources.ResourceManager _
       ("Galtarix.ProjectBuilder.ctlInvoiceExBar_lng", GetType(ctlInvoiceExBar).Module.Assembly)

#Region " Exbar Events "

#Region "OnNewTemplate"

    Public Event OnNewTemplate()

#End Region

#Region "OnShowScript"

    Public Event OnShowScript()

#End Region

#Region "OnShowProperties"

    Public Event OnShowProperties()

#End Region

#Region "OnValidationForm"

    Public Event OnDefineValidationForm()

#End Region

#Region "OnDeleteValidationForm"

    Public Event OnDeleteValidationForm()

#End Region

#End Region

#Region "SetTemplateDetails"

    Public Sub SetTemplateDetails(ByVal TemplateCount As Integer)
        ' Details items are addressed by position: 0 holds templates, 1 knowledge bases, 2 sample
        ' documents. A count of 3 becomes "3 " followed by the localized "Templates" text.
        Me.uebInvoice.Groups("Details").Items(0).Text = (TemplateCount.ToString & " " & m_oResMgr.GetString("Templates"))
    End Sub

#End Region

#Region "SetKnowledgeBaseDetails"

    Public Sub SetKnowledgeBaseDetails(ByVal KBCount As Integer)
        Me.uebInvoice.Groups("Details").Items(1).Text = (KBCount.ToString & " " & m_oResMgr.GetString("Knowledge Bases"))
    End Sub

#End Region

#Region "SetSampleDocDetails"

    Public Sub SetSampleDocDetails(ByVal SampleCount As Integer)
        Me.uebInvoice.Groups("Details").Items(2).Text = (SampleCount.ToString & " " & m_oResMgr.GetString("Sample Documents"))
    End Sub

#End Region

#Region "EnableDeleteValForm"

    ''' <summary>
    ''' The item is found by its key, not its caption, so localizing the caption does not break this
    ''' lookup.
    ''' </summary>
    Public Sub EnableDeleteValForm(ByVal bEnable As Boolean)

        If bEnable Then
            Me.uebInvoice.Groups("Tasks").Items("Delete Validation Form").Settings.Enabled = Infragistics.Win.DefaultableBoolean.True
        Else
            Me.uebInvoice.Groups("Tasks").Items("Delete Validation Form").Settings.Enabled = Infragistics.Win.DefaultableBoolean.False
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Dispatch uses Key rather than Text, so translated captions still match; a key with no Case
    ''' raises nothing.
    ''' </summary>
    Private Sub uebInvoice_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles uebInvoice.ItemClick

        Select Case e.Item.Key
            Case "New Template"
                RaiseEvent OnNewTemplate()
            Case "Show Script"
                RaiseEvent OnShowScript()
            Case "Properties"
                RaiseEvent OnShowProperties()
            Case "Define Validation Form"
                RaiseEvent OnDefineValidationForm()
            Case "Delete Validation Form"
                RaiseEvent OnDeleteValidationForm()
        End Select
    End Sub

    Private Sub ctlInvoiceExBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LocalizeExBar()

    End Sub

    ''' <summary>
    ''' Only the Text properties change here; the keys used elsewhere in this class stay
    ''' untranslated.
    ''' </summary>
    Private Sub LocalizeExBar()
        Me.uebInvoice.Groups("Tasks").Text = m_oResMgr.GetString("Tasks")
        Me.uebInvoice.Groups("Details").Text = m_oResMgr.GetString("Details")
        Me.uebInvoice.Groups("Tasks").Items("New Template").Text = m_oResMgr.GetString("New Template")
        Me.uebInvoice.Groups("Tasks").Items("Show Script").Text = m_oResMgr.GetString("Show Script")
        Me.uebInvoice.Groups("Tasks").Items("Properties").Text = m_oResMgr.GetString("Properties")
        Me.uebInvoice.Groups("Tasks").Items("Define Validation Form").Text = m_oResMgr.GetString("Define Validation Form")
        Me.uebInvoice.Groups("Tasks").Items("Delete Validation Form").Text = m_oResMgr.GetString("Delete Validation Form")

    End Sub

End Class
