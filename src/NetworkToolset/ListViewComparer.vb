Imports System.Collections
Imports System.Windows.Forms

Namespace NetworkToolset
''' <summary>
''' Orders ListViewItems by the text in one column, ascending or descending.
''' </summary>
Class ListViewComparer
    Implements IComparer
    Private m_ColumnNumber As Integer
    Private m_SortOrder As SortOrder

    ' Class constructor.
    Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
        m_ColumnNumber = column_number
        m_SortOrder = sort_order
    End Sub

    ' This method is inherited from the IComparer interface.
    ' It compares the two objects passed as numbers, dates
    ' or text.
    '
    ' Parameters:
    '     x: First object to be compared
    '     y: Second object to be compared
    '
    ' Return Value:
    '    The result of the comparison. "0" if equal,
    '    negative if 'x' is less than 'y' and
    '    positive if 'x' is greater than 'y'
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
        Implements IComparer.Compare

        ' Get the ListViewItems being compared.
        Dim item_x As ListViewItem = DirectCast(x, ListViewItem)
        Dim item_y As ListViewItem = DirectCast(y, ListViewItem)

        ' Make sure there are enough sub-items to access the desired one.
        Dim item_x_text As String
        Dim item_y_text As String
        ' A row with fewer subitems than the column index sorts as empty text instead of throwing.
        If item_x.SubItems.Count <= m_ColumnNumber Then
            item_x_text = ""
        Else
            item_x_text = item_x.SubItems(m_ColumnNumber).Text
        End If
        If item_y.SubItems.Count <= m_ColumnNumber Then
            item_y_text = ""
        Else
            item_y_text = item_y.SubItems(m_ColumnNumber).Text
        End If

        ' Compare subitems in the appropriate column.
        If m_SortOrder = SortOrder.Ascending Then
            ' Texts compare as numbers only when both are numeric, otherwise as dates when both
            ' parse, otherwise as text. With numbers, "9" sorts before "10", which plain text
            ' would reverse.
            If IsNumeric(item_x_text) And IsNumeric(item_y_text) Then
                Return Val(item_x_text).CompareTo(Val(item_y_text))
            ElseIf IsDate(item_x_text) And IsDate(item_y_text) Then
                Return Date.Parse(item_x_text).CompareTo(Date.Parse(item_y_text))
            Else
                Return String.Compare(item_x_text, item_y_text)
            End If
        Else
            ' Descending order swaps the operands rather than negating the result.
            If IsNumeric(item_x_text) And IsNumeric(item_y_text) Then
                Return Val(item_y_text).CompareTo(Val(item_x_text))
            ElseIf IsDate(item_x_text) And IsDate(item_y_text) Then
                Return Date.Parse(item_y_text).CompareTo(Date.Parse(item_x_text))
            Else
                Return String.Compare(item_y_text, item_x_text)
            End If
        End If
    End Function
End Class
End Namespace
