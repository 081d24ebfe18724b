''' <summary>
''' The product's plain branding, shared by the module classes that OEMInfo creates. The licence
''' file decides the licence: neither the capture dongle nor the HASP dongle is used.
''' </summary>
Public MustInherit Class OEMInfoBase
    Implements IOEM_Base

    ' The names of the modules, as the branding classes give them.
    Protected Const ProjectBuilderModuleName As String = "Project Builder"
    ''' <summary>
    ''' Each branding class passes one of these to the constructor as its module name, and that name
    ''' feeds the title and the log prefix.
    ''' </summary>
    Protected Const ServerModuleName As String = "Server Instance 1"
    Protected Const ServerModule2Name As String = "Server Instance 2"
    Protected Const ValidationModuleName As String = "Validation"
    Protected Const CorrectionModuleName As String = "Correction"
    Protected Const DocumentReviewModuleName As String = "Document Review"
    Protected Const VerificationModuleName As String = "Verification"
    Protected Const KBModuleName As String = "KB Module Server"

    ''' <summary>
    ''' This is set by the constructor and by the ModuleName setter.
    ''' </summary>
    Private m_sModuleName As String
    ''' <summary>
    ''' It is only stored here: License returns whatever was last set, and Nothing until then.
    ''' </summary>
    Private m_oLicense As Licensing
    ''' <summary>
    ''' The open splash window, or Nothing when none is shown.
    ''' </summary>
    Private m_frmSplash As Form

    Protected Sub New(ByVal sModuleName As String)
        m_sModuleName = sModuleName
    End Sub

    ''' <summary>
    ''' Changing this name also changes MsgBoxTitle and LogFilePrefix, which read it each time they
    ''' are called.
    ''' </summary>
    Public Property ModuleName() As String Implements IOEM_Base.ModuleName
        Get
            Return m_sModuleName
        End Get
        Set(ByVal value As String)
            m_sModuleName = value
        End Set
    End Property

    Public ReadOnly Property ProductName() As String Implements IOEM_Base.ProductName
        Get
            Return "Galtarix Transformation"
        End Get
    End Property

    Public ReadOnly Property PlatformName() As String Implements IOEM_Base.PlatformName
        Get
            Return "Galtarix"
        End Get
    End Property

    Public ReadOnly Property IntegratorName() As String Implements IOEM_Base.IntegratorName
        Get
            Return "Galtarix"
        End Get
    End Property

    Public ReadOnly Property Icon() As Icon Implements IOEM_Base.Icon
        Get
            Return SystemIcons.Application
        End Get
    End Property

    Public ReadOnly Property MsgBoxTitle() As String Implements IOEM_Base.MsgBoxTitle
        Get
            ' This is the product name, a space and the module name, so the correction module's
            ' title ends in " Correction".
            Return ProductName & " " & ModuleName
        End Get
    End Property

    Public Property License() As Licensing Implements IOEM_Base.License
        Get
            Return m_oLicense
        End Get
        Set(ByVal value As Licensing)
            m_oLicense = value
        End Set
    End Property

    Public ReadOnly Property LicensingViaHASP() As Boolean Implements IOEM_Base.LicensingViaHASP
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property LicensingViaLLCFile() As Boolean Implements IOEM_Base.LicensingViaLLCFile
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property LicensingViaACDongle() As Boolean Implements IOEM_Base.LicensingViaACDongle
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property LogFilePrefix() As String Implements IOEM_Base.LogFilePrefix
        Get
            ' Spaces are removed, so "Document Review" gives "DocumentReview" and "Server Instance
            ' 1" gives "ServerInstance1".
            Return ModuleName.Replace(" ", "")
        End Get
    End Property

    ''' <summary>
    ''' A borderless window with the product, module and version, until HideSplash.
    ''' </summary>
    Public Sub ShowSplash(ByVal sVersion As String) Implements IOEM_Base.ShowSplash
        Dim lblText As New Label
        ' Any earlier splash is closed first, so repeated calls leave only one window open.
        HideSplash()
        m_frmSplash = New Form
        m_frmSplash.FormBorderStyle = FormBorderStyle.None
        m_frmSplash.StartPosition = FormStartPosition.CenterScreen
        m_frmSplash.ShowInTaskbar = False
        m_frmSplash.Size = New Size(400, 120)
        lblText.Dock = DockStyle.Fill
        lblText.TextAlign = ContentAlignment.MiddleCenter
        lblText.Font = New Font(FontFamily.GenericSansSerif, 14)
        ' The text has two lines, the title and then the version exactly as given, without the
        ' word "Version" that the about box adds.
        lblText.Text = MsgBoxTitle & vbCrLf & sVersion
        m_frmSplash.Controls.Add(lblText)
        ' Show is modeless, so the call returns at once and the window stays open until HideSplash
        ' closes it.
        m_frmSplash.Show()
    End Sub

    Public Sub HideSplash() Implements IOEM_Base.HideSplash
        ' When no splash is open this does nothing, which lets ShowSplash call it first.
        If Not m_frmSplash Is Nothing Then
            m_frmSplash.Close()
            m_frmSplash = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The about box of every module: product, module and version; sName for another name than the title.
    ''' </summary>
    Protected Sub ShowAboutBox(ByVal pOwner As Form, ByVal sVersion As String, Optional ByVal sName As String = Nothing)
        ' Only Nothing selects the title; any other given name is used as it is.
        If sName Is Nothing Then sName = MsgBoxTitle
        ' The box shows the name, then "Version " with sVersion, under the caption "About "
        ' followed by the name.
        MessageBox.Show(pOwner, sName & vbCrLf & "Version " & sVersion, "About " & sName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
