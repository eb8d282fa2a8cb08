Namespace metaIPod
' A comparer that can be used for sorting ListView controls.
Public Class ListViewComparer
    Implements IComparer
    ' Records which column this comparer sorts on.
    Private m_ColumnNumber As Integer
    Private m_SortOrder As SortOrder

    ' Constructor.
    Public Sub New(ByVal column_number As Integer, _
        ByVal sort_order As SortOrder)
        m_ColumnNumber = column_number
        m_SortOrder = sort_order
    End Sub

    ' Compare the items in the appropriate column
    ' for objects x and y.
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
        Implements IComparer.Compare
        Dim item_x As ListViewItem = DirectCast(x, ListViewItem)
        Dim item_y As ListViewItem = DirectCast(y, ListViewItem)

        Dim string_x As String
        ' A row without this column sorts as an empty string, so it comes first when ascending.
        If item_x.SubItems.count <= m_ColumnNumber Then
            string_x = ""
        Else
            string_x = item_x.SubItems(m_ColumnNumber).Text
        End If

        Dim string_y As String
        If item_y.SubItems.count <= m_ColumnNumber Then
            string_y = ""
        Else
            string_y = item_y.SubItems(m_ColumnNumber).Text
        End If

        If m_SortOrder = Windows.Forms.SortOrder.Ascending Then
            ' Compares text by culture, so numbers sort as text: "10" comes before "9".
            Return String.Compare(string_x, string_y)
        Else
            ' Descending order comes from swapping the arguments.
            Return String.Compare(string_y, string_x)
        End If
    End Function
End Class
End Namespace
