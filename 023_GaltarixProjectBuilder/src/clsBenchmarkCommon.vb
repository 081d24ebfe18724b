' Manages the folder of benchmark XML files given to the constructor. It fills Infragistics combo
' boxes with those files, newest first, behind a blank entry, and keeps two combos from offering
' the same benchmark. It finds and changes the master benchmark by editing the IsMaster attribute
' on each file's Benchmark root, and counts and deletes files along with their matching .jpg
' screenshots. Rebuilding a combo raises its events, so m_reloadComboInProgress is set while items
' are replaced and exposed through ReloadComboInProgress for handlers to check.
Imports System.Resources
Imports System.Io
Imports System.Xml

Public Class clsBenchmarkCommon

#Region "Enumeration"
    ''' <summary>
    ''' SUCCESS and FAIL equal the Integer values of True (-1) and False (0), so DeleteBenchmark can
    ''' convert its Boolean result straight into one of them; ABORT marks a declined confirmation.
    ''' </summary>
    Public Enum RET_VAL
        [SUCCESS] = -1
        [FAIL] = 0
        [ABORT] = 2
    End Enum

    Public Enum BenchmarkType As Short
        Classification = 0
        ExtractionOnlySelectedClass
        ExtractionClassAndSubclasses
        ExtractionAllClasses
    End Enum

#End Region

