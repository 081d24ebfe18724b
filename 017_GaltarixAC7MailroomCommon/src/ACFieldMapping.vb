Imports System

''' <summary>
''' One document class index field or table mapped to an extraction field name. Table entries
''' also carry their column mappings in an ACTableMapping.
''' </summary>
Public Class ACFieldMapping

    Private m_ACFieldName As String
    Private m_XDocFieldName As String
    Private m_bIsTable As Boolean
    Private m_oTableMapping As ACTableMapping
    Private m_bVerify As Boolean
    Private m_bExistsInAC As Boolean
    Private m_bUseAsDisplayField As Boolean

    Public Sub New()
        m_ACFieldName = ""
        m_XDocFieldName = ""
        ' XDocFieldName starts empty rather than Nothing because CSS_Fields reads its Length
        ' and treats an empty name as unmapped. Verify, ExistsInAC and UseAsDisplayField all
        ' start False.
        m_bIsTable = False
    End Sub

    Property Verify() As Boolean
        Get
            Return (m_bVerify)
        End Get
        Set(ByVal Value As Boolean)
            m_bVerify = Value
        End Set
    End Property
    ''' <summary>
    ''' Used to indicate if the field mapping is used as a display field.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property UseAsDisplayField() As Boolean
        Get
            Return (m_bUseAsDisplayField)
        End Get
        Set(ByVal value As Boolean)
            m_bUseAsDisplayField = value
        End Set
    End Property
    ''' <summary>
    ''' indicates if the field mapping exists in the AC doc class.
    ''' If field does not exist in the doc class, set this property to false in
    ''' SetupDoclass and CSSDocClass property 'CscFields' is used to recreate.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ExistsInAC() As Boolean
        Get
            Return (m_bExistsInAC)
        End Get
        Set(ByVal Value As Boolean)
            m_bExistsInAC = Value
        End Set
    End Property
    ''' <summary>
    ''' Get/set AC field name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ACFieldName() As String
        Get
            Return (m_ACFieldName)
        End Get
        Set(ByVal Value As String)
            m_ACFieldName = Value
        End Set
    End Property

    Property XDocFieldName() As String
        Get
            Return (m_XDocFieldName)
        End Get
        Set(ByVal Value As String)
            m_XDocFieldName = Value
        End Set
    End Property
    ''' <summary>
    ''' Retrieves all table column names from an AC table index field definition (used in SetupDocClass).
    ''' </summary>
    ''' <param name="oIndexFields"></param>
    ''' <remarks></remarks>
    Sub InitColumnsForSetup(ByVal oIndexFields As AscentCaptureAdminMod.IndexFields)
        ' This always starts a fresh table mapping and drops any earlier column mappings. The
        ' admin collection is 1-based, hence 1 To Count.
        m_oTableMapping = New ACTableMapping()
        Dim sACColNames As New List(Of String)
        Dim i As Integer
        For i = 1 To oIndexFields.Count
            sACColNames.Add(oIndexFields.Item(i).Name)
        Next
        m_oTableMapping.InitColumnsForSetup(sACColNames)
    End Sub

    ''' <summary>
    ''' Only entries with IsTable set are read as tables by TableFieldMappings and CSS_Tables.
    ''' </summary>
    Property IsTable() As Boolean
        Get
            Return (m_bIsTable)
        End Get
        Set(ByVal Value As Boolean)
            m_bIsTable = Value
        End Set
    End Property

    ''' <summary>
    ''' After this call, GetTableMapping returns Nothing until one of the Init methods runs
    ''' again.
    ''' </summary>
    Public Sub ClearTableMapping()
        m_oTableMapping = Nothing
    End Sub

    Public Function GetTableMapping() As ACTableMapping
        Return (m_oTableMapping)
    End Function
    ''' <summary>
    ''' Used for assimilation of table field partitions from AC Annotations. Only called internally from assimilation routine.
    ''' </summary>
    ''' <param name="sCSSTableMapping"></param>
    ''' <param name="oGlobalColumns"></param>
    ''' <remarks></remarks>
    Public Sub InitTableMappingForRuntime(ByVal sCSSTableMapping As String, ByVal oGlobalColumns As Galtarix.Cascade.Project.CscGlobalColumns)
        ' This replaces any existing table mapping, so column names set by InitColumnsForSetup
        ' do not carry over here.
        m_oTableMapping = New ACTableMapping()
        m_oTableMapping.InitTableMappingForRuntime(sCSSTableMapping, oGlobalColumns)
    End Sub
    ''' <summary>
    ''' Used in SetupDocClass for initializing table field partitions (relevant column mappings)
    ''' </summary>
    ''' <param name="sCSSTableMapping"></param>
    ''' <param name="oGlobalColumns"></param>
    ''' <remarks></remarks>
    Public Sub InitTableMappingForSetup(ByVal sCSSTableMapping As String, ByVal oGlobalColumns As Galtarix.Cascade.Project.CscGlobalColumns)
        ' An existing table mapping, such as the one built by InitColumnsForSetup, is reused
        ' here instead of being replaced as in the runtime variant.
        If m_oTableMapping Is Nothing Then
            m_oTableMapping = New ACTableMapping()
        End If
        m_oTableMapping.InitTableMappingForSetup(sCSSTableMapping, oGlobalColumns)
    End Sub

End Class
