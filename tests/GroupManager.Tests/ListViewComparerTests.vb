Public Class ListViewComparerTests

    Private Shared Function Row(Text As String) As ListViewItem
        Return New ListViewItem(New String() {"name", Text})
    End Function

    <Fact>
    Public Sub Ascending_ComparesNumbersByValueAndAMissingColumnAsEmptyText()
        Dim Comparer As New ListViewComparer(1, SortOrder.Ascending)

        ' As text, "10" comes before "9"; by value it comes after.
        Assert.True(Comparer.Compare(Row("9"), Row("10")) < 0)
        ' With a thousands separator, 1,000 is still a thousand.
        Assert.True(Comparer.Compare(Row("9"), Row("1" & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator & "000")) < 0)
        ' A row without the column sorts as empty text.
        Assert.True(Comparer.Compare(Row("a"), New ListViewItem("only name")) > 0)
    End Sub

    <Fact>
    Public Sub Descending_ReversesTheComparisonOfNumbers()
        Dim Comparer As New ListViewComparer(1, SortOrder.Descending)

        Assert.True(Comparer.Compare(Row("9"), Row("10")) > 0)
    End Sub

End Class
