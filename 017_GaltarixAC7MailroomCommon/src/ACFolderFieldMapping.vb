Imports System

''' <summary>
''' Class provides information about AC folder class's index fields.
''' </summary>
''' <remarks></remarks>
Public Class ACFolderFieldMapping

    ''' <summary>
    ''' The AC name is fixed at construction because ACFolderMapping keys each entry by its
    ''' lowercased value. Only the X name and the flags change afterwards.
    ''' </summary>
    Private m_ACFolderFieldName As String = ""
    ''' <summary>
    ''' An empty X name means the field is unmapped, and CSS_FC_FOLDERFIELDS leaves such entries
    ''' out.
    ''' </summary>
    Private m_XFolderFieldName As String = ""
    Private m_bUseAsDisplayField As Boolean = False
    Private m_bVerify As Boolean
    ''' <summary>
    ''' Verify starts False. ExistsInAC is always supplied by the constructor, and both
    ''' ACFolderMapping constructors pass True.
    ''' </summary>
    Private m_bExistsInAC As Boolean
    ''' <summary>
    ''' Used to indicate if the field mapping has been checked by the user for Verification in runtime form
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property Verify() As Boolean
        Get
            Return (m_bVerify)
        End Get
        Set(ByVal Value As Boolean)
            m_bVerify = Value
        End Set
    End Property
    ''' <summary>
    ''' Used to indicates the field mapping doesn't exist anymore in the AC folder class, typically
    ''' after SetupDocumentClasses function was run.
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
    ''' read only property to get the AC folder field name.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property ACFolderFieldName() As String
        Get
            Return (m_ACFolderFieldName)
        End Get
    End Property
    ''' <summary>
    ''' Get/set the X folder field name.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property XFolderFieldName() As String
        Get
            Return (m_XFolderFieldName)
        End Get
        Set(ByVal Value As String)
            ' The string indexer and GetFieldMappingByXFolderField of ACFolderMapping look
            ' entries up by this value and return the first match.
            m_XFolderFieldName = Value
        End Set
    End Property
    ''' <summary>
    ''' Constructor expects 2 parameters. sACFolderFieldName: AC folder class field name. ExistsInAC: denotes if
    ''' the field exists in the AC folder class.
    ''' </summary>
    ''' <param name="sACFolderFieldName"></param>
    ''' <param name="bExistsInAC"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal sACFolderFieldName As String, ByVal bExistsInAC As Boolean)
        ' XFolderFieldName stays empty and UseAsDisplayField stays False until
        ' CSS_FC_FOLDERFIELDS and CSS_FC_DISPLAYFIELDS set them.
        m_ACFolderFieldName = sACFolderFieldName
        m_bExistsInAC = bExistsInAC
    End Sub

End Class
