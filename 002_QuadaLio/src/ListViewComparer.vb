' Sorts ListView rows by the text of one column, held as an IComparer that the column and
' direction are fixed for when it is constructed. Each call reads both rows' cells, then picks the
' first comparison both values fit: numeric, then date, then plain string.
Option Explicit On
Imports System
Imports System.Windows.Forms
Imports System.Collections
Public Class ListViewComparer
    Implements IComparer
    Private m_ColumnNumber As Integer
    Private m_SortOrder As SortOrder
    Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
        ' Record the column number and sort order.
        m_ColumnNumber = column_number
        m_SortOrder = sort_order
    End Sub

    ' Compare the items in the appropriate column
    ' for objects x and y.
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        ' Option Strict is off, so these are implicit conversions; anything that is not a
        ' ListViewItem throws InvalidCastException here.
        Dim item_x As ListViewItem = x
        Dim item_y As ListViewItem = y

        ' Get the sub-item values.
        Dim string_x As String
        ' A row with fewer sub-items than the column index is treated as an empty cell rather than
        ' throwing. An empty string fails IsNumeric and IsDate, so such rows fall through to the
        ' string comparison.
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

        ' Compare them.
        If m_SortOrder = SortOrder.Ascending Then
            ' Comparing as Double puts "9" before "10", while the string comparison would put "10"
            ' first.
            If IsNumeric(string_x) And IsNumeric(string_y) Then
                Return CDbl(string_x) _
                    .CompareTo(CDbl(string_y))
            ElseIf IsDate(string_x) And IsDate(string_y) Then
                Return Date.Parse(string_x) _
                    .CompareTo(Date.Parse(string_y))
            Else
                ' String.Compare with no options is culture-aware and case-sensitive.
                Return String.Compare(string_x, string_y)
            End If
        Else
            ' Every order except Ascending, including SortOrder.None, lands here. The operands are
            ' swapped rather than negating the result.
            If IsNumeric(string_x) And IsNumeric(string_y) Then
                Return CDbl(string_y) _
                   .CompareTo(CDbl(string_x))
            ElseIf IsDate(string_x) And IsDate(string_y) Then
                Return Date.Parse(string_y) _
                    .CompareTo(Date.Parse(string_x))
            Else
                Return String.Compare(string_y, string_x)
            End If
        End If
    End Function

End Class 'ListViewComparer
