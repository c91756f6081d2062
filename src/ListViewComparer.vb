' Sorts ListView rows by the text of one column, for use as a ListView's item sorter. The column
' index and direction are kept as state, so they can change between sorts. Each pair of cells is
' compared as numbers when both parse as numbers, else as dates when both parse as dates, else as
' plain strings.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Windows.Forms
Imports System.Collections

Class ListViewComparer
    Implements IComparer
    Dim _ColumnNumber As Integer
    Dim _ColumnSortOrder As SortOrder
    Public Property ColumnSortOrder As SortOrder
        Get
            Return _ColumnSortOrder
        End Get
        Set(value As SortOrder)
            _ColumnSortOrder = value
        End Set
    End Property
    Public Property ColumnNumber As Integer
        Get
            Return _ColumnNumber
        End Get
        Set(value As Integer)
            _ColumnNumber = value
        End Set
    End Property
    Public Sub New(column_number As Integer, sort_order As SortOrder)
        _ColumnNumber = column_number
        _ColumnSortOrder = sort_order
    End Sub

    Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        ' Get the objects as ListViewItems.
        Dim item_x As ListViewItem = DirectCast(x, ListViewItem)
        Dim item_y As ListViewItem = DirectCast(y, ListViewItem)

        ' Get the sub-item values.
        Dim string_x As String
        ' A row with fewer sub-items than the column index counts as an empty string instead of
        ' throwing. For example, column 3 on a row with 2 sub-items compares as "".
        If item_x.SubItems.Count <= _ColumnNumber Then
            string_x = ""
        Else
            string_x = item_x.SubItems(_ColumnNumber).Text
        End If

        Dim string_y As String
        If item_y.SubItems.Count <= _ColumnNumber Then
            string_y = ""
        Else
            string_y = item_y.SubItems(_ColumnNumber).Text
        End If

        ' Compare them.
        If (_ColumnSortOrder = SortOrder.Ascending) Then
            If (IsNumeric(string_x) And IsNumeric(string_y)) Then
                Return CDbl(string_x).CompareTo(CDbl(string_y))
            ElseIf IsDate(string_x) And IsDate(string_y)
                Return DateTime.Parse(string_x).CompareTo(DateTime.Parse(string_y))
            Else
                Return String.Compare(string_x, string_y)
            End If
        Else
            If (IsNumeric(string_x) And IsNumeric(string_y)) Then
                Return CDbl(string_y).CompareTo(CDbl(string_x))
            ElseIf IsDate(string_x) And IsDate(string_y)
                Return DateTime.Parse(string_y).CompareTo(DateTime.Parse(string_x))
            Else
                Return String.Compare(string_y, string_x)
            End If
        End If
    End Function
End Class
