Option Strict Off
Option Explicit On

Partial Public Class frmPlayerEntry
    Private cFont As New Font("Courier New", 10, FontStyle.Regular)
    Private BarCodeFont As Font
    Private LabelReceipt As System.Drawing.Printing.PrintDocument

    Public Sub ServerInputUpdate()
    End Sub

    Public Sub UpdateCounters()
    End Sub

    Private Sub Skriv_Linie1(ByVal spiller As Integer)
    End Sub

    Private Sub Skriv_Linie2(ByVal spiller As Integer)
    End Sub

    Private Sub SorterGrid1()
    End Sub

    Private Sub SorterGrid2()
    End Sub

    Private Function FindLinie1(ByVal spiller As Integer) As Integer
    End Function

    Private Sub FyldAX1()
    End Sub

    Private Sub FyldAX2()
    End Sub

    Private Sub Drop_Pod(ByVal spiller As Integer)
    End Sub

    Private Function check_seed(ByVal spiller As Integer) As Boolean
    End Function

    Private Sub EnrollPreReg()
    End Sub

    Private Sub ResetCurrentRound()
    End Sub

    Private Sub ScanInput()
    End Sub
End Class
