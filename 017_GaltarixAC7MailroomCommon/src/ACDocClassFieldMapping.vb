' Holds the index-field mappings of one document class and turns them into the delimited CSS
' strings. Each constructor fills one sorted list keyed by lower-cased name. The first constructor
' leaves it empty. The ACDocClass one adds plain fields plus one entry per table. The admin
' DocumentClass one adds tables first, then fields that are not table columns. The
' CSS_DC_DISPLAYFIELDS setter only flags entries already in the list, so it must run after a
' constructor has filled it. CSS_Tables reads its tables through TableFieldMappings, which builds
' a new subset on each call.
Imports System.Collections.Generic
Imports Galtarix.AC7.BatchDef
Imports Galtarix.Shared

''' <summary>
''' Class provides information about a document class.
''' </summary>
''' <remarks></remarks>
Public Class ACDocClassFieldMapping

    Private m_sDocClassName As String
    Private m_sClsResultField As String
    ''' <summary>
    ''' Keyed by the lower-cased AC field or table name, so every lookup must lower-case its key as
    ''' the CSS_DC_DISPLAYFIELDS setter does; iteration order follows these keys.
    ''' </summary>
    Private m_oFieldMappings As New DiagnosticSortedList(Of String, ACFieldMapping)
    ''' <summary>
    ''' Constructor expects 1 parameter. sDocClassName: name of the doc class;
    ''' no relevent index fields are initialized.
    ''' </summary>
    ''' <param name="sDocClassName"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal sDocClassName As String)
        m_sDocClassName = sDocClassName
        m_oFieldMappings = New DiagnosticSortedList(Of String, ACFieldMapping)()
    End Sub
    ''' <summary>
    ''' Constructor expects a document class as input. The relevent index fields are initialized.
    ''' </summary>
    ''' <param name="oACDocClass"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal oACDocClass As ACDocClass)
        Dim oFields As DiagnosticSortedList(Of String, ACIndexFieldDefinition)
        Dim nIdx As Integer
        Dim oFieldMapping As ACFieldMapping
        Dim oTableMapping As ACFieldMapping

        m_sDocClassName = oACDocClass.Name
        m_oFieldMappings = New DiagnosticSortedList(Of String, ACFieldMapping)()
        oFields = oACDocClass.IndexFields
        For nIdx = 0 To oFields.Count - 1 ' each FIELD
            ' A table column gets no entry of its own; the first column seen for a table adds one
            ' table entry named after the table.
            If Not oFields.Values(nIdx).IsTableColumn Then
                oFieldMapping = New ACFieldMapping()
                oFieldMapping.ACFieldName = oFields.Values(nIdx).Name
                m_oFieldMappings.Add(oFieldMapping.ACFieldName.ToLower(), oFieldMapping)
            ElseIf Not m_oFieldMappings.ContainsKey(oFields.Values(nIdx).TableName.ToLower) Then
                oTableMapping = New ACFieldMapping()
                oTableMapping.ACFieldName = oFields.Values(nIdx).TableName
                oTableMapping.IsTable = True
                m_oFieldMappings.Add(oTableMapping.ACFieldName.ToLower(), oTableMapping)
            End If
        Next

    End Sub

    Public Sub New(ByVal oDocumentClass As AscentCaptureAdminMod.DocumentClass)
        Dim oFields As AscentCaptureAdminMod.IndexFields
        Dim nTblIdx As Integer
        Dim nIdx As Integer
        Dim oFieldMapping As ACFieldMapping
        Dim oTableMapping As ACFieldMapping
        Dim oTableDefs As AscentCaptureAdminMod.TableDefinitions
        Dim oACDocClassFields As New DiagnosticSortedList(Of String, String)

        m_sDocClassName = oDocumentClass.Name
        m_oFieldMappings = New DiagnosticSortedList(Of String, ACFieldMapping)()

        oTableDefs = oDocumentClass.TableDefinitions
        ' The admin collections are indexed from 1, so these loops run 1 to Count, unlike the
        ' 0-based list loops elsewhere.
        For nTblIdx = 1 To oTableDefs.Count ' each TABLE
            oTableMapping = New ACFieldMapping()
            oTableMapping.ACFieldName = oTableDefs(nTblIdx).Name
            oTableMapping.IsTable = True
            ' Mappings built from the admin class are marked ExistsInAC; the ACDocClass
            ' constructor leaves the flag at its default of False.
            oTableMapping.ExistsInAC = True
            ' Gives the table mapping an ACTableMapping holding the table's column names, which
            ' CSS_Tables later reads through GetTableMapping.
            oTableMapping.InitColumnsForSetup(oTableDefs(nTblIdx).IndexFields)
            m_oFieldMappings.Add(oTableMapping.ACFieldName.ToLower(), oTableMapping)
            oFields = oTableDefs(nTblIdx).IndexFields
            For nIdx = 1 To oFields.Count ' each FIELD
                ' Column names are gathered here so the loop below can skip document fields that
                ' are table columns; the key is not lower-cased, so that skip matches names
                ' case-sensitively.
                oACDocClassFields.Add(oFields.Item(nIdx).Name, oFields.Item(nIdx).Name)
            Next
        Next

        oFields = oDocumentClass.IndexFields
        For nIdx = 1 To oFields.Count ' each FIELD
            If Not oACDocClassFields.ContainsKey(oFields.Item(nIdx).Name) Then
                oFieldMapping = New ACFieldMapping()
                oFieldMapping.ACFieldName = oFields.Item(nIdx).Name
                oFieldMapping.ExistsInAC = True
                m_oFieldMappings.Add(oFieldMapping.ACFieldName.ToLower(), oFieldMapping)
            End If
        Next

    End Sub
    ''' <summary>
    ''' read only property to get document class name.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property DocClassName() As String
        Get
            Return m_sDocClassName
        End Get
    End Property
    ''' <summary>
    ''' returns a count for field mappings in the doc class mappings that are tables.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTableFieldCount() As Integer
        Dim nTableCount As Integer
        Dim idx As Integer
        nTableCount = 0
        For idx = 0 To m_oFieldMappings.Count - 1
            ' Counts only entries flagged IsTable, which come from table names, not columns.
            If m_oFieldMappings.Values(idx).IsTable Then
                nTableCount += 1
            End If
        Next
        Return nTableCount
    End Function
    ''' <summary>
    ''' returns a string collection for the display field mappings in the doc class mappings.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDisplayFields() As List(Of String)
        Dim sDisplayFields As New List(Of String)
        Dim idx As Integer
        For idx = 0 To m_oFieldMappings.Count - 1
            ' Names come out in key order, not in the order the display flags were set.
            If m_oFieldMappings.Values(idx).UseAsDisplayField Then
                sDisplayFields.Add(m_oFieldMappings.Values(idx).ACFieldName)
            End If
        Next
        Return (sDisplayFields)
    End Function
    ''' <summary>
    ''' returns a string containing the CssClsResultField for the doc class.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ClsResultField() As String
        Get
            Return m_sClsResultField
        End Get
        Set(ByVal Value As String)
            m_sClsResultField = Value
        End Set
    End Property

    Public Property CSS_DC_DISPLAYFIELDS() As String
        Get
            Dim nIdx As Integer
            Dim sDisplayFields As String

            sDisplayFields = ""
            For nIdx = 0 To m_oFieldMappings.Count - 1
                If m_oFieldMappings.Values(nIdx).UseAsDisplayField Then
                    ' Each flagged name is followed by the delimiter, and the trailing one is
                    ' removed below. For example, flagged Amount and Date give "Amount",
                    ' delimiter, "Date".
                    sDisplayFields = sDisplayFields & m_oFieldMappings.Values(nIdx).ACFieldName & ACBatchMapping.CSSDelimiter212
                End If
            Next nIdx
            If sDisplayFields.Length > 0 Then
                ' Removes exactly one character, so this trim relies on the delimiter being a
                ' single character.
                sDisplayFields = sDisplayFields.Remove(sDisplayFields.Length - 1, 1)
            End If
            Return sDisplayFields
        End Get
        Set(ByVal Value As String)
            Dim sDisplayFields() As String
            Dim sDisplayField As String

            ' Len of Nothing is 0, so an empty or Nothing value changes nothing. The setter only
            ' sets flags to True and never clears existing ones.
            If Len(Value) > 0 Then
                ' Display Fields
                sDisplayFields = Value.Split(ACBatchMapping.CSSDelimiter212)
                For Each sDisplayField In sDisplayFields
                    ' Names with no mapping are ignored silently.
                    If m_oFieldMappings.ContainsKey(sDisplayField.ToLower) Then
                        m_oFieldMappings(sDisplayField.ToLower).UseAsDisplayField = True
                    End If
                Next sDisplayField
            End If
        End Set
    End Property
    ''' <summary>
    ''' read only property to get a string containing the doc class field mappings.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CSS_Fields() As String
        Get
            Dim nIdx As Integer
            Dim oFieldMapping As ACFieldMapping
            Dim sFields As String

            sFields = ""
            For nIdx = 0 To m_oFieldMappings.Count - 1
                oFieldMapping = m_oFieldMappings.Values(nIdx)
                ' Only plain fields that have an XDoc name are written, as "AC name, 212, XDoc
                ' name" joined by 211. For example, Amount mapped to Total and Date unmapped give
                ' just "Amount", 212, "Total".
                If Not oFieldMapping.IsTable AndAlso oFieldMapping.XDocFieldName.Length > 0 Then
                    sFields = sFields & oFieldMapping.ACFieldName & ACBatchMapping.CSSDelimiter212 & oFieldMapping.XDocFieldName & ACBatchMapping.CSSDelimiter211
                End If
            Next nIdx
            If sFields.Length > 0 Then
                ' Drops the trailing 211 left by the last pair.
                sFields = sFields.Remove(sFields.Length - 1, 1)
            End If
            Return sFields
        End Get
    End Property
    ''' <summary>
    ''' read only property to get a string containing relevent table column mappings
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CSS_Tables() As String
        Get
            Dim nIdx As Integer
            Dim nColIdx As Integer
            Dim oColInfo As ColInfo
            Dim oFieldMapping As ACFieldMapping
            Dim oTableFieldMappings As DiagnosticSortedList(Of String, ACFieldMapping)
            Dim oTableMapping As ACTableMapping
            Dim sTableColumnMappings As String
            Dim sTables As String

            sTables = ""
            ' A fresh subset, so only table entries are walked here.
            oTableFieldMappings = Me.TableFieldMappings
            For nIdx = 0 To oTableFieldMappings.Count - 1 ' each TABLE
                oFieldMapping = oTableFieldMappings.Values(nIdx)
                If oFieldMapping.XDocFieldName.Length > 0 Then
                    ' Reads the ACTableMapping given by InitColumnsForSetup or one of the
                    ' InitTableMapping methods on the field mapping.
                    oTableMapping = oFieldMapping.GetTableMapping()
                    sTableColumnMappings = ""
                    For nColIdx = 0 To oTableMapping.GetColumnCount() - 1 ' each COLUMN
                        oColInfo = oTableMapping.GetColumn(nColIdx)
                        ' A column is written only with a global column ID of 0 or more and a
                        ' non-empty AC column name, as "name, 214, ID, 211".
                        If oColInfo.CscGlobalColumnID > -1 And Len(oColInfo.ACColName) > 0 Then
                            sTableColumnMappings = sTableColumnMappings & oColInfo.ACColName & ACBatchMapping.CSSDelimiter214 & oColInfo.CscGlobalColumnID.ToString() & ACBatchMapping.CSSDelimiter211
                        End If
                    Next nColIdx
                    ' A table with no qualifying columns is left out, even if it has an XDoc name.
                    If Len(sTableColumnMappings) > 0 Then
                        sTables = sTables & oFieldMapping.ACFieldName & ACBatchMapping.CSSDelimiter212 & oFieldMapping.XDocFieldName & ACBatchMapping.CSSDelimiter212
                        If sTableColumnMappings.Length > 0 Then
                            ' Drops the trailing 211 after the last column.
                            sTableColumnMappings = sTableColumnMappings.Remove(sTableColumnMappings.Length - 1, 1)
                            sTables = sTables & sTableColumnMappings
                        End If
                        ' Each table record ends with 213. For example, table Items mapped to
                        ' LineItems, with Qty as ID 3 and Price as ID 5, gives "Items 212
                        ' LineItems 212 Qty 214 3 211 Price 214 5 213", and the final 213 is
                        ' trimmed below.
                        sTables = sTables & ACBatchMapping.CSSDelimiter213
                    End If
                End If
            Next nIdx
            If sTables.Length > 0 Then
                sTables = sTables.Remove(sTables.Length - 1, 1)
            End If
            Return sTables
        End Get
    End Property
    ''' <summary>
    ''' read only property to get a collection containing field mappings for the document class.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FieldMappings() As DiagnosticSortedList(Of String, ACFieldMapping)
        Get
            ' Returns the live list, so a caller's changes show up in this object's CSS strings.
            Return m_oFieldMappings
        End Get
    End Property
    ''' <summary>
    ''' read only property to get a subset of the class's field mappings that only include the mappings that are tables.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property TableFieldMappings() As DiagnosticSortedList(Of String, ACFieldMapping)
        Get
            Dim nIdx As Integer
            Dim oFieldMapping As ACFieldMapping
            ' A new list is built on every read, so adding to it does not change this object's
            ' mappings.
            Dim oTableFieldMappings As New DiagnosticSortedList(Of String, ACFieldMapping)()

            For nIdx = 0 To m_oFieldMappings.Count - 1
                If m_oFieldMappings.Values(nIdx).IsTable Then
                    oFieldMapping = m_oFieldMappings.Values(nIdx)
                    ' The key is built from ACFieldName the same way the constructors build
                    ' theirs, so it matches the source key.
                    oTableFieldMappings.Add(oFieldMapping.ACFieldName.ToLower(), oFieldMapping)
                End If
            Next

            Return oTableFieldMappings
        End Get
    End Property

End Class
