' Holds one table's pairing of capture column names with global extraction columns as ColInfo
' entries in a keyed list. The list is filled in one of two modes that key it differently. In
' runtime mode, InitTableMappingForRuntime keys each entry by the extraction column's default
' display name. In setup mode, entries are keyed by the lowercased capture column name:
' InitColumnsForSetup creates them and InitTableMappingForSetup then attaches global columns. The
' lookup methods check m_bRuntimeMode to use a direct key lookup for whichever name is the key and
' a linear scan for the other. AssignColumn and UnAssignColumn edit entries in place while a
' mapping is configured.
Imports Galtarix.Shared

Public Class ACTableMapping



    ''' <summary>
    ''' Only clears the capture name, case-sensitively and for every match. The entry stays under
    ''' its old key with its global column ID, so a later AssignColumn with the same name can reuse
    ''' it.
    ''' </summary>
    Public Sub UnAssignColumn(ByVal sACColumnName As String)
        Dim nIndex As Integer
        For nIndex = 0 To m_oColInfos.Count - 1
            If m_oColInfos.Values(nIndex).ACColName = sACColumnName Then
                m_oColInfos.Values(nIndex).ACColName = ""
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reassigns every entry with this capture name. If none exists, it reuses an unassigned entry
    ''' under the same key, or else adds an entry flagged as absent from capture, keyed by the lowercased name.
    ''' </summary>
    Public Sub AssignColumn(ByVal nGlobalColumnID As Integer, ByVal sACColumnName As String)
        Dim nIndex As Integer
        Dim bUpdated As Boolean
        bUpdated = False

        For nIndex = 0 To m_oColInfos.Count - 1
            If m_oColInfos.Values(nIndex).ACColName = sACColumnName Then
                m_oColInfos.Values(nIndex).CscGlobalColumnID = nGlobalColumnID
                bUpdated = True
            End If
        Next

        Dim oUnassigned As ColInfo = Nothing
        ' This fallback finds an entry cleared by UnAssignColumn only when its key is the
        ' lowercased capture name, as in setup mode.
        If Not bUpdated AndAlso m_oColInfos.TryGetValue(sACColumnName.ToLower(), oUnassigned) AndAlso oUnassigned.ACColName = "" Then
            oUnassigned.ACColName = sACColumnName
            oUnassigned.CscGlobalColumnID = nGlobalColumnID
            bUpdated = True
        End If

        If Not bUpdated Then
            Dim oColInfo As ColInfo
            oColInfo = New ColInfo()
            oColInfo.ACColName = sACColumnName
            oColInfo.CscGlobalColumnID = nGlobalColumnID
            oColInfo.ExistsInAC = False
            m_oColInfos.Add(oColInfo.ACColName.ToLower(), oColInfo)
        End If
    End Sub

    Public Property TableModelName() As String
        Get
            Return m_sTableModelName
        End Get
        Set(ByVal Value As String)
            m_sTableModelName = Value
        End Set
    End Property

    ''' <summary>
    ''' Each entry is "captureName" and a global column ID joined by CSSDelimiter214, and entries
    ''' are separated by CSSDelimiter211. Empty entries, as in an empty mapping, are skipped; every
    ''' other entry must contain the inner delimiter, or reading index 1 throws.
    ''' </summary>
    Public Sub InitTableMappingForRuntime(ByVal sCSSTableMapping As String, _
                                          ByVal oGlobalColumns As Galtarix.Cascade.Project.CscGlobalColumns)

        ' Switches the lookup methods to keying by display name. The list is rebuilt, so entries
        ' from any earlier initialization are discarded.
        m_bRuntimeMode = True

        m_oColInfos = New DiagnosticSortedList(Of String, ColInfo)

        Dim aColMappings() As String
        aColMappings = sCSSTableMapping.Split(New Char() {ACBatchMapping.CSSDelimiter211}, StringSplitOptions.RemoveEmptyEntries)
        Dim sColMapping As String
        Dim oColInfo As ColInfo

        Dim CscColumnMapping() As String
        Dim nColIndex As Integer
        Dim oGlobalColumn As Galtarix.Cascade.Project.CscGlobalColumn
        For Each sColMapping In aColMappings
            oColInfo = New ColInfo()
            CscColumnMapping = sColMapping.Split(ACBatchMapping.CSSDelimiter214)
            ' Linear search of the global columns for the one whose ID, as text, equals the second
            ' part of the entry. For example, "Amount" with ID part "12" matches the column with
            ' ID 12. Entries whose ID matches no global column are dropped.
            For nColIndex = 0 To oGlobalColumns.Count - 1
                oGlobalColumn = oGlobalColumns.ItemByIndex(nColIndex)
                If CscColumnMapping(1) = CStr(oGlobalColumn.ID) Then
                    oColInfo.CscGlobalColumnID = oGlobalColumn.ID
                    oColInfo.ACColName = CscColumnMapping(0)
                    'for extractColInfos, put by display name so that col info is per class
                    oColInfo.CscColumnName = oGlobalColumn.DisplayNameLocalizations.Default

                    ' Two capture columns mapped to global columns sharing a display name keep
                    ' only the first. The key is the display name as is, not lowercased, so
                    ' runtime lookups by extraction name are case-sensitive.
                    If Not m_oColInfos.ContainsKey(oColInfo.CscColumnName) Then
                        m_oColInfos.Add(oColInfo.CscColumnName, oColInfo)
                    End If

                    Exit For
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Starts a setup-mode mapping with one entry per capture column, keyed by its lowercased name
    ''' and with no global column yet (ID -1).
    ''' </summary>
    Public Sub InitColumnsForSetup(ByVal sColNames As List(Of String))

        m_oColInfos = New DiagnosticSortedList(Of String, ColInfo)

        Dim oColInfo As ColInfo
        Dim nColIndex As Integer
        For nColIndex = 0 To sColNames.Count - 1
            oColInfo = New ColInfo()
            oColInfo.ACColName = sColNames(nColIndex)
            oColInfo.ExistsInAC = True
            m_oColInfos.Add(oColInfo.ACColName.ToLower(), oColInfo)
        Next

    End Sub

    ''' <summary>
    ''' Must follow InitColumnsForSetup: it does not rebuild the list and only fills in global
    ''' column ID and display name for entries already keyed by the lowercased capture name. Mapping
    ''' entries for other names are ignored. Empty entries are not removed here, so every entry must
    ''' contain the inner delimiter, or reading index 1 throws.
    ''' </summary>
    Public Sub InitTableMappingForSetup(ByVal sCSSTableMapping As String, _
                                        ByVal oGlobalColumns As Galtarix.Cascade.Project.CscGlobalColumns)

        m_bRuntimeMode = False

        ' An empty or Nothing mapping string leaves every entry unassigned.
        If Len(sCSSTableMapping) > 0 Then
            Dim aColMappings() As String
            aColMappings = sCSSTableMapping.Split(ACBatchMapping.CSSDelimiter211)
            Dim sColMapping As String

            Dim CscColumnMapping() As String
            Dim nColIndex As Integer
            Dim oGlobalColumn As Galtarix.Cascade.Project.CscGlobalColumn
            Dim oColInfo As ColInfo
            For Each sColMapping In aColMappings

                CscColumnMapping = sColMapping.Split(ACBatchMapping.CSSDelimiter214)
                For nColIndex = 0 To oGlobalColumns.Count - 1
                    oGlobalColumn = oGlobalColumns.ItemByIndex(nColIndex)
                    If CscColumnMapping(1) = CStr(oGlobalColumn.ID) AndAlso m_oColInfos.ContainsKey(CscColumnMapping(0).ToLower()) Then
                        oColInfo = m_oColInfos.Item(CscColumnMapping(0).ToLower())
                        oColInfo.CscGlobalColumnID = oGlobalColumn.ID
                        oColInfo.CscColumnName = oGlobalColumn.DisplayNameLocalizations.Default
                        Exit For
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns the capture name for an extraction column display name. Runtime mode uses a
    ''' case-sensitive key lookup, setup mode scans CscColumnName, and Nothing is returned if no
    ''' entry matches.
    ''' </summary>
    Public Function GetAscentColName(ByVal sCscColName As String) As String
        Dim nIndex As Integer
        
        If m_bRuntimeMode Then
            If m_oColInfos.ContainsKey(sCscColName) Then
                Return m_oColInfos(sCscColName).ACColName
            End If
        Else
            For nIndex = 0 To m_oColInfos.Count - 1
                If m_oColInfos.Values(nIndex).CscColumnName = sCscColName Then
                    Return m_oColInfos.Values(nIndex).ACColName
                End If
            Next
        End If
        Return Nothing
    End Function

    
    Public Function GetColumnCount() As Integer
        Return m_oColInfos.Count
    End Function

    ''' <summary>
    ''' Returns the first entry assigned to the given global column, or Nothing. Several entries can
    ''' share an ID after AssignColumn.
    ''' </summary>
    Public Function GetColumnFieldByGlobalColumnID(ByVal nGlobalColumnID As Integer) As ColInfo
        Dim nIndex As Integer
        For nIndex = 0 To m_oColInfos.Count - 1
            If m_oColInfos.Values(nIndex).CscGlobalColumnID = nGlobalColumnID Then
                Return m_oColInfos.Values(nIndex)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The index follows the list's key order, so the same index can name different columns in
    ''' runtime and setup mode.
    ''' </summary>
    Public Function GetColumn(ByVal Index As Integer) As ColInfo
        Return m_oColInfos.Values(Index)
    End Function

    ''' <summary>
    ''' Setup mode looks up the lowercased key, so matching ignores case. Runtime mode scans
    ''' ACColName case-sensitively.
    ''' </summary>
    Public Function GetColumnByACColumnName(ByVal sACColName As String) As ColInfo
        Dim nIndex As Integer
        If m_bRuntimeMode Then

            For nIndex = 0 To m_oColInfos.Count - 1
                If m_oColInfos.Values(nIndex).ACColName = sACColName Then
                    Return m_oColInfos.Values(nIndex)
                End If
            Next
        Else
            If m_oColInfos.ContainsKey(sACColName.ToLower()) Then
                Return m_oColInfos(sACColName.ToLower())
            End If

        End If
        Return Nothing
    End Function

    Public Function GetColumnByExtractionColumnName(ByVal sExtractionColumnName As String) As ColInfo
        Dim nIndex As Integer
        If m_bRuntimeMode Then

            If m_oColInfos.ContainsKey(sExtractionColumnName) Then
                Return m_oColInfos(sExtractionColumnName)
            End If

        Else
            For nIndex = 0 To m_oColInfos.Count - 1
                If m_oColInfos.Values(nIndex).CscColumnName = sExtractionColumnName Then
                    Return m_oColInfos.Values(nIndex)
                End If
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Set only by the two InitTableMapping methods; InitColumnsForSetup leaves it unchanged.
    ''' </summary>
    Private m_bRuntimeMode As Boolean = False

    ''' <summary>
    ''' Sorted list of ColInfo objects, sorted by Galtarix Transform table column names. used at runtime.
    ''' </summary>
    Private m_oColInfos As DiagnosticSortedList(Of String, ColInfo) = New DiagnosticSortedList(Of String, ColInfo)

    ''' <summary>
    ''' Name of the table model for this table mapping
    ''' </summary>
    Private m_sTableModelName As String

End Class

''' <summary>
''' A class, so every lookup in ACTableMapping hands out the entry held in its list, and changes
''' made through it apply to the mapping itself.
''' </summary>
Public Class ColInfo

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property ACColName() As String
        Get
            Return m_ACColName
        End Get
        Set(ByVal Value As String)
            m_ACColName = Value
        End Set
    End Property

    Public Property CscGlobalColumnID() As Integer
        Get
            Return m_CscGlobalColumnID
        End Get
        Set(ByVal Value As Integer)
            m_CscGlobalColumnID = Value
        End Set
    End Property

    Public Property CscColumnName() As String
        Get
            Return m_CscColName
        End Get
        Set(ByVal Value As String)
            m_CscColName = Value
        End Set
    End Property

    Public Property ExistsInAC() As Boolean
        Get
            Return m_bExistsInAC
        End Get
        Set(ByVal Value As Boolean)
            m_bExistsInAC = Value
        End Set
    End Property

    Dim m_ACColName As String
    Dim m_CscGlobalColumnID As Integer = -1 '-1 means not assigned to global column
    Dim m_CscColName As String
    Dim m_bExistsInAC As Boolean

End Class
