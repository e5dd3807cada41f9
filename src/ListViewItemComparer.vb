Option Explicit On
Option Strict Off

''' <summary>
''' lsv履歴 のソート   指定カラムの文字で2つの ListViewItem を比べる
''' 両方が数字の時は数値で、それ以外は文字で比べる
''' </summary>
Public Class ListViewItemComparer

    ''' <summary>
    ''' Both sorters call this. Descending passes x and y swapped, so one comparison serves both
    ''' directions, and equal texts give 0 either way.
    ''' </summary>
    Private Shared Function fncCompare(ByVal x As Object, ByVal y As Object, ByVal intColumn As Integer) As Integer
        Dim strX As String = fncText(CType(x, ListViewItem), intColumn)
        Dim strY As String = fncText(CType(y, ListViewItem), intColumn)
        ' Numbers are compared only when both texts are numeric, so "9" comes before "10". Ordinal
        ' text comparison would put "10" first, because '1' sorts before '9'. A blank against a
        ' number falls to the ordinal branch, where the blank sorts first.
        If IsNumeric(strX) And IsNumeric(strY) Then
            Return CDbl(strX).CompareTo(CDbl(strY))
        End If
        Return String.CompareOrdinal(strX, strY)
    End Function

    ' サブアイテムの無いカラムは空白
    Private Shared Function fncText(ByVal lvItem As ListViewItem, ByVal intColumn As Integer) As String
        ' A column beyond the item's sub-items reads as blank instead of throwing.
        If intColumn < lvItem.SubItems.Count Then Return lvItem.SubItems(intColumn).Text
        Return ""
    End Function

    ' 昇順
    Public Class Ascending
        Implements IComparer
        Private mintColumn As Integer

        Public Sub New(ByVal intColumn As Integer)
            mintColumn = intColumn
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Return fncCompare(x, y, mintColumn)
        End Function
    End Class

    ' 降順
    Public Class Descending
        Implements IComparer
        Private mintColumn As Integer

        Public Sub New(ByVal intColumn As Integer)
            mintColumn = intColumn
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            ' Swapping x and y reverses the ascending order.
            Return fncCompare(y, x, mintColumn)
        End Function
    End Class

End Class
