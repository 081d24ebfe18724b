' Names, dates and saves a classification or extraction benchmark as an XML file in a benchmarks
' folder. A caller uses one Start overload, which stores its inputs, fills default values through
' SetForm and shows the form modally. Saving happens while the form closes with an OK result.
' SaveBenchmark checks the name, the target file and the master choice, then writes the file. Its
' return value cancels the close when input is rejected or writing fails, so the user can correct
' it. When the new file becomes master, the earlier master is unflagged only after the new one has
' been written.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Stat
Imports Galtarix.Shared
Imports System.IO

Public Class dlgSaveBenchmark
    ''' <summary>
    ''' Context id passed to ShowHelp by both the F1 key and the Help button.
    ''' </summary>
    Private Const nCONTEXTID As Int32 = 97  '<-- should be unique for the form
    Private m_oResMgr As Resources.ResourceManager = New Resources.ResourceManager("Galtarix.ProjectBuilder.dlgSaveBenchmark_lng", GetType(dlgSaveBenchmark).Module.Assembly)
    Private m_classificationBenchmark As clsBenchmarkClassification = Nothing
    Private m_oResultMatrix As AxCscErrorMatrix = Nothing
    Private m_extractionBenchmark As clsBenchmarkExtraction = Nothing
    Private m_oProject As CscProject = Nothing
    Private m_oRootDoc As CscDocNode = Nothing
    Private m_path As String = String.Empty
    Private m_fileName As String = String.Empty
    ''' <summary>
    ''' Selects which benchmark object SaveBenchmark uses; the benchmark field for the other kind
    ''' stays Nothing.
    ''' </summary>
    Private m_benchType As clsBenchmarkCommon.BenchmarkType = clsBenchmarkCommon.BenchmarkType.Classification
    ''' <summary>
    ''' Full path of the current master benchmark to unflag; ValidateBenchmarkMaster sets it when
    ''' the user answers Yes, and SaveBenchmark consumes and clears it after the new file is
    ''' written.
    ''' </summary>
    Private m_oldMasterPath As String = String.Empty

    Public ReadOnly Property FileName() As String
        Get
            Return m_fileName
        End Get
    End Property

    ''' <summary>
    ''' Classification entry: builds the benchmark from the result matrix, which is also kept for
    ''' the JPEG snapshot saved next to the XML.
    ''' </summary>
    Public Function Start(ByVal oProj As CscProject, ByVal oRootDoc As CscDocNode, ByVal sBenchmarksPath As String, ByVal eBenchType As clsBenchmarkCommon.BenchmarkType, ByVal oResultMatrix As AxCscErrorMatrix) As System.Windows.Forms.DialogResult
        m_classificationBenchmark = New clsBenchmarkClassification(oResultMatrix)
        m_oResultMatrix = oResultMatrix
        m_oProject = oProj
        m_oRootDoc = oRootDoc
        m_path = sBenchmarksPath
        m_benchType = eBenchType
        SetForm()
        Return Me.ShowDialog
    End Function

    ''' <summary>
    ''' Extraction entry: the caller supplies a ready benchmark object, so project, root node and
    ''' matrix stay Nothing here.
    ''' </summary>
    Public Function Start(ByVal oExtBenchmarkClass As clsBenchmarkExtraction, _
                          ByVal sBenchmarksPath As String, _
                          ByVal eBenchType As clsBenchmarkCommon.BenchmarkType, _
                          ByVal sClassName As String) As System.Windows.Forms.DialogResult
        m_extractionBenchmark = oExtBenchmarkClass
        m_path = sBenchmarksPath
        m_benchType = eBenchType
        SetForm()
        Return Me.ShowDialog
    End Function

    Private Sub SetForm()
        Dim date_time As Date = Date.Now
        ' Date parts are not zero-padded, so minute 5 yields "_5" rather than "_05".
        txtBenchName.Text = "BM_" & date_time.Year & "_" & date_time.Month & "_" & date_time.Day & "_" & date_time.Hour & "_" & date_time.Minute & "_" & date_time.Second
        txtDate.Text = date_time.ToString("yyyy-MM-dd HH:mm:ss")
        txtComment.Text = String.Empty
        chkIsMaster.Checked = False
        ' Caps the name so that the folder path plus the name stays within 254 characters; a
        ' 40-character path leaves 214 characters for the name.
        txtBenchName.MaxLength = 254 - m_path.Length
    End Sub


    ''' <summary>
    ''' Returns True to keep the dialog open after rejected input or a failure, and False to let it
    ''' close; FormClosing uses the result as e.Cancel.
    ''' </summary>
    Private Function SaveBenchmark() As Boolean
        Try
            ' Set before ValidateForm because its existence check combines this name with the
            ' folder; an all-blank name gives just ".xml" here.
            m_fileName = txtBenchName.Text.TrimStart.TrimEnd + ".xml"
            If ValidateForm() Then
                ' The folder may not exist on a first save; ValidateBenchmarkMaster treats a
                ' missing folder as having no master.
                If Not IO.Directory.Exists(m_path) Then
                    FileFunctions.RecursiveCreatePath(m_path)
                End If
                Select Case m_benchType
                    Case clsBenchmarkCommon.BenchmarkType.Classification
                        m_classificationBenchmark.SetProjectLevelCustomValues(m_fileName, txtComment.Text, chkIsMaster.Checked, txtDate.Text)
                        m_classificationBenchmark.SetClassLevelValues(m_oProject, m_oRootDoc)
                        m_classificationBenchmark.SaveXML(IO.Path.Combine(m_path, m_fileName))
                        ' The picture of the result matrix that the benchmark comparison shows.
                        Using oImage As New Bitmap(m_oResultMatrix.Width, m_oResultMatrix.Height)
                            m_oResultMatrix.DrawToBitmap(oImage, New Rectangle(Point.Empty, oImage.Size))
                            ' ChangeExtension keeps the base name, so BM_x.xml gets its image as
                            ' BM_x.jpg beside it.
                            oImage.Save(IO.Path.Combine(m_path, IO.Path.ChangeExtension(m_fileName, ".jpg")), Imaging.ImageFormat.Jpeg)
                        End Using
                    Case clsBenchmarkCommon.BenchmarkType.ExtractionOnlySelectedClass, _
                         clsBenchmarkCommon.BenchmarkType.ExtractionClassAndSubclasses, _
                         clsBenchmarkCommon.BenchmarkType.ExtractionAllClasses
                        m_extractionBenchmark.SetBenchmarkCustomValues(m_fileName, txtComment.Text, chkIsMaster.Checked, txtDate.Text)
                        m_extractionBenchmark.SaveXML(IO.Path.Combine(m_path, m_fileName))
                End Select
                ' Runs only after the write, so a failed save above, which jumps to Catch, leaves
                ' the old master flagged.
                If m_oldMasterPath.Length > 0 Then
                    Dim oCommon As New clsBenchmarkCommon(m_path)
                    ' Writes the lowercase text "false" as the old file's master value.
                    oCommon.SetMasterAttribute(m_oldMasterPath, Boolean.FalseString.ToLower)
                    m_oldMasterPath = String.Empty
                End If
            Else
                ' Invalid input: True cancels the close so the user can edit the fields.
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(m_oResMgr.GetString("ErrorSavingBenchmark"), ex.Message), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True
        End Try
        Return False
    End Function


    Private Function ValidateForm() As Boolean
        Dim blnRetVal As Boolean = True
        If txtBenchName.Text.Trim.Length = 0 Then
            MsgBox(m_oResMgr.GetString("InvalidName"), MsgBoxStyle.Critical, m_IOEM.MsgBoxTitle)
            blnRetVal = False
            txtBenchName.Focus()
            ' Return Nothing in a Boolean function yields False, so both early exits report the
            ' form as invalid without asking about the master.
            Return Nothing
        End If

        If File.Exists(IO.Path.Combine(m_path, m_fileName)) Then
            MessageBox.Show(m_oResMgr.GetString("Exists"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            blnRetVal = False
            txtBenchName.Focus()
            txtBenchName.SelectAll()
            Return Nothing
        End If

        ' Can set blnRetVal to False through ByRef when the user cancels the master prompt.
        ValidateBenchmarkMaster(blnRetVal)

        ValidateForm = blnRetVal
    End Function

    Private Sub ValidateBenchmarkMaster(ByRef isValidForm As Boolean)
        ' Cleared first so that an answer from an earlier, rejected OK attempt is not reused.
        m_oldMasterPath = String.Empty
        If Not IO.Directory.Exists(m_path) Then
            Return
        End If
        Dim oCommon As New clsBenchmarkCommon(m_path)
        Dim masterFileInfo As FileInfo = oCommon.GetMasterBenchmarkFileInfo()
        If chkIsMaster.Checked AndAlso Not masterFileInfo Is Nothing Then
            Dim msgReponse As DialogResult = MessageBox.Show(m_oResMgr.GetString("IsMaster"), _
                                                   m_IOEM.MsgBoxTitle, _
                                                   MessageBoxButtons.YesNoCancel)
            If msgReponse = DialogResult.Yes Then
                ' The old master loses its flag after the new file is written.
                m_oldMasterPath = masterFileInfo.FullName
            ElseIf msgReponse = DialogResult.No Then
                ' No keeps the old master and saves the new file as a non-master.
                chkIsMaster.Checked = False
            ElseIf msgReponse = DialogResult.Cancel Then
                ' Cancel rejects the form, and the dialog stays open.
                isValidForm = False
            End If
        End If

    End Sub

    Private Sub ValidateBenchmarkName()
        Dim strTmp As String = ""

        ' Checked on every text change; strTmp receives the text that replaces the box contents.
        If ContainsChar(txtBenchName.Text, NoCharsForFilename, strTmp) Then
            Try
                ' Steps the caret back one place to account for the removed character; the
                ' position is then clamped to the new length.
                Dim nPosition As Integer = txtBenchName.SelectionStart - 1
                ' Assigning Text raises TextChanged again, which re-enters this method with the
                ' new text.
                txtBenchName.Text = strTmp ' this sets cursor position to 0
                If nPosition > txtBenchName.TextLength Then   ' set cursor to end or previous position as necessary
                    nPosition = txtBenchName.TextLength
                End If
                txtBenchName.SelectionStart = nPosition
            Catch ex As Exception
            End Try
            MessageBox.Show(String.Format(m_oResMgr.GetString("Msg_Info_CharsNotAllowed"), GetNotChars(NoCharsForFilename)), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub InternalShowHelp()
        Galtarix.Shared.ShowHelp(0, nCONTEXTID, System.Reflection.Assembly.GetExecutingAssembly(), m_IOEM.MsgBoxTitle, "")
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Call InternalShowHelp()
    End Sub

    Private Sub dlgSaveBenchmark_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then InternalShowHelp()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without an OK result, so FormClosing skips the save.
        Me.Close()
    End Sub

    Private Sub dlgSaveBenchmark_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Me.DialogResult = DialogResult.OK Then
            ' Saving here lets a True result cancel the close and keep the values the user
            ' entered.
            e.Cancel = SaveBenchmark()
        End If
    End Sub

    Private Sub txtBenchName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBenchName.TextChanged
        ' Removes forbidden file name characters as they are typed, before the name is used in any
        ' path.
        ValidateBenchmarkName()
    End Sub

End Class
