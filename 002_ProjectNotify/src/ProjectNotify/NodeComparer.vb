' Sorts C1FlexGrid rows by the text of each row's node data, ascending or descending as chosen at
' construction.
Imports C1.Win.C1FlexGrid
Namespace ProjectNotify
Public Class NodeComparer
    Implements IComparer

    Private _sortOrder As SortFlags

    Public Sub New(sortOrder As SortFlags)
        _sortOrder = sortOrder
    End Sub

    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare

        Dim row1 As Row = TryCast(x, Row)
        Dim row2 As Row = TryCast(y, Row)

        If row1 Is Nothing AndAlso row2 Is Nothing Then
            ' row1=null and row2=null : rows are equal
            Return 0
        Else
            ' Descending swaps the arguments. String.Compare is culture-sensitive. Two non-Row
            ' arguments compare as equal.
            If _sortOrder = SortFlags.Ascending Then
                Return String.Compare(row1.Node.Data.ToString(), (row2.Node.Data.ToString()))
            Else
                Return String.Compare(row2.Node.Data.ToString(), (row1.Node.Data.ToString()))
            End If
        End If
    End Function
End Class
End Namespace
