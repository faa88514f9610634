<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetup
    Inherits System.Windows.Forms.Form
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.CheckBox8 = New System.Windows.Forms.CheckBox
        Me.CheckBox9 = New System.Windows.Forms.CheckBox
        Me.CheckBox10 = New System.Windows.Forms.CheckBox
        Me.CheckBox11 = New System.Windows.Forms.CheckBox
        Me.CheckBox12 = New System.Windows.Forms.CheckBox
        Me.CheckBox13 = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Size = New System.Drawing.Size(140, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Tournament name"
        Me.Controls.Add(Me.Label1)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Location = New System.Drawing.Point(152, 8)
        Me.TextBox1.Size = New System.Drawing.Size(260, 20)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = ""
        Me.Controls.Add(Me.TextBox1)
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(8, 37)
        Me.Label2.Size = New System.Drawing.Size(140, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Start date (MM/DD/YY)"
        Me.Controls.Add(Me.Label2)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Location = New System.Drawing.Point(152, 34)
        Me.TextBox2.Size = New System.Drawing.Size(80, 20)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Text = ""
        Me.Controls.Add(Me.TextBox2)
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(8, 63)
        Me.Label3.Size = New System.Drawing.Size(140, 20)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "End date (MM/DD/YY)"
        Me.Controls.Add(Me.Label3)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Location = New System.Drawing.Point(152, 60)
        Me.TextBox3.Size = New System.Drawing.Size(80, 20)
        Me.TextBox3.TabIndex = 5
        Me.TextBox3.Text = ""
        Me.Controls.Add(Me.TextBox3)
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(8, 89)
        Me.Label4.Size = New System.Drawing.Size(140, 20)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Sanctioning number"
        Me.Controls.Add(Me.Label4)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Location = New System.Drawing.Point(152, 86)
        Me.TextBox4.Size = New System.Drawing.Size(180, 20)
        Me.TextBox4.TabIndex = 7
        Me.TextBox4.Text = ""
        Me.Controls.Add(Me.TextBox4)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Location = New System.Drawing.Point(152, 112)
        Me.CheckBox1.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox1.TabIndex = 8
        Me.CheckBox1.Text = "Sanctioned event"
        Me.Controls.Add(Me.CheckBox1)
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(8, 141)
        Me.Label5.Size = New System.Drawing.Size(140, 20)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Address"
        Me.Controls.Add(Me.Label5)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Location = New System.Drawing.Point(152, 138)
        Me.TextBox5.Size = New System.Drawing.Size(260, 20)
        Me.TextBox5.TabIndex = 10
        Me.TextBox5.Text = ""
        Me.Controls.Add(Me.TextBox5)
        Me.Label6.Name = "Label6"
        Me.Label6.Location = New System.Drawing.Point(8, 167)
        Me.Label6.Size = New System.Drawing.Size(140, 20)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = ""
        Me.Controls.Add(Me.Label6)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Location = New System.Drawing.Point(152, 164)
        Me.TextBox6.Size = New System.Drawing.Size(260, 20)
        Me.TextBox6.TabIndex = 12
        Me.TextBox6.Text = ""
        Me.Controls.Add(Me.TextBox6)
        Me.Label7.Name = "Label7"
        Me.Label7.Location = New System.Drawing.Point(8, 193)
        Me.Label7.Size = New System.Drawing.Size(140, 20)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "City"
        Me.Controls.Add(Me.Label7)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Location = New System.Drawing.Point(152, 190)
        Me.TextBox7.Size = New System.Drawing.Size(180, 20)
        Me.TextBox7.TabIndex = 14
        Me.TextBox7.Text = ""
        Me.Controls.Add(Me.TextBox7)
        Me.Label8.Name = "Label8"
        Me.Label8.Location = New System.Drawing.Point(8, 219)
        Me.Label8.Size = New System.Drawing.Size(140, 20)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Region"
        Me.Controls.Add(Me.Label8)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Location = New System.Drawing.Point(152, 216)
        Me.TextBox8.Size = New System.Drawing.Size(80, 20)
        Me.TextBox8.TabIndex = 16
        Me.TextBox8.Text = ""
        Me.Controls.Add(Me.TextBox8)
        Me.Label9.Name = "Label9"
        Me.Label9.Location = New System.Drawing.Point(8, 245)
        Me.Label9.Size = New System.Drawing.Size(140, 20)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Zip code"
        Me.Controls.Add(Me.Label9)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Location = New System.Drawing.Point(152, 242)
        Me.TextBox9.Size = New System.Drawing.Size(80, 20)
        Me.TextBox9.TabIndex = 18
        Me.TextBox9.Text = ""
        Me.Controls.Add(Me.TextBox9)
        Me.Label10.Name = "Label10"
        Me.Label10.Location = New System.Drawing.Point(8, 271)
        Me.Label10.Size = New System.Drawing.Size(140, 20)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Country code"
        Me.Controls.Add(Me.Label10)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Location = New System.Drawing.Point(152, 268)
        Me.TextBox10.Size = New System.Drawing.Size(50, 20)
        Me.TextBox10.TabIndex = 20
        Me.TextBox10.Text = ""
        Me.Controls.Add(Me.TextBox10)
        Me.Label11.Name = "Label11"
        Me.Label11.Location = New System.Drawing.Point(8, 297)
        Me.Label11.Size = New System.Drawing.Size(140, 20)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Organizer name"
        Me.Controls.Add(Me.Label11)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Location = New System.Drawing.Point(152, 294)
        Me.TextBox11.Size = New System.Drawing.Size(260, 20)
        Me.TextBox11.TabIndex = 22
        Me.TextBox11.Text = ""
        Me.Controls.Add(Me.TextBox11)
        Me.Label12.Name = "Label12"
        Me.Label12.Location = New System.Drawing.Point(8, 323)
        Me.Label12.Size = New System.Drawing.Size(140, 20)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "Organizer DCI number"
        Me.Controls.Add(Me.Label12)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Location = New System.Drawing.Point(152, 320)
        Me.TextBox12.Size = New System.Drawing.Size(100, 20)
        Me.TextBox12.TabIndex = 24
        Me.TextBox12.Text = ""
        Me.Controls.Add(Me.TextBox12)
        Me.Label13.Name = "Label13"
        Me.Label13.Location = New System.Drawing.Point(8, 349)
        Me.Label13.Size = New System.Drawing.Size(140, 20)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "Head judge name"
        Me.Controls.Add(Me.Label13)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Location = New System.Drawing.Point(152, 346)
        Me.TextBox13.Size = New System.Drawing.Size(260, 20)
        Me.TextBox13.TabIndex = 26
        Me.TextBox13.Text = ""
        Me.Controls.Add(Me.TextBox13)
        Me.Label14.Name = "Label14"
        Me.Label14.Location = New System.Drawing.Point(8, 375)
        Me.Label14.Size = New System.Drawing.Size(140, 20)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "Head judge DCI number"
        Me.Controls.Add(Me.Label14)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Location = New System.Drawing.Point(152, 372)
        Me.TextBox14.Size = New System.Drawing.Size(100, 20)
        Me.TextBox14.TabIndex = 28
        Me.TextBox14.Text = ""
        Me.Controls.Add(Me.TextBox14)
        Me.Label15.Name = "Label15"
        Me.Label15.Location = New System.Drawing.Point(8, 401)
        Me.Label15.Size = New System.Drawing.Size(140, 20)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "Number of rounds"
        Me.Controls.Add(Me.Label15)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Location = New System.Drawing.Point(152, 398)
        Me.TextBox15.Size = New System.Drawing.Size(40, 20)
        Me.TextBox15.TabIndex = 30
        Me.TextBox15.Text = ""
        Me.Controls.Add(Me.TextBox15)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Location = New System.Drawing.Point(428, 8)
        Me.CheckBox2.Size = New System.Drawing.Size(236, 20)
        Me.CheckBox2.TabIndex = 31
        Me.CheckBox2.Text = "Swiss Skin format"
        Me.Controls.Add(Me.CheckBox2)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Location = New System.Drawing.Point(428, 34)
        Me.CheckBox3.Size = New System.Drawing.Size(236, 20)
        Me.CheckBox3.TabIndex = 32
        Me.CheckBox3.Text = "Pro flag"
        Me.Controls.Add(Me.CheckBox3)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Location = New System.Drawing.Point(428, 60)
        Me.CheckBox4.Size = New System.Drawing.Size(236, 20)
        Me.CheckBox4.TabIndex = 33
        Me.CheckBox4.Text = "Age groups"
        Me.Controls.Add(Me.CheckBox4)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Location = New System.Drawing.Point(428, 86)
        Me.CheckBox5.Size = New System.Drawing.Size(236, 20)
        Me.CheckBox5.TabIndex = 34
        Me.CheckBox5.Text = "Player country codes"
        Me.Controls.Add(Me.CheckBox5)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Location = New System.Drawing.Point(428, 112)
        Me.CheckBox6.Size = New System.Drawing.Size(236, 20)
        Me.CheckBox6.TabIndex = 35
        Me.CheckBox6.Text = "Swiss spread codes"
        Me.Controls.Add(Me.CheckBox6)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Location = New System.Drawing.Point(428, 138)
        Me.CheckBox7.Size = New System.Drawing.Size(236, 20)
        Me.CheckBox7.TabIndex = 36
        Me.CheckBox7.Text = "Cell phone alerts"
        Me.Controls.Add(Me.CheckBox7)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Location = New System.Drawing.Point(428, 164)
        Me.CheckBox8.Size = New System.Drawing.Size(236, 20)
        Me.CheckBox8.TabIndex = 37
        Me.CheckBox8.Text = "E-mail alerts"
        Me.Controls.Add(Me.CheckBox8)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Location = New System.Drawing.Point(428, 216)
        Me.CheckBox9.Size = New System.Drawing.Size(236, 20)
        Me.CheckBox9.TabIndex = 39
        Me.CheckBox9.Text = "Prize support required"
        Me.Controls.Add(Me.CheckBox9)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Location = New System.Drawing.Point(428, 242)
        Me.CheckBox10.Size = New System.Drawing.Size(236, 20)
        Me.CheckBox10.TabIndex = 40
        Me.CheckBox10.Text = "Deck check used"
        Me.Controls.Add(Me.CheckBox10)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Location = New System.Drawing.Point(428, 268)
        Me.CheckBox11.Size = New System.Drawing.Size(236, 20)
        Me.CheckBox11.TabIndex = 41
        Me.CheckBox11.Text = "Deck swap"
        Me.Controls.Add(Me.CheckBox11)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Location = New System.Drawing.Point(428, 294)
        Me.CheckBox12.Size = New System.Drawing.Size(236, 20)
        Me.CheckBox12.TabIndex = 42
        Me.CheckBox12.Text = "Deck verification"
        Me.Controls.Add(Me.CheckBox12)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Location = New System.Drawing.Point(428, 190)
        Me.CheckBox13.Size = New System.Drawing.Size(236, 20)
        Me.CheckBox13.TabIndex = 38
        Me.CheckBox13.Text = "Names as last name, first name"
        Me.Controls.Add(Me.CheckBox13)
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(152, 432)
        Me.Button1.Size = New System.Drawing.Size(96, 26)
        Me.Button1.TabIndex = 43
        Me.Button1.Text = "OK"
        Me.Controls.Add(Me.Button1)
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(256, 432)
        Me.Button2.Size = New System.Drawing.Size(96, 26)
        Me.Button2.TabIndex = 44
        Me.Button2.Text = "Close"
        Me.Controls.Add(Me.Button2)
        Me.ClientSize = New System.Drawing.Size(672, 468)
        Me.KeyPreview = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmSetup"
        Me.Text = "Tournament Setup"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
