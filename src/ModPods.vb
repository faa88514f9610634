Option Strict Off
Option Explicit On

''' <summary>
''' Draft pods.
''' </summary>
Module ModPods

    ''' <summary>
    ''' Puts the players of each pod in order of the standings ComputePT made (SMA(nx, rank, 3)),
    ''' players without a rank after them, packed into slots 2 onwards; column 1 becomes the
    ''' number of players in the pod (frmMakePods uses it as room left while filling).
    ''' </summary>
    Public Sub SortPods()
        Dim rank As New Dictionary(Of Integer, Integer)
        For r As Integer = 1 To UBound(SMA, 2)
            If SMA(nx, r, 3) > 0 AndAlso Not rank.ContainsKey(SMA(nx, r, 3)) Then rank.Add(SMA(nx, r, 3), r)
        Next
        For i As Integer = 1 To FO(nx).pods
            Dim l As New List(Of Integer)
            For j As Integer = 2 To PodSize - 1
                If Pod(nx, i, j) > 0 Then l.Add(Pod(nx, i, j))
                Pod(nx, i, j) = 0
            Next
            l = l.OrderBy(Function(p) If(rank.ContainsKey(p), rank(p), Integer.MaxValue)).ToList()
            For j As Integer = 0 To l.Count - 1
                Pod(nx, i, j + 2) = l(j)
            Next
            Pod(nx, i, 1) = l.Count
        Next
    End Sub

    ''' <summary>
    ''' The player who sits across from side a of table t of round r at a team draft: with team
    ''' seat 1 the b side two tables on, with seat 3 two tables back, else the table's own b side
    ''' (as the printed team draft seating has it).
    ''' </summary>
    Friend Function DraftOpposite(ByVal t As Integer, ByVal r As Integer) As Integer
        Select Case Players(Matches(nx, t, r).a).TeamSeed
            Case 1
                Return Matches(nx, t + 2, r).b
            Case 3
                Return Matches(nx, t - 2, r).b
            Case Else
                Return Matches(nx, t, r).b
        End Select
    End Function
End Module
