Option Strict Off
Option Explicit On

''' <summary>
''' Every player seated in a tournament of the open side event, by name, with the numbers of the
''' tournaments he sits in.
''' </summary>
Public Class frmSidePlayerMaster

    Private Sub frmSidePlayerMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim row As ListViewItem
        Dim pin As Long
        If fSideMain2 IsNot Nothing Then Me.Left = fSideMain2.Left + fSideMain2.Width + 2 : Me.Top = fSideMain2.Top
        ' The event master list shows the same players; only one of the two is open.
        If fEventMaster IsNot Nothing Then fEventMaster.Close()
        With ListView1.Columns
            .Add("PIN", 96)
            .Add("Name", 200)
            .Add("Tournaments", 110)
            .Add("Count", 50, HorizontalAlignment.Right)
        End With
        ListView1.BeginUpdate()
        For i As Integer = 1 To ast
            If SEturn(i).format > 0 Then
                For s As Integer = 1 To 8
                    pin = Val(SEtdata(s, 1, i))
                    If pin > 0 Then
                        row = Nothing
                        For Each r As ListViewItem In ListView1.Items
                            If Val(r.Tag) = pin Then row = r : Exit For
                        Next
                        If row Is Nothing Then
                            row = New ListViewItem(PINmask(pin, 0).Trim)
                            row.Tag = pin
                            row.SubItems.Add((SEtdata(s, 2, i) & " " & SEtdata(s, 3, i)).Trim)
                            row.SubItems.Add(i.ToString)
                            row.SubItems.Add("1")
                            ListView1.Items.Add(row)
                        Else
                            row.SubItems(2).Text &= ", " & i
                            row.SubItems(3).Text = (Val(row.SubItems(3).Text) + 1).ToString
                        End If
                    End If
                Next
            End If
        Next
        ListView1.ListViewItemSorter = New ByName
        ListView1.EndUpdate()
    End Sub

    Private Class ByName
        Implements IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Return String.Compare(CType(x, ListViewItem).SubItems(1).Text, CType(y, ListViewItem).SubItems(1).Text, True)
        End Function
    End Class

    Private Sub frmSidePlayerMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fPlayerMaster = Nothing
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmSidePlayerMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
