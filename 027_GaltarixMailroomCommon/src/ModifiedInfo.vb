''' <summary>
''' What a batch step changed in a batch. Passed ByRef over Remoting, so it is serializable.
''' </summary>
<Serializable()> _
Public Class ModifiedInfo
    Public Property BatchStructureModified As Boolean
    Public Property FolderFieldsModified As Boolean
    Public Property DocumentsStructureModified As Boolean
    Public Property DocumentFieldsModified As Boolean
    Public Property DocumentClassChanged As Boolean

    Public ReadOnly Property IsSomethingModified() As Boolean
        Get
            Return BatchStructureModified Or FolderFieldsModified Or DocumentsStructureModified Or DocumentFieldsModified Or DocumentClassChanged
        End Get
    End Property
End Class