#Region "Constructor"

    ''' <summary>
    ''' The folder isn't checked here; each method that reads it tests for its existence first.
    ''' </summary>
    Sub New(ByVal path As String)
        m_path = path
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property ReloadComboInProgress() As Boolean
        Get
            Return m_reloadComboInProgress
        End Get
    End Property

    ''' <summary>Loads the benchmarks combobox</summary>
    Public Sub LoadBenchmarksCombo(ByVal cbo As Infragistics.Win.UltraWinEditors.UltraComboEditor)
        Dim arrBmkValueItems() As Infragistics.Win.ValueListItem = Nothing

        arrBmkValueItems = GetBenchmarksValueItems(m_path)

        cbo.Items.Clear()
        ' When the folder is missing the combo is left empty; otherwise a blank entry sits at
        ' index 0 ahead of the files, which is why RemoveSelItemsFromCombos treats only indexes
        ' above 0 as real choices.
        If arrBmkValueItems IsNot Nothing Then
            cbo.Items.Add("")
            cbo.Items.AddRange(arrBmkValueItems)
        End If
    End Sub

    ''' <summary>Reloads the benchmarks combobox</summary>
    Public Sub ReloadCombo(ByVal cbo As Infragistics.Win.UltraWinEditors.UltraComboEditor)
        '_reloadComboInProgress = True because the ReloadCombo method is called both from
        'the Combo_KeyDown and Combo_KeyUp events and the Delete function might get confused.
        m_reloadComboInProgress = True
        ' The selection is remembered by its data value, the file's full path, because the reload
        ' recreates the item objects.
        Dim selVal As String = String.Empty
        If cbo.SelectedItem IsNot Nothing Then selVal = cbo.SelectedItem.DataValue.ToString

        LoadBenchmarksCombo(cbo)
        ' Restores the earlier choice by path; a path that is no longer listed finds no item.
        cbo.SelectedItem = cbo.Items.ValueList.FindByDataValue(selVal)

        m_reloadComboInProgress = False
    End Sub

    ''' <summary>Removes a value item from a combobox</summary>      
    Public Sub RemoveComboValueItem(ByVal cbo As Infragistics.Win.UltraWinEditors.UltraComboEditor, ByVal dataToRemove As String)
        'Reload the combo to update the items bold values, but make sure the processes aren't being executed recursively first
        ReloadCombo(cbo)

        ' ReloadCombo clears the flag when it finishes, so it is raised again around the removal
        ' itself.
        m_reloadComboInProgress = True

        'Remove only the selected combobox item from the list
        cbo.Items.Remove(cbo.Items.ValueList.FindByDataValue(dataToRemove))

        m_reloadComboInProgress = False
    End Sub

    ''' <summary>Removes the selected items from the comboboxes</summary>
    Public Sub RemoveSelItemsFromCombos(ByVal cbo1 As Infragistics.Win.UltraWinEditors.UltraComboEditor, _
                                            ByVal cbo2 As Infragistics.Win.UltraWinEditors.UltraComboEditor)
        ' A benchmark chosen in one combo is removed from the other, so the two can't point to the
        ' same file; index 0 is the blank entry and is ignored.
        If cbo1.SelectedIndex > 0 Then
            If cbo2.Items.Contains(cbo2.Items.ValueList.FindByDataValue(cbo1.SelectedItem.DataValue.ToString)) Then
                RemoveComboValueItem(cbo2, cbo1.SelectedItem.DataValue.ToString)
            End If
        End If
        If cbo2.SelectedIndex > 0 Then
            If cbo1.Items.Contains(cbo1.Items.ValueList.FindByDataValue(cbo2.SelectedItem.DataValue.ToString)) Then
                RemoveComboValueItem(cbo1, cbo2.SelectedItem.DataValue.ToString)
            End If
        End If
    End Sub

    ''' <summary>Sets the font of the master item in the selected combo</summary>
    Public Sub SetMasterComboItemFont(ByVal cbo As Infragistics.Win.UltraWinEditors.UltraComboEditor, _
                                          ByVal isBold As Infragistics.Win.DefaultableBoolean)
        Dim vliMaster As Infragistics.Win.ValueListItem = GetMasterBenchmarkValueItem(cbo)

        ' Nothing happens when no master exists or this combo doesn't list it.
        If vliMaster IsNot Nothing Then vliMaster.Appearance.FontData.Bold = isBold
    End Sub


    ''' <summary>Returns the current list of available benchmarks in the project shared folder</summary>
    Public Function GetBenchmarksValueItems(ByVal benchmarksPath As String) As Infragistics.Win.ValueListItem()
        Dim vliRet() As Infragistics.Win.ValueListItem
        Dim oDirInfo As IO.DirectoryInfo = New IO.DirectoryInfo(benchmarksPath)

        If Not oDirInfo.Exists Then Return Nothing

        Dim arrBenchmarkFiles() As IO.FileInfo = oDirInfo.GetFiles("*.xml", SearchOption.TopDirectoryOnly)
        ' Only top-level .xml files count; SortFiles puts the newest creation time first.
        Array.Sort(arrBenchmarkFiles, New clsBenchmarkCommon.SortFiles)

        ' An empty folder gives a zero-length array rather than Nothing, so the combo then holds
        ' just the blank entry.
        ReDim vliRet(arrBenchmarkFiles.Length - 1)
        For cont As Integer = 0 To arrBenchmarkFiles.Length - 1
            'Value of the comboItem = File fullname; ItemDisplayText = File name without extension
            vliRet.SetValue(New Infragistics.Win.ValueListItem(arrBenchmarkFiles(cont).FullName, _
                System.IO.Path.GetFileNameWithoutExtension(arrBenchmarkFiles(cont).Name)), cont)
        Next

        Return vliRet
    End Function

    ''' <summary>Returns the Master Benchmark value item (Value of the comboItem = File fullname; ItemDisplayText = File name without extension)</summary>
    Public Function GetMasterBenchmarkValueItem(ByVal cbo As Infragistics.Win.UltraWinEditors.UltraComboEditor) As Infragistics.Win.ValueListItem
        Dim oMasterFileInfo As IO.FileInfo = GetMasterBenchmarkFileInfo()

        If oMasterFileInfo IsNot Nothing Then
            Return cbo.Items.ValueList.FindByDataValue(oMasterFileInfo.FullName)
        End If

        Return Nothing
    End Function

    ''' <summary>Returns the Master Benchmark file info</summary>
    Public Function GetMasterBenchmarkFileInfo() As IO.FileInfo
        Dim oDirInfo As IO.DirectoryInfo = New IO.DirectoryInfo(m_path)
        If oDirInfo.Exists Then
            Dim arrBenchmarkFiles() As IO.FileInfo = oDirInfo.GetFiles("*.xml", SearchOption.TopDirectoryOnly)
            ' Returns the first file in directory order whose root carries IsMaster true. A file
            ' that fails to load or parse, or lacks the attribute, raises an exception that the
            ' empty Catch swallows, so that file is skipped.
            For Each oFileInfo As IO.FileInfo In arrBenchmarkFiles
                Try
                    Dim oXmlDoc As XmlDocument = New XmlDocument
                    ' No external resources are resolved while loading, so DTDs and external
                    ' entities are not fetched.
                    oXmlDoc.XmlResolver = Nothing
                    oXmlDoc.Load(oFileInfo.FullName)
                    If oXmlDoc IsNot Nothing Then
                        ' Matches only a root element named Benchmark, the name
                        ' clsBenchmarkClassification's serializer writes.
                        Dim oSelNode As XmlNode = oXmlDoc.SelectSingleNode("Benchmark")
                        If oSelNode IsNot Nothing Then
                            If CBool(oSelNode.Attributes("IsMaster").Value) Then
                                Return oFileInfo
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
        End If

        Return Nothing
    End Function

    ''' <summary>Unmark old master benchmark and set the new one</summary>
    Public Function SetNewMasterBenchmark(ByVal isChecked As Boolean, ByVal newMasterPath As String) As Boolean
        ' Exit Function returns the default, False, when the folder is missing.
        If System.IO.Directory.Exists(m_path) = False Then
            Exit Function
        End If

        Dim oMasterFileInfo As IO.FileInfo = Nothing
        ' If the box is checked and a master already exists, the user is asked: Yes writes false
        ' to the old master, No forces isChecked to False. The new file then receives the
        ' resulting value, which is also returned; unchecking just writes false.
        If isChecked Then
            oMasterFileInfo = GetMasterBenchmarkFileInfo()
            If oMasterFileInfo IsNot Nothing Then
                'ask if change the master benchmark
                Dim DlgButtonClicked As DialogResult
                DlgButtonClicked = MessageBox.Show(m_oResMgr.GetString("Message_MasterExists"), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo)
                If DlgButtonClicked = System.Windows.Forms.DialogResult.Yes Then
                    ' Lower-case true and false are the forms XmlSerializer accepts for a Boolean
                    ' when the file is read back, unlike the capitalized ToString output.
                    SetMasterAttribute(oMasterFileInfo.FullName, Boolean.FalseString.ToLower)
                ElseIf DlgButtonClicked = System.Windows.Forms.DialogResult.No Then
                    isChecked = False
                End If
            End If
        End If
        ' If the old and new master are the same file, the Yes branch first clears it and this
        ' line sets it back to true.
        SetMasterAttribute(newMasterPath, isChecked.ToString.ToLower)

        Return isChecked
    End Function

    ''' <summary>Set the ISMaster attribute in the benchmark file</summary>
    Public Sub SetMasterAttribute(ByVal filePath As String, ByVal isMaster As String)
        Dim oXmlDoc As XmlDocument = New XmlDocument
        oXmlDoc.XmlResolver = Nothing
        ' Throws if the file is missing or isn't valid XML, or if the root lacks an IsMaster
        ' attribute; the whole document is written back afterwards.
        oXmlDoc.Load(filePath)

        Dim oSelNode As XmlNode = oXmlDoc.SelectSingleNode("Benchmark")
        If oSelNode IsNot Nothing Then
            oSelNode.Attributes("IsMaster").Value = isMaster
        End If

        oXmlDoc.Save(filePath)

    End Sub

    ''' <summary>Returns how many benchmarks are present in the project shared folder</summary>
    Public Function BenchmarksCount() As Integer
        Dim iRet As Integer = 0
        Dim oDirInfo As IO.DirectoryInfo = New IO.DirectoryInfo(m_path)
        If oDirInfo.Exists Then
            ' Counts every top-level .xml file without checking its content.
            Dim arrBenchmarkFiles() As IO.FileInfo = oDirInfo.GetFiles("*.xml", SearchOption.TopDirectoryOnly)
            iRet = arrBenchmarkFiles.Length
        End If

        Return iRet
    End Function

    ''' <summary>Deletes a benchmark file</summary>
    Public Function DeleteBenchmark(ByVal cbo As Infragistics.Win.UltraWinEditors.UltraComboEditor) As Integer
        Dim bDeleted As Boolean = False

        ' Returns RET_VAL.ABORT (2) when the user declines; otherwise -1 if the XML file was
        ' removed and 0 if not.
        If MessageBox.Show(m_oResMgr.GetString("Message_ConfirmDeleteBenchmark"), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then

            Try
                ' With no selected item, or if deletion throws, the exception is swallowed and the
                ' error message below is shown.
                bDeleted = DeleteFile(cbo.SelectedItem.DataValue.ToString)
            Catch ex As Exception
            End Try

            If Not bDeleted Then
                MessageBox.Show(m_oResMgr.GetString("Message_ErrorDeletingBenchmark"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            Return CType(bDeleted, Integer)
        Else
            Return RET_VAL.ABORT
        End If
    End Function

    ''' <summary>Deletes a file and its screenshot</summary>
    Public Function DeleteFile(ByVal filePath As String) As Boolean
        ' The result reflects only the XML file; the screenshot is removed separately, even when
        ' the XML file didn't exist.
        Dim bDeleted As Boolean = False
        If File.Exists(filePath) Then
            'delete the XML file
            File.Delete(filePath)
            bDeleted = True
        End If

        'delete the screenshot too
        Dim fileDeleteScreenShot As String = Path.Combine(m_path, IO.Path.GetFileNameWithoutExtension(filePath) + ".jpg")
        If File.Exists(fileDeleteScreenShot) Then
            File.Delete(fileDeleteScreenShot)
        End If

        Return bDeleted

    End Function

