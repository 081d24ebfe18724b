''' <summary>
''' A field column as FieldChooserDialog lists it: its name and how the column is shown.
''' </summary>
Public Class FieldItem
    Public Name As String
    Public FieldRenderer As New Galtarix.Validation.FieldRenderer

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class

Namespace Global.Galtarix.Validation

    Public Enum ColumnType
        StringType
        NumberType
        DateType
        PercentType
    End Enum

    ''' <summary>
    ''' How a field column is shown: visible, locked in place, its width and how it sorts.
    ''' </summary>
    Public Class FieldRenderer
        Public Show As Boolean = True
        Public Lock As Boolean
        Public Width As Integer = 100
        Public Type As ColumnType = ColumnType.StringType
    End Class

End Namespace
