''' <summary>
''' Rating progress: for each player of the rating list (frmRating, in its order) the start rating
''' and the rating after each round, as its Compute worked them out.
''' </summary>
Public Class frmRating2

    Private Sub frmRating2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i, k, r, ct As Integer
        Dim rows As New List(Of Integer)
        If FO(nx).POar = 0 Then ct = FO(nx).kampf Else ct = FO(nx).ar + FO(nx).POKampf
        ' The players are the rows of the rating list; it is empty until Compute has run.
        If fRating IsNot Nothing Then
            With fRating.AxMSFlexGrid1
                For r = 2 To .Rows - 1
                    .Row = r : .Col = 0
                    If Val(.Text) > 0 Then rows.Add(CInt(Val(.Text)))
                Next
            End With
        End If
        With AxMSFlexGrid1
            .Redraw = False
            .Rows = rows.Count + 1
            .Cols = ct + 3
            .FixedRows = 1
            .FixedCols = 0
            .set_ColWidth(0, 500)
            .set_ColWidth(1, 2500)
            .Row = 0
            .Col = 0 : .Text = langL(33, 1)
            .Col = 1 : .Text = langL(34, 1)
            .Col = 2 : .Text = langL(1636, 1)
            For k = 1 To ct
                .Col = k + 2 : .Text = langL(41, 1) & k
            Next
            For r = 1 To rows.Count
                i = rows(r - 1)
                .Row = r
                .Col = 0 : .Text = i.ToString
                .Col = 1 : .Text = Players(i).FullName
                ' Column k + 2 is mat column k + 1, the rating after round k, rounded half up as
                ' the rating list rounds it.
                For k = 0 To ct
                    .Col = k + 2 : .Text = Int(fRating.mat(i, k + 1) + 0.5).ToString
                Next
            Next
            .Redraw = True
        End With
    End Sub

    Private Sub frmRating2_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fRating2 = Nothing
    End Sub

    Private Sub frmRating2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
