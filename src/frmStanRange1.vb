' A dialog for choosing a start and end value between 1 and FO(nx).kampf, then showing or printing
' standings for that range. Two scroll bars keep the start below the end and mirror their values
' into the text boxes. Show and Print set SelRange and call ComputePT before the standings are
' displayed or printed. Closing the dialog also closes the standings form and recomputes with
' SelRange off.
Option Strict On
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Imports TALNOZO.ModDeclarations

Public Class frmStanRange1

    Private Sub frmStanRange1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fStanRange = Nothing
    End Sub

    Private Sub frmStanRange1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Goodbye stays True while fStandings closes, so a close that leads back here returns at
        ' once. It is cleared afterwards.
        If Goodbye = True Then Exit Sub
        On Error Resume Next
        Goodbye = True
        If Not fStandings Is Nothing Then
            fStandings.AxMSFlexGrid1.Rows = 1
            fStandings.Close()
        End If
        Goodbye = False
        System.Windows.Forms.Application.DoEvents()
        ' SelRange is cleared before ComputePT, so the recomputation runs with range selection
        ' off.
        SelRange = False
        mpswitch = 1
        ComputePT()
        CalcSwitch = False
    End Sub

    Private Sub frmStanRange1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.Width = 312
        Me.Height = 200
        Me.Left = 350
        Me.Top = 200
        Me.Text = menusL(56)
        If LV > 1 Then
            Button1.Text = CStr(langL(916, 1))
            Button2.Text = CStr(langL(665, 1))
            Button3.Text = CStr(langL(652, 1))
            Label1.Text = CStr(langL(1358, 1))
            Label2.Text = CStr(langL(1359, 1))
        End If
        Show()
        TextBox1.Text = "1"
        ' The default is the full span. With kampf = 9 the start bar covers 1..8 at 1, and the end
        ' bar covers 2..9 at 9.
        TextBox2.Text = FO(nx).kampf.ToString
        With VScrollBar1
            .Minimum = 1
            .Maximum = FO(nx).kampf - 1
            .Value = 1
        End With
        With VScrollBar2
            .Minimum = 2
            .Maximum = FO(nx).kampf
            .Value = FO(nx).kampf
        End With
        Me.Focus()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Close()
    End Sub

    Private Sub frmStanRange1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            e.Handled = True
            Button3.PerformClick()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' SelRange must be set before ComputePT so the computation uses the chosen range.
        SelRange = True
        ComputePT()
        Amateur = False
        DisplayStandings()
        CalcSwitch = True
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        SelRange = True
        ComputePT()
        Amateur = False
        ' The print job is chosen by the Team flag.
        If FO(nx).Team = False Then
            PrintJob("PrintStandings")
        Else
            PrintJob("PrintTStandings")
        End If
        CalcSwitch = True
    End Sub

    Private Sub VScrollBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScrollBar1.ValueChanged
        On Error Resume Next
        With VScrollBar1
            ' Start must stay below end and no higher than kampf - 1; otherwise it drops to one
            ' below end. With end 5, moving start to 5 resets it to 4.
            If .Value < VScrollBar2.Value AndAlso .Value <= FO(nx).kampf - 1 Then
            Else
                If VScrollBar2.Value > 1 Then .Value = VScrollBar2.Value - 1
            End If
            TextBox1.Text = (.Value).ToString
        End With
    End Sub

    Private Sub VScrollBar2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScrollBar2.ValueChanged
        On Error Resume Next
        With VScrollBar2
            ' End is pushed to one above start, so with start 4, dragging end to 3 gives 5.
            ' Setting Value raises this event again, and the second pass leaves it unchanged.
            If .Value <= VScrollBar1.Value Then
                .Value = VScrollBar1.Value + 1
            End If
            TextBox2.Text = (.Value).ToString
        End With
    End Sub

    Private Sub frmStanRange1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Focus()
    End Sub
End Class
