<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTeamN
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
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    ''' <summary>The team's name and country, then a row of DCI number and names for each seat.</summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(8, 10)
        Me.Label1.Size = New System.Drawing.Size(100, 18)
        Me.Label1.Text = "Team name"
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Location = New System.Drawing.Point(110, 8)
        Me.TextBox1.Size = New System.Drawing.Size(250, 20)
        Me.TextBox1.MaxLength = 28
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(8, 36)
        Me.Label2.Size = New System.Drawing.Size(100, 18)
        Me.Label2.Text = "Country"
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Location = New System.Drawing.Point(110, 34)
        Me.TextBox2.Size = New System.Drawing.Size(50, 20)
        Me.TextBox2.MaxLength = 3
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(30, 62)
        Me.Label3.Size = New System.Drawing.Size(110, 18)
        Me.Label3.Text = "DCI number"
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(142, 62)
        Me.Label4.Size = New System.Drawing.Size(110, 18)
        Me.Label4.Text = "First name"
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(254, 62)
        Me.Label5.Size = New System.Drawing.Size(110, 18)
        Me.Label5.Text = "Last name"
        Me.Label6.Name = "Label6"
        Me.Label6.Location = New System.Drawing.Point(8, 84)
        Me.Label6.Size = New System.Drawing.Size(20, 18)
        Me.Label6.Text = "A"
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Location = New System.Drawing.Point(30, 82)
        Me.TextBox5.Size = New System.Drawing.Size(108, 20)
        Me.TextBox5.MaxLength = 10
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Location = New System.Drawing.Point(142, 82)
        Me.TextBox6.Size = New System.Drawing.Size(108, 20)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Location = New System.Drawing.Point(254, 82)
        Me.TextBox7.Size = New System.Drawing.Size(108, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Location = New System.Drawing.Point(8, 110)
        Me.Label7.Size = New System.Drawing.Size(20, 18)
        Me.Label7.Text = "B"
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Location = New System.Drawing.Point(30, 108)
        Me.TextBox8.Size = New System.Drawing.Size(108, 20)
        Me.TextBox8.MaxLength = 10
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Location = New System.Drawing.Point(142, 108)
        Me.TextBox9.Size = New System.Drawing.Size(108, 20)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Location = New System.Drawing.Point(254, 108)
        Me.TextBox10.Size = New System.Drawing.Size(108, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Location = New System.Drawing.Point(8, 136)
        Me.Label8.Size = New System.Drawing.Size(20, 18)
        Me.Label8.Text = "C"
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Location = New System.Drawing.Point(30, 134)
        Me.TextBox11.Size = New System.Drawing.Size(108, 20)
        Me.TextBox11.MaxLength = 10
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Location = New System.Drawing.Point(142, 134)
        Me.TextBox12.Size = New System.Drawing.Size(108, 20)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Location = New System.Drawing.Point(254, 134)
        Me.TextBox13.Size = New System.Drawing.Size(108, 20)
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(8, 166)
        Me.Button1.Size = New System.Drawing.Size(88, 24)
        Me.Button1.Text = "&Add"
        Me.Button3.Name = "Button3"
        Me.Button3.Location = New System.Drawing.Point(102, 166)
        Me.Button3.Size = New System.Drawing.Size(88, 24)
        Me.Button3.Text = "&Look up"
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(274, 166)
        Me.Button2.Size = New System.Drawing.Size(88, 24)
        Me.Button2.Text = "&Close"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TextBox1, Me.Label2, Me.TextBox2, Me.Label3, Me.Label4, Me.Label5, Me.Label6, Me.TextBox5, Me.TextBox6, _
            Me.TextBox7, Me.Label7, Me.TextBox8, Me.TextBox9, Me.TextBox10, Me.Label8, Me.TextBox11, Me.TextBox12, Me.TextBox13, Me.Button1, _
            Me.Button3, Me.Button2})
        Me.ClientSize = New System.Drawing.Size(370, 198)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Name = "frmTeamN"
        Me.Text = "New team"
        Me.ResumeLayout(False)
    End Sub
End Class
