Option Strict Off
Option Explicit On

''' <summary>
''' What the label printed on enrolment (Players screen, CheckBox7) says: the format's name or an
''' own text of this event, and the DCI number as plain text or as a barcode in the font kept in
''' the coordinator settings.
''' </summary>
Public Class frmLabelSetup

    Private Sub frmLabelSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = 300 : Me.Top = 100
        CheckBox1.Checked = UseLabelText(nx)
        TextBox1.Text = LabelText(nx)
        CheckBox2.Checked = UseLabelBarCode(nx)
        TextBox2.Text = koord.BarCodeFont
    End Sub

    Private Sub frmLabelSetup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fLabelSetup = Nothing
    End Sub

    ''' <summary>An own text needs some text, and a barcode needs a font name.</summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If CheckBox1.Checked AndAlso Len(TextBox1.Text.Trim) = 0 Then System.Media.SystemSounds.Beep.Play() : TextBox1.Focus() : Exit Sub
        If CheckBox2.Checked AndAlso Len(TextBox2.Text.Trim) = 0 Then System.Media.SystemSounds.Beep.Play() : TextBox2.Focus() : Exit Sub
        UseLabelText(nx) = CheckBox1.Checked
        LabelText(nx) = TextBox1.Text.Trim
        UseLabelBarCode(nx) = CheckBox2.Checked
        If CheckBox2.Checked Then
            koord.BarCodeFont = TextBox2.Text.Trim
            SaveCoord()
        End If
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
