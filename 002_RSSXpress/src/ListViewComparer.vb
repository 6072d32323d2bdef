Imports System.Windows.Forms
Imports System.Collections

''' <summary>
''' Sorts ListView rows by the text of one column, ascending or descending.
''' </summary>
Class ListViewComparer
    Implements IComparer
    Private m_ColumnNumber As Integer
    Private m_SortOrder As SortOrder

    Public Sub New(ByVal column_number As Integer, _
        ByVal sort_order As SortOrder)
        m_ColumnNumber = column_number
        m_SortOrder = sort_order
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim item_x As ListViewItem = CType(x, ListViewItem)
        Dim item_y As ListViewItem = CType(y, ListViewItem)

        ' Get the sub-item values.
        Dim string_x As String
        ' A missing sub-item sorts as an empty string.
        If item_x.SubItems.Count <= m_ColumnNumber Then
            string_x = ""
        Else
            string_x = item_x.SubItems(m_ColumnNumber).Text
        End If

        Dim string_y As String
        If item_y.SubItems.Count <= m_ColumnNumber Then
            string_y = ""
        Else
            string_y = item_y.SubItems(m_ColumnNumber).Text
        End If

        ' Column 1 holds the date as the list wrote it (the current culture's format). It is
        ' rewritten as "yyyyMMdd HH:mm:ss" so that text order matches time order.
        If m_ColumnNumber = 1 Then
            string_x = CDate(string_x).ToString("yyyyMMdd HH:mm:ss")
            string_y = CDate(string_y).ToString("yyyyMMdd HH:mm:ss")
        End If

        ' Compare them.
        If m_SortOrder = SortOrder.Ascending Then
            ' Descending order only swaps the arguments.
            Return String.Compare(string_x, string_y)
        Else
            Return String.Compare(string_y, string_x)
        End If
    End Function
End Class
