<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateA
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
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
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
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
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
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Label9.Name = "Label9"
        Me.Label9.Location = New System.Drawing.Point(8, 8)
        Me.Label9.Size = New System.Drawing.Size(156, 20)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Format"
        Me.Controls.Add(Me.Label9)
        Me.Label8.Name = "Label8"
        Me.Label8.Location = New System.Drawing.Point(168, 8)
        Me.Label8.Size = New System.Drawing.Size(264, 20)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = ""
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Controls.Add(Me.Label8)
        Me.Label7.Name = "Label7"
        Me.Label7.Location = New System.Drawing.Point(400, 30)
        Me.Label7.Size = New System.Drawing.Size(32, 20)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = ""
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Controls.Add(Me.Label7)
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(8, 39)
        Me.Label1.Size = New System.Drawing.Size(156, 20)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Tournament name"
        Me.Controls.Add(Me.Label1)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Location = New System.Drawing.Point(168, 36)
        Me.TextBox1.Size = New System.Drawing.Size(200, 20)
        Me.TextBox1.TabIndex = 4
        Me.TextBox1.Text = ""
        Me.Controls.Add(Me.TextBox1)
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(8, 67)
        Me.Label2.Size = New System.Drawing.Size(156, 20)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Start date (MM/DD/YY)"
        Me.Controls.Add(Me.Label2)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Location = New System.Drawing.Point(168, 64)
        Me.TextBox2.Size = New System.Drawing.Size(80, 20)
        Me.TextBox2.TabIndex = 6
        Me.TextBox2.Text = ""
        Me.Controls.Add(Me.TextBox2)
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(8, 95)
        Me.Label3.Size = New System.Drawing.Size(156, 20)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "End date (MM/DD/YY)"
        Me.Controls.Add(Me.Label3)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Location = New System.Drawing.Point(168, 92)
        Me.TextBox3.Size = New System.Drawing.Size(80, 20)
        Me.TextBox3.TabIndex = 8
        Me.TextBox3.Text = ""
        Me.Controls.Add(Me.TextBox3)
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(8, 123)
        Me.Label4.Size = New System.Drawing.Size(156, 20)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Sanctioning number"
        Me.Controls.Add(Me.Label4)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Location = New System.Drawing.Point(168, 120)
        Me.TextBox4.Size = New System.Drawing.Size(200, 20)
        Me.TextBox4.TabIndex = 10
        Me.TextBox4.Text = ""
        Me.Controls.Add(Me.TextBox4)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Location = New System.Drawing.Point(168, 146)
        Me.CheckBox1.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox1.TabIndex = 11
        Me.CheckBox1.Text = "Sanctioned event"
        Me.CheckBox1.Checked = True
        Me.Controls.Add(Me.CheckBox1)
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(8, 175)
        Me.Label5.Size = New System.Drawing.Size(156, 20)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Organizer name"
        Me.Controls.Add(Me.Label5)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Location = New System.Drawing.Point(168, 172)
        Me.TextBox5.Size = New System.Drawing.Size(200, 20)
        Me.TextBox5.TabIndex = 13
        Me.TextBox5.Text = ""
        Me.Controls.Add(Me.TextBox5)
        Me.Label6.Name = "Label6"
        Me.Label6.Location = New System.Drawing.Point(8, 203)
        Me.Label6.Size = New System.Drawing.Size(156, 20)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Organizer DCI number"
        Me.Controls.Add(Me.Label6)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Location = New System.Drawing.Point(168, 200)
        Me.TextBox6.Size = New System.Drawing.Size(100, 20)
        Me.TextBox6.TabIndex = 15
        Me.TextBox6.Text = ""
        Me.Controls.Add(Me.TextBox6)
        Me.Label10.Name = "Label10"
        Me.Label10.Location = New System.Drawing.Point(8, 231)
        Me.Label10.Size = New System.Drawing.Size(156, 20)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Number of rounds"
        Me.Controls.Add(Me.Label10)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Location = New System.Drawing.Point(168, 228)
        Me.TextBox7.Size = New System.Drawing.Size(40, 20)
        Me.TextBox7.TabIndex = 17
        Me.TextBox7.Text = ""
        Me.Controls.Add(Me.TextBox7)
        Me.Label11.Name = "Label11"
        Me.Label11.Location = New System.Drawing.Point(8, 259)
        Me.Label11.Size = New System.Drawing.Size(156, 20)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "Pairing"
        Me.Controls.Add(Me.Label11)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Location = New System.Drawing.Point(168, 256)
        Me.RadioButton1.Size = New System.Drawing.Size(200, 20)
        Me.RadioButton1.TabIndex = 19
        Me.RadioButton1.Text = "Swiss"
        Me.RadioButton1.Checked = True
        Me.Controls.Add(Me.RadioButton1)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Location = New System.Drawing.Point(168, 278)
        Me.RadioButton2.Size = New System.Drawing.Size(200, 20)
        Me.RadioButton2.TabIndex = 20
        Me.RadioButton2.Text = "Single elimination"
        Me.Controls.Add(Me.RadioButton2)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Location = New System.Drawing.Point(168, 300)
        Me.RadioButton3.Size = New System.Drawing.Size(200, 20)
        Me.RadioButton3.TabIndex = 21
        Me.RadioButton3.Text = "Double elimination"
        Me.Controls.Add(Me.RadioButton3)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Location = New System.Drawing.Point(168, 322)
        Me.RadioButton4.Size = New System.Drawing.Size(200, 20)
        Me.RadioButton4.TabIndex = 22
        Me.RadioButton4.Text = "Manual entry"
        Me.Controls.Add(Me.RadioButton4)
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(168, 354)
        Me.Button1.Size = New System.Drawing.Size(96, 26)
        Me.Button1.TabIndex = 23
        Me.Button1.Text = "Create"
        Me.Controls.Add(Me.Button1)
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(272, 354)
        Me.Button2.Size = New System.Drawing.Size(96, 26)
        Me.Button2.TabIndex = 24
        Me.Button2.Text = "Cancel"
        Me.Controls.Add(Me.Button2)
        Me.ClientSize = New System.Drawing.Size(440, 390)
        Me.KeyPreview = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmCreateA"
        Me.Text = "Create Tournament"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
