''' <summary>
''' Orders ListView items by the text of one sub-item column, picked through SortColumn, as an
''' IComparer. Compare reads the direction from the owning ListView's Sorting property on every
''' call, so changing that property and sorting again reverses the order. Each call also copies
''' SortColumn into LastSortedColumn.
''' </summary>
Public Class ListViewColumnSorter
    Implements IComparer

    Private mSortColumn As Int32
    Private mLastSortedColumn As Int32

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim listitem1 As ListViewItem
        Dim listitem2 As ListViewItem

        ' Get the listviewitems  
        If TypeOf x Is ListViewItem Then
            listitem1 = CType(x, ListViewItem)
        Else
            ' Anything that is not a ListViewItem compares as equal to its partner.
            Return 0
        End If

        If TypeOf y Is ListViewItem Then
            listitem2 = CType(y, ListViewItem)
        Else
            Return 0
        End If

        ' Keep new string and get the old one  
        Dim newstring As String = listitem2.SubItems(SortColumn()).Text
        Dim oldstring As String = listitem1.SubItems(SortColumn()).Text

        Dim result As Integer

        ' Compare  
        If listitem2.ListView.Sorting = SortOrder.Ascending Then
            result = String.Compare(oldstring, newstring)
        Else
            ' Any Sorting value other than Ascending, None included, swaps the operands, so the
            ' larger text comes first.
            result = String.Compare(newstring, oldstring)
        End If

        ' Remember the last sorted column
        LastSortedColumn = SortColumn()

        Return result
    End Function

    Public Property SortColumn() As Int32
        Get
            Return mSortColumn
        End Get
        Set(ByVal value As Int32)
            mSortColumn = value
        End Set
    End Property

    Public Property LastSortedColumn() As Int32
        Get
            Return mLastSortedColumn
        End Get
        Set(ByVal value As Int32)
            mLastSortedColumn = value
        End Set
    End Property

End Class
