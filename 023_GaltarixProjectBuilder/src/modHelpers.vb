' Shared helpers for an OCR-driven project builder. OCRXdoc clears a document's representations,
' marks every page for OCR, runs the module-level page recognizer, saves the document, and writes
' the text of the first new representation to a .txt file next to it. The recognizer's event
' handlers rely on state that OCRXdoc sets before recognition starts: the document in progress,
' used to unload page images and to pass rotation requests to the main form, and the recognition
' profile collection, used to look up profiles by ID. This state sits in module fields, so every
' call shares it. The rest are small string, version, class-tree and screen utilities.
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.FR
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Image
Imports System.IO
Imports System.Text


Module modHelpers
    Public Enum eAction
        ActionClassify = 1
        ActionTrain = 2
        ActionClassifyXDocs = 3
        ActionOCRFolder = 5
        ActionOCRFolderOverwrite = 6
        ActionCopyLearnSet = 7
        ActionTrainExtraction = 8
        ActionClassifySelection = 9
        ActionExtractSelection = 10
        ActionProcessSelection = 12
        ActionExtractFolderRecursive = 14
        ActionClassifySelectedDocNodes = 15
        ActionExtractSelectedDocNodes = 16
        ActionProcessSelectedDocNodes = 17
    End Enum
    ''' <summary>
    ''' Characters rejected in file names. NoCharsForDir leaves out backslash and colon, so a full
    ''' path with a drive letter and separators passes that check.
    ''' </summary>
    Public NoCharsForFilename() As Char = {"\"c, "/"c, ":"c, "*"c, "?"c, """"c, "<"c, ">"c, "|"c}
    Public NoCharsForDir() As Char = {"/"c, "*"c, "?"c, """"c, "<"c, ">"c, "|"c}


    ''' <summary>
    ''' One recognizer is reused across all calls. WithEvents attaches the Handles routines below to
    ''' its events.
    ''' </summary>
    Private WithEvents m_PageRecognizing As New MpsPageRecognizing
    Private m_PageRecognizingXDoc As Galtarix.Cascade.XDoc.CscXDocument
    Private m_PageRecognizingPageNr As Integer
    Private m_RecogProfiles As MpsRecogProfiles

    Public Function OCRXdoc(ByVal pXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal PageRecogProfile As IMpsPageRecogProfile, ByVal RecogProfiles As MpsRecogProfiles) As Boolean
        m_RecogProfiles = RecogProfiles
        ' Delete all representations
        Try
            ' Removing index 0 until the count reaches zero empties the collection, so the text
            ' read after recognition comes only from this OCR run.
            Do While pXDoc.Representations.Count > 0
                pXDoc.Representations.Remove(0)
            Loop

            ' Set before Recognize so the page and rotation handlers can reach the document. It is
            ' cleared afterwards, so OnRotate does nothing when no recognition is running.
            m_PageRecognizingXDoc = pXDoc
            Dim i As Integer
            For i = 0 To (pXDoc.CDoc.Pages.Count - 1)
                pXDoc.CDoc.Pages.ItemByIndex(i).ExecuteOCR = True
            Next i
            ' Allows one recognition process per logical processor.
            m_PageRecognizing.MaxRecognitionProcesses = System.Environment.ProcessorCount
            m_PageRecognizing.Recognize(pXDoc, PageRecogProfile)
            m_PageRecognizingXDoc = Nothing
            pXDoc.Save()
            'hier die txt-Datei abspeichern
            Dim fXDoc As New FileInfo(pXDoc.FileName)
            ' Builds the text file name from the document name without its extension. For example,
            ' C:\data\inv.xdc gives "inv.xdc" (7 chars) minus ".xdc" (4), which yields
            ' C:\data\inv.txt.
            Dim sFileName As String = fXDoc.DirectoryName & "\" & fXDoc.Name.Substring(0, fXDoc.Name.Length - fXDoc.Extension.Length) & ".txt"
            fXDoc = New FileInfo(sFileName)
            ' Overwrites any existing file and writes UTF-16 text.
            Using dwriter As New StreamWriter(sFileName, False, System.Text.Encoding.Unicode)
                dwriter.Write(pXDoc.Representations.ItemByIndex(0).Text)
                dwriter.Flush()
                dwriter.Close()
            End Using

        Catch Ex As Exception
            ' Errors are shown to the user rather than rethrown, and the caller only gets False.
            MessageBox.Show(Ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function

    Private Sub m_PageRecognizing_OnStartPageProcessing(ByVal Index As Integer, ByVal Count As Integer, ByRef bCancel As Boolean) Handles m_PageRecognizing.OnStartPageProcessing
        m_PageRecognizingPageNr = Index
    End Sub

    Private Sub m_PageRecognizing_OnEndPageProcessing(ByVal Index As Integer, ByVal Count As Integer, ByRef bCancel As Boolean) Handles m_PageRecognizing.OnEndPageProcessing
        ' Each page's image is released as soon as that page is done. Unload errors are swallowed
        ' so they do not reach the recognizer.
        Try
            m_PageRecognizingXDoc.CDoc.Pages.ItemByIndex(Index).UnloadImage()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub m_PageRecognizing_OnRotate(ByVal Index As Integer, ByVal Rotation As MpsRotationType, ByRef bRotated As Boolean, ByRef bCancel As Boolean) Handles m_PageRecognizing.OnRotate
        ' Rotation is forwarded only while OCRXdoc is running and the main form exists. Otherwise
        ' bRotated and bCancel keep the values the recognizer passed in.
        If pfrmMain Is Nothing Then Exit Sub
        If m_PageRecognizingXDoc Is Nothing Then Exit Sub
        pfrmMain.OnPageRecognizingRotate(m_PageRecognizingXDoc, Index, Rotation, bRotated, bCancel)
    End Sub

    Private Sub m_oPageRecognizing_OnGetRecogProfileByID(ByVal ID As Integer, ByRef ppProfile As IMpsRecogProfile) Handles m_PageRecognizing.OnGetRecogProfileByID
        ' If the ID is unknown or no collection was set, the recognizer receives Nothing.
        ppProfile = Nothing ' Initialize the variable to make sure it is "empty" in case we cannot find a recognition profile
        If m_RecogProfiles Is Nothing Then Exit Sub
        If m_RecogProfiles.ItemExistsById(ID) Then
            ppProfile = m_RecogProfiles.ItemById(ID)
        End If
    End Sub


    ''' <summary>
    ''' Adds a trailing "*" when bVisible is True and none is there. Otherwise it cuts the text at
    ''' the last "*": "Project*" becomes "Project", and "a*b" becomes "a".
    ''' </summary>
    Public Function ShowAskerisk(ByVal bVisible As Boolean, ByVal sText As String) As String

        If bVisible Then
            If Mid(sText, Len(sText)) <> "*" Then
                sText = sText & "*"
            End If
        Else
            If InStr(sText, "*") > 0 Then
                sText = Mid(sText, 1, InStrRev(sText, "*") - 1)
            End If
        End If
        Return sText
    End Function
    ''' <summary>
    ''' Compares "major.minor" strings as integers, so "2.10" vs "2.9" gives 2 = 2, then 10 &gt;= 9,
    ''' which is True. Both strings must contain a dot, because the major part is taken from the
    ''' text before it.
    ''' </summary>
    Public Function IsVersionGreaterEqual(ByVal sTestVersion As String, ByVal sThanVersion As String) As Boolean
        Dim nMainTest As Integer
        Dim nSubTest As Integer
        Dim nMainThan As Integer
        Dim nSubThan As Integer

        nMainTest = CInt(Mid(sTestVersion, 1, InStr(sTestVersion, ".") - 1))
        nMainThan = CInt(Mid(sThanVersion, 1, InStr(sThanVersion, ".") - 1))
        If nMainTest > nMainThan Then
            Return True
        ElseIf nMainTest < nMainThan Then
            Return False
        ElseIf nMainTest = nMainThan Then
            nSubTest = CInt(Mid(sTestVersion, InStr(sTestVersion, ".") + 1))
            nSubThan = CInt(Mid(sThanVersion, InStr(sThanVersion, ".") + 1))

            If nSubTest >= nSubThan Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
    Public Function CalcQuality(ByVal oLP As CscLanguagePackage) As Integer
        ' Rates by header length: 99 chars gives 1, 100 to 499 gives 2, and 500 or more gives 3.
        If oLP.HeaderText.Length < 100 Then
            Return 1
        ElseIf oLP.HeaderText.Length < 500 Then
            Return 2
        Else
            Return 3
        End If
    End Function
    ''' <summary>
    ''' Stops at the first array character found and removes only that one. With NoCharsForFilename,
    ''' "a:b*c" becomes "ab*c" and the result is True. When nothing is found, sClearedString is left
    ''' unchanged.
    ''' </summary>
    Public Function ContainsChar(ByVal sTestString As String, ByVal sContainChar() As Char, ByRef sClearedString As String) As Boolean
        Dim i As Integer
        For i = LBound(sContainChar) To UBound(sContainChar)
            If sTestString.IndexOf(sContainChar(i)) > -1 Then
                sClearedString = sTestString.Replace(CStr(sContainChar(i)), "")
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Joins the characters into one string, for example to list forbidden characters in a message.
    ''' </summary>
    Public Function GetNotChars(ByVal cNotChars() As Char) As String
        Dim i As Integer
        Dim sRet As String
        sRet = ""
        For i = LBound(cNotChars) To UBound(cNotChars)
            sRet += cNotChars(i)
        Next
        Return sRet
    End Function
    Public Function ConvertXDocInfo2DocNode(ByVal oProject As CscProject, ByVal oXDocInfo As CscXDocInfo) As CscDocNode
        Dim oXDocNode As New CscXDocNode
        Dim oDocNode As New CscDocNode

        ' On failure the user sees the message and the caller gets Nothing, so no class results
        ' are copied.
        Try
            oXDocNode.XDoc = oXDocInfo.XDocument
            oXDocNode.SetFileName(oXDocInfo.FileName)
            oXDocNode.DeleteFieldsOnLoad = False
            oDocNode.Representations.Append(oXDocNode)
        Catch ex As Exception
            MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
        ' Now convert class results from xdoc into PRJ
        CopyClsResult(oProject, oDocNode, oXDocNode)
        Return oDocNode
    End Function
    ''' <summary>
    ''' The field of the class (or of a class above it) that holds the vendor name, "" when it has none.
    ''' </summary>
    Public Function GetVendorNameField(ByVal oClass As CscClass) As String
        ' Walks up the parent chain, child fields before parent fields. Matching ignores
        ' underscores and case, so "Vendor_Name" and "VENDORNAME" both match, and the first match
        ' is returned.
        Do While oClass IsNot Nothing
            For i As Integer = 0 To oClass.Fields.Count - 1
                If oClass.Fields.Item(i).Name.Replace("_", "").ToLower().Contains("vendorname") Then Return oClass.Fields.Item(i).Name
            Next
            oClass = oClass.ParentClass
        Loop
        Return ""
    End Function

    ''' <summary>
    ''' True when some part of the window is on a screen.
    ''' </summary>
    Public Function IsWindowVisible(ByVal oForm As Form) As Boolean
        ' Any overlap with a screen's working area counts, so a form mostly off-screen is still
        ' visible.
        Return Screen.AllScreens.Any(Function(s) s.WorkingArea.IntersectsWith(oForm.Bounds))
    End Function
End Module
