Imports Galtarix.AC7.BatchDef
Imports Galtarix.Shared

''' <summary>
''' The mappings of one batch: a document class field mapping per document class of the batch
''' setup, read from the custom storage strings of the class. CSS values join their items with the
''' delimiter characters 211 to 214: field Name and X name are joined by 212, pairs by 211.
''' </summary>
Public Class ACBatchMapping

    Public Const CSSDelimiter211 As Char = ChrW(211)
    Public Const CSSDelimiter212 As Char = ChrW(212)
    Public Const CSSDelimiter213 As Char = ChrW(213)
    Public Const CSSDelimiter214 As Char = ChrW(214)

    Private m_oDocClassFieldMappings As New DiagnosticSortedList(Of String, ACDocClassFieldMapping)

    Public Sub New(ByVal oACSetup As ACSetup)
        Dim oDocClassElement As DBLiteOpt.ACDataElement
        Dim oMapping As ACDocClassFieldMapping
        Dim aPair() As String

        For i As Integer = 1 To oACSetup.GetACDocClassCount()
            oDocClassElement = oACSetup.DocClasses(i)
            oMapping = New ACDocClassFieldMapping(oACSetup.GetACDocClassByIndex(i))
            ' The reverse of CSS_Fields; names of fields no longer in the class are skipped.
            For Each sField As String In GetCSSValue(oDocClassElement, CSSType.cssDocumentClass, CSS_DC_EXTRACTIONFIELDS).Split(CSSDelimiter211)
                aPair = sField.Split(CSSDelimiter212)
                If oMapping.FieldMappings.ContainsKey(aPair(0).ToLower()) Then
                    oMapping.FieldMappings(aPair(0).ToLower()).XDocFieldName = aPair(1)
                End If
            Next
            oMapping.CSS_DC_DISPLAYFIELDS = GetCSSValue(oDocClassElement, CSSType.cssDocumentClass, CSS_DC_DISPLAYFIELDS)
            oMapping.ClsResultField = GetCSSValue(oDocClassElement, CSSType.cssDocumentClass, CSS_DC_CLASSIFICATIONRESULT_INDEXFIELD)
            m_oDocClassFieldMappings.Add(oMapping.DocClassName, oMapping)
        Next
    End Sub

    ''' <summary>
    ''' Returns Nothing when the batch has no document class of that name.
    ''' </summary>
    Public Function GetDocClassFieldMapping(ByVal sDocClassName As String) As ACDocClassFieldMapping
        If m_oDocClassFieldMappings.ContainsKey(sDocClassName) Then
            Return m_oDocClassFieldMappings(sDocClassName)
        End If

        Return Nothing
    End Function

End Class
