''' <summary>
''' The alert registrations of the open event (Edit Registrations in the alert window): for each
''' enrolled player his cell phone number and provider and his e-mail address, kept in AP and saved
''' with SaveAP. What the boxes hold when Register is clicked is what the player gets.
''' </summary>
Public Class frmCellPhone2

    Private Sub frmCellPhone2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fCellPhone2 = Nothing
    End Sub

    Private Sub frmCellPhone2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only the alert kinds that the event uses can be registered.
        TextBox1.Enabled = FO(nx).CellPhoneAlert
        ComboBox1.Enabled = FO(nx).CellPhoneAlert
        TextBox2.Enabled = FO(nx).CellEmailAlert
        ListView1.Items.Clear()
        For i As Integer = 1 To asp(nx)
            If Players(i).Enrolled = 1 Then ListView1.Items.Add(New ListViewItem(Row(i)))
        Next
        If ListView1.Items.Count > 0 Then ListView1.Items(0).Selected = True
    End Sub

    ''' <summary>A line of the list: number, name, DCI number, provider, phone, e-mail.</summary>
    Private Function Row(ByVal i As Integer) As String()
        Return New String() {i.ToString, Players(i).FirstName & " " & Players(i).LastName, Players(i).Sanct.ToString, _
            AP(i).carrier, If(AP(i).phone > 0, AP(i).phone.ToString, ""), AP(i).email}
    End Function

    ''' <summary>The number of the player chosen in the list, 0 for none.</summary>
    Private Function Chosen() As Integer
        If ListView1.SelectedItems.Count = 0 Then Return 0
        Return CInt(ListView1.SelectedItems(0).Text)
    End Function

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Dim i As Integer = Chosen()
        If i = 0 Then Exit Sub
        Label1.Text = Players(i).FirstName & " " & Players(i).LastName
        TextBox1.Text = If(AP(i).phone > 0, AP(i).phone.ToString, "")
        ComboBox1.SelectedIndex = ComboBox1.FindStringExact(AP(i).carrier)
        TextBox2.Text = AP(i).email
    End Sub

    ''' <summary>
    ''' Registers the chosen player with what the boxes hold. A phone number is its digits (the
    ''' area code and number: 10) and needs a provider.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer = Chosen()
        If i = 0 Then Exit Sub
        If FO(nx).CellPhoneAlert Then
            Dim phone As String = New String(TextBox1.Text.Where(AddressOf Char.IsDigit).ToArray())
            If Len(phone) > 0 AndAlso Len(phone) <> 10 Then
                MsgBox("A cell phone number has 10 digits: the area code and the number.", MsgBoxStyle.Exclamation)
                TextBox1.Focus()
                Exit Sub
            End If
            If Len(phone) > 0 AndAlso ComboBox1.SelectedIndex < 0 Then
                MsgBox("Choose the player's cell phone provider.", MsgBoxStyle.Exclamation)
                ComboBox1.Focus()
                Exit Sub
            End If
            AP(i).phone = CLng(Val(phone))
            AP(i).carrier = If(AP(i).phone > 0, ComboBox1.Text, "")
            AP(i).id = If(AP(i).phone > 0, i, 0)
        End If
        If FO(nx).CellEmailAlert Then AP(i).email = TextBox2.Text.Trim
        Registered(i)
    End Sub

    ''' <summary>Takes the chosen player off the alert list.</summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim i As Integer = Chosen()
        If i = 0 Then Exit Sub
        AP(i) = New alert_person
        Registered(i)
        ListView1_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>Saves the alert list and shows the player's line as it now stands.</summary>
    Private Sub Registered(ByVal i As Integer)
        frmCellPhone.SaveAP()
        Dim r() As String = Row(i)
        For c As Integer = 3 To 5
            ListView1.SelectedItems(0).SubItems(c).Text = r(c)
        Next
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