#End Region

#Region "IComparer"

    ''' <summary>
    ''' Sorts a list of benchmark files based on creation datetime.
    ''' </summary>  
    Public Class SortFiles
        Implements IComparer

        ''' <summary>
        ''' Comparing second against first sorts in descending order, newest creation time first;
        ''' each argument must be a FileInfo.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim first As IO.FileInfo = x, second As IO.FileInfo = y
            Return second.CreationTime.CompareTo(first.CreationTime)
        End Function
    End Class
    ''' <summary>Sorts a list of CscClass objects based on the class name.</summary>  
    Public Class SortCscClassesAlphabetically
        Implements IComparer

        ''' <summary>
        ''' Sorts ascending by name using String.CompareTo, which compares by the current culture;
        ''' both arguments must be CscClass objects.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim first As Cascade.Project.CscClass = x, second As Cascade.Project.CscClass = y
            Return first.Name.CompareTo(second.Name)
        End Function
    End Class

#End Region

#Region "Member variables"
    Private m_path As String = String.Empty
    ''' <summary>
    ''' Raised by ReloadCombo and RemoveComboValueItem while they rebuild items; read through
    ''' ReloadComboInProgress.
    ''' </summary>
    Private m_reloadComboInProgress As Boolean = False
    Private m_oResMgr As ResourceManager = New ResourceManager("Galtarix.ProjectBuilder.clsBenchmarkCommon_lng", GetType(clsBenchmarkCommon).Module.Assembly)
#End Region
End Class
