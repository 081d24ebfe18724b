' Runs a modal wizard that proposes a new document class, parent class, locator and table model
' from the first table found in an extraction document. Start checks that the document has content
' and a non-empty table, shows its first page in the viewer and fills the controls. It then shows
' the dialog and, on OK, hands the chosen values back through its ByRef arguments. While the
' dialog is open, a timer calls DisplayTable, which alternately outlines the table's rows and
' columns on page 0. The class, class-name and locator handlers keep the locator list and the
' enabled groups in step with the chosen class.
Option Strict Off
Option Explicit On

Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Shared
Imports Galtarix.Locator

Public Class dlgTableCreationWizard
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Looks up every caption and message shown by the dialog, including the "Base Class" entry
    ''' that later comparisons rely on.
    ''' </summary>
    Private m_oResMgr As System.Resources.ResourceManager
    Private m_oProject As Galtarix.Cascade.Project.CscProject
    Private m_oXDoc As Galtarix.Cascade.XDoc.CscXDocument
    ''' <summary>
    ''' Set to False while the locator list is cleared or refilled.
    ''' </summary>
    Private m_bEvalCmbLocChange As Boolean
    ''' <summary>
    ''' When False, cmbClasses_ValueChanged returns at once, so filling the class list in code does
    ''' not reset m_oClass or reload locators.
    ''' </summary>
    Private m_bEvalCmbClsChange As Boolean
    ''' <summary>
    ''' Class whose locators are listed; Nothing means the "Base Class" entry, for which the root
    ''' class's locators are used.
    ''' </summary>
    Private m_oClass As Galtarix.Cascade.Project.CscClass
    ''' <summary>
    ''' Set by the OK button so that the Closing handler validates only an OK close, never Cancel or
    ''' the close box.
    ''' </summary>
    Private m_bOK As Boolean
    ''' <summary>
    ''' Help context identifier passed to ShowHelp from both F1 and the Help button.
    ''' </summary>
    Private Const CONTEXTID As Integer = 57
    ''' <summary>
    ''' Table of the first table field in the document, cached by Start and drawn by DisplayTable.
    ''' </summary>
    Private m_oTable As CscXDocTable
    ''' <summary>
    ''' Toggle for DisplayTable: 0 means the next call draws rows, 1 means it draws columns.
    ''' </summary>
    Private m_Mode As Integer


    Public Sub New()
        m_oResMgr = New Resources.ResourceManager("Galtarix.ProjectBuilder.dlgTableCreationWizard_lng", GetType(dlgTableCreationWizard).Module.Assembly)
        m_bEvalCmbLocChange = True
        m_bEvalCmbClsChange = True
        m_bOK = False
        m_Mode = 0
        InitializeComponent()
    End Sub

    Private Sub dlgTableCreationWizard_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ' Shared by the F1 key handler and the Help button, so both open the same help context.
        ShowHelp(0, CONTEXTID, System.Reflection.Assembly.GetExecutingAssembly, m_IOEM.MsgBoxTitle, "")
    End Sub

    ''' <summary>
    ''' Returns the dialog result; NewClassName, ParentClass, LocatorName and TableModelName are
    ''' written only when the result is OK and are otherwise left as the caller passed them.
    ''' </summary>
    Public Function Start(ByVal owner As System.Windows.Forms.Form, _
                        ByVal oProj As CscProject, _
                        ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument, _
                        ByRef NewClassName As String, _
                        ByRef ParentClass As String, _
                        ByRef LocatorName As String, _
                        ByRef TableModelName As String) As System.Windows.Forms.DialogResult


        Dim oImage As Galtarix.Cascade.Image.CscImage

        m_oProject = oProj
        m_oXDoc = oXDoc

        ' A document with no representations is refused before anything reads its source files or
        ' pages.
        If m_oXDoc.Representations.Count = 0 Then
            MsgBox(m_oResMgr.GetString("NoXDoc"), MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            Return Windows.Forms.DialogResult.Cancel
        End If

        'display First Page in Viewer
        If Me.m_oXDoc.CDoc.SourceFiles.ItemByIndex(0).FileType.ToUpper = "PDF" Then
            ' A PDF source is handed to the viewer as a document and opened at page 0; any other
            ' type falls back to the image of the first page.
            Me.AxMpsViewer1.Document = Me.m_oXDoc.CDoc.SourceFiles.ItemByIndex(0).PDFDocument
            Me.AxMpsViewer1.DisplayPage = 0
        Else
            oImage = New Galtarix.Cascade.Image.CscImage
            oImage = Me.m_oXDoc.CDoc.Pages.ItemByIndex(0).GetImage()
            Me.AxMpsViewer1.Document = oImage
        End If

        Me.AxMpsViewer1.ZoomMode = Galtarix.Memphis.Viewer.MpsZoomMode.mpsFitWidth
        Me.Text = m_oResMgr.GetString("caption")

        'Get XDoc Table
        m_oTable = Me.GetTable()
        ' The wizard needs a table field; without one, or with a table that has no rows, it
        ' cancels without showing the dialog.
        If m_oTable Is Nothing Then
            'Table not Found
            MsgBox(m_oResMgr.GetString("NoTable"), MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            Return Windows.Forms.DialogResult.Cancel
        End If


        If m_oTable.Rows.Count = 0 Then
            MsgBox(m_oResMgr.GetString("NoTable"), MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            Return Windows.Forms.DialogResult.Cancel
        End If

        ' Started before ShowDialog so the row and column outlines begin alternating as soon as
        ' the dialog appears.
        Timer1.Enabled = True

        'Fill Dialog Controls
        Call InitDlgControls()

        'Fill New Class Name Field
        Call InitVendorName()

        'Show the Dialog
        Dim rc As System.Windows.Forms.DialogResult = ShowDialog(owner)
        If rc = System.Windows.Forms.DialogResult.OK Then

            NewClassName = Me.txtNewClassName.Text

            ParentClass = cmbClasses.Text
            ' The "Base Class" pseudo-entry is returned as an empty parent name.
            If ParentClass = m_oResMgr.GetString("Base Class") Then
                ParentClass = ""
            End If

            ' Option 0 reuses an existing locator from the list, and option 1 takes the typed name
            ' of a new one.
            If optLoc.CheckedIndex = 0 Then
                LocatorName = cmbLocators.Text
            Else
                LocatorName = txtNewLocName.Text
            End If

            TableModelName = cmbTableModels.Text
        End If

        Start = rc
    End Function

    Private Sub InitVendorName()
        ' we assume that document type is first base class
        If m_oProject.BaseClasses.Count = 0 Then
            Exit Sub
        End If

        Dim cls As CscClass
        ' Takes the item at 1 of BaseClasses, which the code treats as the document type; its
        ' vendor-name field, if it exists in the document, pre-fills the class name.
        cls = m_oProject.BaseClasses.Item(1)

        ' get name of VendorNameField
        Dim VendorNameField As String
        VendorNameField = GetVendorNameField(cls)

        If Len(VendorNameField) > 0 Then
            If m_oXDoc.Fields.Exists(VendorNameField) Then
                txtNewClassName.Text = m_oXDoc.Fields.ItemByName(VendorNameField).Text
            End If
        End If
    End Sub

    Private Sub InitDlgControls()
        Dim nIdx As Integer
        Dim oCscClass As CscClass


        'fill cmbClasses
        m_bEvalCmbClsChange = False
        Me.cmbClasses.Items.Clear()
        ' Entry 0 is the "Base Class" pseudo-class, so project class nIdx sits at combo index nIdx
        ' + 1; for example, a default class at nIdx 2 is selected as index 3.
        Me.cmbClasses.Items.Add(m_oResMgr.GetString("Base Class"))
        For nIdx = 0 To m_oProject.ClassCount - 1
            oCscClass = m_oProject.ClassByIndex(nIdx)

            Me.cmbClasses.Items.Add(oCscClass.Name)

            If oCscClass.ClassID = m_oProject.DefaultClassId Then
                Me.cmbClasses.SelectedIndex = nIdx + 1
                m_oClass = oCscClass
            End If
        Next


        ' If no class matches DefaultClassId, the selection falls back to "Base Class" and
        ' m_oClass stays unset.
        If Me.cmbClasses.SelectedIndex = -1 Then
            Me.cmbClasses.SelectedIndex = 0
        End If


        'fill cmbTableModels
        Me.cmbTableModels.Items.Clear()

        For nIdx = 0 To Me.m_oProject.TableModels.Count - 1
            ' Only table models that cover every column of the document table are offered.
            If IsFitting(Me.m_oProject.TableModels.Item((nIdx))) Then
                Me.cmbTableModels.Items.Add(Me.m_oProject.TableModels.Item((nIdx)).Name)
            End If
        Next

        'When there are no table models, show label
        If Me.cmbTableModels.Items.Count = 0 Then
            Me.lblNoModel.Visible = True
        Else
            Me.lblNoModel.Visible = False

            'Preselect first model
            Me.cmbTableModels.SelectedIndex = 0
        End If
        

        ' Re-enabled only after the list and its selection are complete, so later user changes
        ' reload the locators.
        m_bEvalCmbClsChange = True

    End Sub

    ''' <summary>
    ''' gets the table of the first table field in xdoc
    ''' </summary>
    ''' <returns></returns>
    Private Function GetTable() As CscXDocTable
        ' Returns the first table-type field whose Table is not Nothing and skips table fields
        ' without one, or returns Nothing if no field qualifies.
        Dim nIdx As Integer

        For nIdx = 0 To m_oXDoc.Fields.Count - 1
            If m_oXDoc.Fields.ItemByIndex(nIdx).FieldType = CscExtractionFieldType.cscExtractionFieldTypeTable Then

                If m_oXDoc.Fields.ItemByIndex(nIdx).Table IsNot Nothing Then
                    Return m_oXDoc.Fields.ItemByIndex(nIdx).Table
                End If

            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' True when each column name of the document table is found in the model, so the model may
    ''' have extra columns; a table with no columns fits every model.
    ''' </summary>
    Private Function IsFitting(ByVal oTableModel As CscTableModel) As Boolean
        Dim nIdx As Integer
        Dim oXDocTable As CscXDocTable

        oXDocTable = Me.GetTable()
        For nIdx = 0 To oXDocTable.Columns.Count - 1

            If (Not Me.ColumnNameExists(oXDocTable.Columns.ItemByIndex(nIdx).Name, oTableModel)) Then
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' checks if a columname is defined in table model
    ''' </summary>
    ''' <param name="ColName"></param>
    ''' <param name="oTableModel"></param>
    ''' <returns></returns>
    Private Function ColumnNameExists(ByVal ColName As String, ByVal oTableModel As CscTableModel) As Boolean
        Dim nIdx As Integer
        Dim nGlobalColumnID As Integer
        Dim oGlobalColumn As CscGlobalColumn

        ' Model columns hold only a GlobalColumnID, so each one is resolved through the project's
        ' global columns and matched on its default display name, which must equal the document
        ' column's name exactly.
        For nIdx = 0 To oTableModel.ModelColumns.Count - 1
            nGlobalColumnID = oTableModel.ModelColumns.ItemByIndex(nIdx).GlobalColumnID
            oGlobalColumn = m_oProject.GlobalColumns.ItemByID(nGlobalColumnID)
            If oGlobalColumn.DisplayNameLocalizations.[Default] = ColName Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub txtNewClassName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewClassName.TextChanged
        'if the new class name exists in the project than we cannot use this name for a new class
        If txtNewClassName.Text.Length = 0 OrElse _
            m_oProject.ClassByName(txtNewClassName.Text) IsNot Nothing Then
            ' An empty name hides the "exists" label but still disables both groups, so no parent
            ' or locator can be chosen until a name is typed.
            If txtNewClassName.Text.Length = 0 Then
                Me.lblClassExists.Visible = False
            Else
                Me.lblClassExists.Visible = True
            End If

            Me.grpParentClass.Enabled = False
            Me.grpLocators.Enabled = False

            Call ClearLocatorList()
        Else
            Me.lblClassExists.Visible = False

            ' Invoice projects keep the parent-class group disabled, so the preselected class
            ' remains the parent.
            If Not m_oProject.IsInvoiceProject Then
                Me.grpParentClass.Enabled = True
            End If

            ' Locators are listed only once a class entry is chosen, because the list depends on
            ' m_oClass.
            If cmbClasses.Text IsNot Nothing AndAlso cmbClasses.Text.Length > 0 Then
                Me.grpLocators.Enabled = True
                Call FillLocatorList()
            End If
        End If
    End Sub

    Private Sub ClearLocatorList()
        m_bEvalCmbLocChange = False
        cmbLocators.Items.Clear()
        m_bEvalCmbLocChange = True
    End Sub

    Private Sub cmbClasses_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClasses.ValueChanged
        If Not m_bEvalCmbClsChange Then
            Return
        End If

        Dim sClass As String
        sClass = cmbClasses.Text

        ' Matching the localized "Base Class" text selects the root class's locators in
        ' FillLocatorList.
        If sClass = m_oResMgr.GetString("Base Class") Then
            m_oClass = Nothing
        Else
            m_oClass = m_oProject.ClassByName(cmbClasses.Text)

        End If

        'load locator list
        m_bEvalCmbLocChange = False
        Call FillLocatorList()

        m_bEvalCmbLocChange = True


        'check locatorGroup and fill
        grpLocators.Enabled = True
    End Sub

    Private Sub FillLocatorList()
        Dim nIdx As Integer
        Dim ValueListItem As Infragistics.Win.ValueListItem
        cmbLocators.Items.Clear()
        ' With no class chosen, the root class's locators are listed. Each item uses image 0 for a
        ' locator whose method is named "Tables" and image 1 for any other.
        If m_oClass Is Nothing Then
            For nIdx = 0 To m_oProject.RootClass.Locators.Count - 1
                ValueListItem = New Infragistics.Win.ValueListItem
                ValueListItem.DisplayText = m_oProject.RootClass.Locators.Item((nIdx)).Name
                ValueListItem.DataValue = m_oProject.RootClass.Locators.Item((nIdx)).Name
                If (IsTableLocator(m_oProject.RootClass.Locators.Item((nIdx)))) Then
                    ValueListItem.Appearance.Image = ImageList1.Images(0)
                Else
                    ValueListItem.Appearance.Image = ImageList1.Images(1)
                End If
                cmbLocators.Items.Add(ValueListItem)
                ' The selection moves with each table locator found, so the last table locator in
                ' the list ends up selected.
                If (IsTableLocator(m_oProject.RootClass.Locators.Item((nIdx)))) Then cmbLocators.SelectedIndex = nIdx
            Next
        Else
            For nIdx = 0 To m_oClass.Locators.Count - 1
                ValueListItem = New Infragistics.Win.ValueListItem
                ValueListItem.DisplayText = m_oClass.Locators.Item((nIdx)).Name
                ValueListItem.DataValue = m_oClass.Locators.Item((nIdx)).Name
                If (IsTableLocator(m_oClass.Locators.Item((nIdx)))) Then
                    ValueListItem.Appearance.Image = ImageList1.Images(0)
                Else
                    ValueListItem.Appearance.Image = ImageList1.Images(1)
                End If
                cmbLocators.Items.Add(ValueListItem)
                If (IsTableLocator(m_oClass.Locators.Item((nIdx)))) Then cmbLocators.SelectedIndex = nIdx
            Next
        End If

        'select "add locator" if locator list is empty
        If cmbLocators.Items.Count = 0 Then
            ' Setting -1 first ensures the switch to 1 counts as a change, so optLoc_ValueChanged
            ' enables the new-name box even if option 1 was already checked.
            optLoc.CheckedIndex = -1
            optLoc.CheckedIndex = 1
        End If
    End Sub

    ''' <summary>
    ''' A locator without a LocatorMethod is never treated as a table locator.
    ''' </summary>
    Private Function IsTableLocator(ByVal oLoc As CscLocatorDef) As Boolean

        If oLoc.LocatorMethod IsNot Nothing Then
            If oLoc.LocatorMethod.Name = "Tables" Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Enables exactly one of the two inputs, matching the locator source that Start and the
    ''' Closing check read.
    ''' </summary>
    Private Sub optLoc_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optLoc.ValueChanged
        If optLoc.CheckedIndex = 0 Then
            cmbLocators.Enabled = True
            txtNewLocName.Enabled = False
        End If

        If optLoc.CheckedIndex = 1 Then
            cmbLocators.Enabled = False
            txtNewLocName.Enabled = True
        End If
    End Sub

    Private Sub txtNewLocName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewLocName.TextChanged
        ' The "exists" label is updated only for non-empty text, against the locators of the
        ' chosen class or of the root class.
        If Len(txtNewLocName.Text) > 0 Then
            If m_oClass Is Nothing Then
                Me.lblLocatorExists.Visible = m_oProject.RootClass.Locators.ItemExists(Me.txtNewLocName.Text)
            Else
                Me.lblLocatorExists.Visible = m_oClass.Locators.ItemExists(Me.txtNewLocName.Text)
            End If
        End If
    End Sub

    Private Sub dlgTableCreationWizard_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Not m_bOK Then
            Return
        End If

        ' Repeats the class-name rule from the TextChanged handler, because OK can be pressed
        ' while the name is empty or already used.
        If txtNewClassName.Text.Length = 0 OrElse _
            m_oProject.ClassByName(txtNewClassName.Text) IsNot Nothing Then
            MsgBox(m_oResMgr.GetString("InvalidClassName"), MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)

            m_bOK = False
            e.Cancel = True
            Return
        End If

        ' AndAlso binds tighter than OrElse, so this is (existing chosen and none selected) or
        ' (new chosen and no name typed).
        If optLoc.CheckedIndex = 0 AndAlso cmbLocators.Text = "" _
            OrElse optLoc.CheckedIndex = 1 AndAlso txtNewLocName.Text = "" Then

            MsgBox(m_oResMgr.GetString("noloc"), MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)

            ' Clearing m_bOK and cancelling the close keeps the dialog open so the user can
            ' correct the input and press OK again.
            m_bOK = False
            e.Cancel = True
            Return
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_bOK = True
    End Sub

    ''' <summary>
    ''' Display Table
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DisplayTable()
        Dim nIdx As Integer
        Dim oZone As Galtarix.Memphis.Viewer.MpsSelectionZone
        ' Each call clears the previous zones, so only rows or only columns are ever shown.
        Me.AxMpsViewer1.Zones.Clear()

        If m_Mode = 0 Then

            m_Mode = 1

            ' Row geometry is read at index 0, and rows whose StartPage is not 0 are skipped
            ' because only the first page is displayed.
            For nIdx = 0 To Me.m_oTable.Rows.Count - 1

                'show only table rows on first page
                If Me.m_oTable.Rows.ItemByIndex(nIdx).StartPage = 0 Then

                    oZone = Me.AxMpsViewer1.Zones.Append( _
                                  Me.m_oTable.Rows.ItemByIndex(nIdx).Left(0), _
                                  Me.m_oTable.Rows.ItemByIndex(nIdx).Top(0), _
                                  Me.m_oTable.Rows.ItemByIndex(nIdx).Width(0), _
                                  Me.m_oTable.Rows.ItemByIndex(nIdx).Height(0), "")

                    'format zone 
                    oZone.BackgroundColor = Convert.ToUInt32(RGB(143, 196, 226))
                    ' Rows and columns share one fill colour with no border and transparency on,
                    ' so the page stays readable beneath the zones.
                    oZone.BorderVisible = False
                    oZone.Transparent = True
                End If

            Next

        Else
            m_Mode = 0
            ' Column zones are drawn from index 0 geometry without a page check.
            For nIdx = 0 To Me.m_oTable.Columns.Count - 1
                oZone = Me.AxMpsViewer1.Zones.Append( _
                    Me.m_oTable.Columns.ItemByIndex(nIdx).Left(0), _
                    Me.m_oTable.Columns.ItemByIndex(nIdx).Top(0), _
                    Me.m_oTable.Columns.ItemByIndex(nIdx).Width(0), _
                    Me.m_oTable.Columns.ItemByIndex(nIdx).Height(0), "")
                oZone.BackgroundColor = Convert.ToUInt32(RGB(143, 196, 226))
                oZone.BorderVisible = False
                oZone.Transparent = True
            Next
        End If


    End Sub

    Private Sub dlgTableCreationWizard_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The fit-width zoom is reapplied on each resize while the form is visible, so the page
        ' keeps filling the viewer's width.
        If Me.Visible Then
            Me.AxMpsViewer1.ZoomMode = Galtarix.Memphis.Viewer.MpsZoomMode.mpsFitWidth
        End If
    End Sub

    Private Sub dlgTableCreationWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Localizes the two locator options: index 0 is the existing locator and index 1 is the
        ' new one.
        Me.optLoc.Items.Item((0)).DisplayText = m_oResMgr.GetString("inherited")
        Me.optLoc.Items.Item((1)).DisplayText = m_oResMgr.GetString("new")
    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Each tick switches between the row outlines and the column outlines.
        Me.DisplayTable()

    End Sub

    Private Sub AxMpsViewer1_ZoneAdded(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneAddedEvent) Handles AxMpsViewer1.ZoneAdded

    End Sub

    Private Sub AxMpsViewer1_MouseDownEvent(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_MouseDownEvent) Handles AxMpsViewer1.MouseDownEvent
        ' A click in the viewer stops the alternation and toggles the view once, leaving it on
        ' whichever outline comes next.
        Me.Timer1.Enabled = False

        Me.DisplayTable()
    End Sub
End Class
