''' <summary>
''' A sorted list whose failed lookups and additions name the key, so that a missing or doubled
''' field name shows in the error message.
''' </summary>
Public Class DiagnosticSortedList(Of TKey, TValue)
    Inherits SortedList(Of TKey, TValue)

    Default Public Shadows Property Item(ByVal Key As TKey) As TValue
        Get
            Dim Value As TValue
            If Not TryGetValue(Key, Value) Then
                Throw New KeyNotFoundException("The key '" & Key.ToString() & "' is not in the list.")
            End If
            Return Value
        End Get
        Set(ByVal Value As TValue)
            MyBase.Item(Key) = Value
        End Set
    End Property

    Public Shadows Sub Add(ByVal Key As TKey, ByVal Value As TValue)
        If ContainsKey(Key) Then
            Throw New ArgumentException("The key '" & Key.ToString() & "' is already in the list.")
        End If
        MyBase.Add(Key, Value)
    End Sub

End Class
