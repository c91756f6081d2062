Public Class ListViewComparerTests

    Private Shared Function Row(Text As String) As ListViewItem
        Return New ListViewItem(New String() {"name", Text})
    End Function

    ' As text, the first date of each pair comes first; by value it comes last.
    Private Shared ReadOnly Later As String = New DateTime(2012, 1, 2).ToString()
    Private Shared ReadOnly Earlier As String = New DateTime(2011, 10, 1).ToString()

    <Fact>
    Public Sub Ascending_ComparesNumbersAndDatesByValueAndTheRestAsText()
        Dim Comparer As New ListViewComparer(1, SortOrder.Ascending)

        Assert.True(Comparer.Compare(Row("9"), Row("10")) < 0)
        Assert.True(Comparer.Compare(Row(Later), Row(Earlier)) > 0)
        Assert.True(Comparer.Compare(Row("10"), Row("abc")) < 0)
        ' A row without the column sorts as empty text.
        Assert.True(Comparer.Compare(Row("a"), New ListViewItem("only name")) > 0)
    End Sub

    <Fact>
    Public Sub Descending_ReversesEachKindOfComparison()
        Dim Comparer As New ListViewComparer(1, SortOrder.Descending)

        Assert.True(Comparer.Compare(Row("9"), Row("10")) > 0)
        Assert.True(Comparer.Compare(Row(Later), Row(Earlier)) < 0)
        Assert.True(Comparer.Compare(Row("10"), Row("abc")) > 0)
    End Sub

End Class
