Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' The conditions of a query. Each item is a column, an operator, a value and the word that
    ''' joins it to the next item (AND when blank); the classes that take a Criteria turn the items
    ''' into the WHERE clause of their query, with each value as a parameter.
    ''' </summary>
    Public Class Criteria
        Friend ReadOnly Items As New List(Of String())

        Public Sub Add(ByVal field As String, ByVal [operator] As String, ByVal value As String, ByVal conjunction As String)
            Items.Add(New String() {field, [operator], value, conjunction})
        End Sub

        Public Sub Clear()
            Items.Clear()
        End Sub
    End Class

End Namespace
