<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSideCreate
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
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Text2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Text3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Text4 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Text5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Text6 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Text7 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Text8 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Text9 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Text10 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Text11 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Text12 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Text5 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Text6 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Text7 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Text8 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Text9 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Text10 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Text11 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Text12 = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 20)
        Me.Label1.Text = "Event name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Text1.Location = New System.Drawing.Point(120, 8)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(248, 20)
        Me.Text1.TabIndex = 0
        Me.Label2.Location = New System.Drawing.Point(8, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 20)
        Me.Label2.Text = "Host event"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Text2.Location = New System.Drawing.Point(120, 34)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(248, 20)
        Me.Text2.TabIndex = 1
        Me.Label3.Location = New System.Drawing.Point(8, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 20)
        Me.Label3.Text = "Address 1"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Text3.Location = New System.Drawing.Point(120, 60)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(248, 20)
        Me.Text3.TabIndex = 2
        Me.Label4.Location = New System.Drawing.Point(8, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 20)
        Me.Label4.Text = "Address 2"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Text4.Location = New System.Drawing.Point(120, 86)
        Me.Text4.Name = "Text4"
        Me.Text4.Size = New System.Drawing.Size(248, 20)
        Me.Text4.TabIndex = 3
        Me.Label5.Location = New System.Drawing.Point(8, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 20)
        Me.Label5.Text = "City"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Text5.Location = New System.Drawing.Point(120, 112)
        Me.Text5.Name = "Text5"
        Me.Text5.Size = New System.Drawing.Size(248, 20)
        Me.Text5.TabIndex = 4
        Me.Label6.Location = New System.Drawing.Point(8, 138)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 20)
        Me.Label6.Text = "Region"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Text6.Location = New System.Drawing.Point(120, 138)
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New System.Drawing.Size(248, 20)
        Me.Text6.TabIndex = 5
        Me.Label7.Location = New System.Drawing.Point(8, 164)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(112, 20)
        Me.Label7.Text = "Zip"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Text7.Location = New System.Drawing.Point(120, 164)
        Me.Text7.Name = "Text7"
        Me.Text7.Size = New System.Drawing.Size(248, 20)
        Me.Text7.TabIndex = 6
        Me.Label8.Location = New System.Drawing.Point(8, 190)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 20)
        Me.Label8.Text = "Date (MM/DD/YY)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Text8.Location = New System.Drawing.Point(120, 190)
        Me.Text8.Name = "Text8"
        Me.Text8.Size = New System.Drawing.Size(248, 20)
        Me.Text8.TabIndex = 7
        Me.Label9.Location = New System.Drawing.Point(8, 216)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(112, 20)
        Me.Label9.Text = "Country code"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Text9.Location = New System.Drawing.Point(120, 216)
        Me.Text9.Name = "Text9"
        Me.Text9.Size = New System.Drawing.Size(248, 20)
        Me.Text9.TabIndex = 8
        Me.Label10.Location = New System.Drawing.Point(8, 242)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 20)
        Me.Label10.Text = "Organization"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Text10.Location = New System.Drawing.Point(120, 242)
        Me.Text10.Name = "Text10"
        Me.Text10.Size = New System.Drawing.Size(248, 20)
        Me.Text10.TabIndex = 9
        Me.Label11.Location = New System.Drawing.Point(8, 268)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(112, 20)
        Me.Label11.Text = "Organizer PIN"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Text11.Location = New System.Drawing.Point(120, 268)
        Me.Text11.Name = "Text11"
        Me.Text11.Size = New System.Drawing.Size(248, 20)
        Me.Text11.TabIndex = 10
        Me.Label12.Location = New System.Drawing.Point(8, 294)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(112, 20)
        Me.Label12.Text = "Organizer name"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Text12.Location = New System.Drawing.Point(120, 294)
        Me.Text12.Name = "Text12"
        Me.Text12.Size = New System.Drawing.Size(248, 20)
        Me.Text12.TabIndex = 11
        Me.CheckBox1.Location = New System.Drawing.Point(120, 320)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(248, 20)
        Me.CheckBox1.TabIndex = 12
        Me.CheckBox1.Text = "Prize for the &runner-up"
        Me.CheckBox2.Location = New System.Drawing.Point(120, 342)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(248, 20)
        Me.CheckBox2.TabIndex = 13
        Me.CheckBox2.Text = "Prizes for &3rd and 4th"
        Me.CheckBox3.Location = New System.Drawing.Point(120, 364)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(248, 20)
        Me.CheckBox3.TabIndex = 14
        Me.CheckBox3.Text = "&Last name first"
        Me.Button1.Location = New System.Drawing.Point(8, 394)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(168, 24)
        Me.Button1.Text = "&Create New Event"
        Me.Button3.Location = New System.Drawing.Point(184, 394)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(168, 24)
        Me.Button3.Text = "&Update Current Event"
        Me.Button2.Location = New System.Drawing.Point(360, 394)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 24)
        Me.Button2.Text = "&Close"
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Text5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Text6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Text7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Text8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Text9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Text10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Text11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Text12)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.ClientSize = New System.Drawing.Size(448, 426)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmSideCreate"
        Me.Text = "Side Event"
        Me.ResumeLayout(False)
    End Sub
End Class
