Option Strict Off
Option Explicit On

''' <summary>
''' Sorts the rows of frmPlayers.ListView1 on one column. With fPlayers.SortOrder = 1 the column is
''' compared as numbers, otherwise as text.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer

    Private ReadOnly col As Integer

    Public Sub New(ByVal column As Integer)
        col = column
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim a As String = CellText(CType(x, ListViewItem))
        Dim b As String = CellText(CType(y, ListViewItem))
        If fPlayers IsNot Nothing AndAlso fPlayers.SortOrder = 1 Then
            Return Val(a).CompareTo(Val(b))
        End If
        Return String.Compare(a, b)
    End Function

    Private Function CellText(ByVal item As ListViewItem) As String
        If col < item.SubItems.Count Then Return item.SubItems(col).Text
        Return ""
    End Function
End Class
