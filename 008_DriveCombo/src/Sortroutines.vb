Imports System.Collections
Imports System.Windows.Forms

Namespace Global.Sortroutines

    ''' <summary>
    ''' Orders ListView items by the text of one column, in the list view's Sorting order. An item
    ''' with no text in that column sorts as empty text.
    ''' </summary>
    Public Class CompareListViewItems
        Implements IComparer

        Private iColumn As Integer
        Private lvList As ListView

        Public Sub New(ByVal column As Integer, ByVal listView As ListView)
            iColumn = column
            lvList = listView
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim iResult As Integer = String.Compare(ColumnText(CType(x, ListViewItem)), ColumnText(CType(y, ListViewItem)))
            If lvList.Sorting = SortOrder.Descending Then Return -iResult
            Return iResult
        End Function

        Private Function ColumnText(ByVal item As ListViewItem) As String
            If iColumn < item.SubItems.Count Then Return item.SubItems(iColumn).Text
            Return ""
        End Function

    End Class

End Namespace
