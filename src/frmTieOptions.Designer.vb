<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTieOptions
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
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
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
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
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
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Label12.Name = "Label12"
        Me.Label12.Location = New System.Drawing.Point(8, 8)
        Me.Label12.Size = New System.Drawing.Size(150, 20)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Match points"
        Me.Controls.Add(Me.Label12)
        Me.Label13.Name = "Label13"
        Me.Label13.Location = New System.Drawing.Point(216, 8)
        Me.Label13.Size = New System.Drawing.Size(150, 20)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Tiebreaker points"
        Me.Controls.Add(Me.Label13)
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(8, 35)
        Me.Label1.Size = New System.Drawing.Size(110, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Match won"
        Me.Controls.Add(Me.Label1)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Location = New System.Drawing.Point(120, 32)
        Me.TextBox1.Size = New System.Drawing.Size(40, 20)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.Text = ""
        Me.Controls.Add(Me.TextBox1)
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(8, 61)
        Me.Label2.Size = New System.Drawing.Size(110, 20)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Match drawn"
        Me.Controls.Add(Me.Label2)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Location = New System.Drawing.Point(120, 58)
        Me.TextBox2.Size = New System.Drawing.Size(40, 20)
        Me.TextBox2.TabIndex = 5
        Me.TextBox2.Text = ""
        Me.Controls.Add(Me.TextBox2)
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(8, 87)
        Me.Label3.Size = New System.Drawing.Size(110, 20)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Match lost"
        Me.Controls.Add(Me.Label3)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Location = New System.Drawing.Point(120, 84)
        Me.TextBox3.Size = New System.Drawing.Size(40, 20)
        Me.TextBox3.TabIndex = 7
        Me.TextBox3.Text = ""
        Me.Controls.Add(Me.TextBox3)
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(8, 113)
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Bye"
        Me.Controls.Add(Me.Label4)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Location = New System.Drawing.Point(120, 110)
        Me.TextBox4.Size = New System.Drawing.Size(40, 20)
        Me.TextBox4.TabIndex = 9
        Me.TextBox4.Text = ""
        Me.Controls.Add(Me.TextBox4)
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(8, 139)
        Me.Label5.Size = New System.Drawing.Size(110, 20)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Game won"
        Me.Controls.Add(Me.Label5)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Location = New System.Drawing.Point(120, 136)
        Me.TextBox5.Size = New System.Drawing.Size(40, 20)
        Me.TextBox5.TabIndex = 11
        Me.TextBox5.Text = ""
        Me.Controls.Add(Me.TextBox5)
        Me.Label6.Name = "Label6"
        Me.Label6.Location = New System.Drawing.Point(8, 165)
        Me.Label6.Size = New System.Drawing.Size(110, 20)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Game drawn"
        Me.Controls.Add(Me.Label6)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Location = New System.Drawing.Point(120, 162)
        Me.TextBox6.Size = New System.Drawing.Size(40, 20)
        Me.TextBox6.TabIndex = 13
        Me.TextBox6.Text = ""
        Me.Controls.Add(Me.TextBox6)
        Me.Label7.Name = "Label7"
        Me.Label7.Location = New System.Drawing.Point(8, 191)
        Me.Label7.Size = New System.Drawing.Size(110, 20)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Game lost"
        Me.Controls.Add(Me.Label7)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Location = New System.Drawing.Point(120, 188)
        Me.TextBox7.Size = New System.Drawing.Size(40, 20)
        Me.TextBox7.TabIndex = 15
        Me.TextBox7.Text = ""
        Me.Controls.Add(Me.TextBox7)
        Me.Label8.Name = "Label8"
        Me.Label8.Location = New System.Drawing.Point(216, 35)
        Me.Label8.Size = New System.Drawing.Size(110, 20)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Match won"
        Me.Controls.Add(Me.Label8)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Location = New System.Drawing.Point(328, 32)
        Me.TextBox8.Size = New System.Drawing.Size(40, 20)
        Me.TextBox8.TabIndex = 17
        Me.TextBox8.Text = ""
        Me.Controls.Add(Me.TextBox8)
        Me.Label9.Name = "Label9"
        Me.Label9.Location = New System.Drawing.Point(216, 61)
        Me.Label9.Size = New System.Drawing.Size(110, 20)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Match drawn"
        Me.Controls.Add(Me.Label9)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Location = New System.Drawing.Point(328, 58)
        Me.TextBox9.Size = New System.Drawing.Size(40, 20)
        Me.TextBox9.TabIndex = 19
        Me.TextBox9.Text = ""
        Me.Controls.Add(Me.TextBox9)
        Me.Label10.Name = "Label10"
        Me.Label10.Location = New System.Drawing.Point(216, 87)
        Me.Label10.Size = New System.Drawing.Size(110, 20)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Game won"
        Me.Controls.Add(Me.Label10)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Location = New System.Drawing.Point(328, 84)
        Me.TextBox10.Size = New System.Drawing.Size(40, 20)
        Me.TextBox10.TabIndex = 21
        Me.TextBox10.Text = ""
        Me.Controls.Add(Me.TextBox10)
        Me.Label11.Name = "Label11"
        Me.Label11.Location = New System.Drawing.Point(216, 113)
        Me.Label11.Size = New System.Drawing.Size(110, 20)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Game drawn"
        Me.Controls.Add(Me.Label11)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Location = New System.Drawing.Point(328, 110)
        Me.TextBox11.Size = New System.Drawing.Size(40, 20)
        Me.TextBox11.TabIndex = 23
        Me.TextBox11.Text = ""
        Me.Controls.Add(Me.TextBox11)
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(176, 222)
        Me.Button1.Size = New System.Drawing.Size(96, 26)
        Me.Button1.TabIndex = 24
        Me.Button1.Text = "OK"
        Me.Controls.Add(Me.Button1)
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(280, 222)
        Me.Button2.Size = New System.Drawing.Size(96, 26)
        Me.Button2.TabIndex = 25
        Me.Button2.Text = "Close"
        Me.Controls.Add(Me.Button2)
        Me.ClientSize = New System.Drawing.Size(384, 256)
        Me.KeyPreview = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmTieOptions"
        Me.Text = "Tiebreaker Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
