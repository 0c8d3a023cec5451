Imports System.Collections
Imports System.Windows.Forms

''' <summary>
''' Orders ListViewItems by the text of one sub-item, ignoring case. Numbers compare as text, so
''' "10" sorts before "9".
''' </summary>
Public Class ListViewColumnSorter
    Implements IComparer

    ' Specifies the column to be sorted
    Private ColumnToSort As Integer
    ''' <summary>
    ''' With SortOrder.None, every pair compares equal.
    ''' </summary>
    Private SortOrderToUse As SortOrder

    ' Case insensitive comparer object
    Private ObjectComparer As CaseInsensitiveComparer

    ' Class constructor.  Initializes various elements
    Public Sub New(Optional ByVal Column As Integer = 0, Optional ByVal SortOrder As SortOrder = SortOrder.Ascending)
        ' Initialize the column to sort
        ColumnToSort = Column

        ' Initialize the sort order
        SortOrderToUse = SortOrder

        ' Initialize the CaseInsensitiveComparer object
        ObjectComparer = New CaseInsensitiveComparer()
    End Sub

    ' This method is inherited from the IComparer interface.  It compares the two objects passed using a case insensitive comparison.
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim compareResult As Integer
        Dim listviewX As ListViewItem
        Dim listviewY As ListViewItem

        ' Cast the objects to be compared to ListViewItem objects
        listviewX = CType(x, ListViewItem)
        ' CType throws if either object is not a ListViewItem. The column index must exist in both
        ' items' SubItems.
        listviewY = CType(y, ListViewItem)

        ' Compare the two items
        compareResult = ObjectComparer.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)

        ' Calculate correct return value based on object comparison
        If SortOrderToUse = SortOrder.Ascending Then
            ' Ascending sort is selected, return normal result of compare operation
            Return compareResult
        ElseIf SortOrderToUse = SortOrder.Descending Then
            ' Descending sort is selected, return negative result of compare operation
            Return (-compareResult)
        Else
            ' Return '0' to indicate they are equal
            Return 0
        End If
    End Function

    ' Gets or sets the number of the column to which to apply the sorting operation (Defaults to '0')
    Public Property Column() As Integer
        Set(ByVal Value As Integer)
            ' Only stored here; it applies from the next comparison on.
            ColumnToSort = Value
        End Set
        Get
            Return ColumnToSort
        End Get
    End Property

    ' Gets or sets the order of sorting to apply (for example, 'Ascending' or 'Descending')
    Public Property SortOrder() As SortOrder
        Set(ByVal Value As SortOrder)
            ' Only stored here; Descending negates each result, and None makes every pair equal.
            SortOrderToUse = Value
        End Set
        Get
            Return SortOrderToUse
        End Get
    End Property
End Class
