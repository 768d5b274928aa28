Namespace Cylaza.Mediware.CAS.Core
    ' Conditions for a data class's WHERE: each is field, operator and a value that goes in as a parameter;
    ' the conjunction ("" means AND) joins a condition to the one before it.
    Public Class Criteria
        Private ReadOnly _items As New List(Of Tuple(Of String, String, Object, String))

        Public Sub Clear()
            _items.Clear()
        End Sub

        Public Sub Add(field As String, [operator] As String, value As Object, conjunction As String)
            _items.Add(Tuple.Create(field, [operator], value, conjunction))
        End Sub

        ' " WHERE ..." with @p<n> placeholders numbered after the values already in values; "" when empty.
        Friend Function ToWhere(values As List(Of Object)) As String
            Dim where As New StringBuilder
            For Each item In _items
                If where.Length > 0 Then where.Append(" " & If(item.Item4 = "", "AND", item.Item4) & " ")
                where.Append(item.Item1 & " " & item.Item2 & " @p" & values.Count)
                values.Add(item.Item3)
            Next
            Return If(where.Length > 0, " WHERE " & where.ToString, "")
        End Function
    End Class
End Namespace
