<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPenalties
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
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Location = New System.Drawing.Point(8, 8)
        Me.ListView1.Size = New System.Drawing.Size(664, 200)
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HideSelection = False
        Me.ListView1.MultiSelect = False
        Me.ListView1.Columns.Add("Round", 50)
        Me.ListView1.Columns.Add("No.", 40)
        Me.ListView1.Columns.Add("Player", 140)
        Me.ListView1.Columns.Add("Infraction", 140)
        Me.ListView1.Columns.Add("Penalty", 90)
        Me.ListView1.Columns.Add("Points", 50)
        Me.ListView1.Columns.Add("Judge", 130)
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(8, 220)
        Me.Label1.Size = New System.Drawing.Size(100, 18)
        Me.Label1.Text = "Player number"
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Location = New System.Drawing.Point(110, 218)
        Me.TextBox1.Size = New System.Drawing.Size(50, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(168, 220)
        Me.Label2.Size = New System.Drawing.Size(230, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(8, 246)
        Me.Label3.Size = New System.Drawing.Size(100, 18)
        Me.Label3.Text = "Round"
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Location = New System.Drawing.Point(110, 244)
        Me.TextBox2.Size = New System.Drawing.Size(50, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(8, 272)
        Me.Label4.Size = New System.Drawing.Size(100, 18)
        Me.Label4.Text = "Infraction"
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Location = New System.Drawing.Point(110, 270)
        Me.ComboBox1.Size = New System.Drawing.Size(288, 21)
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(8, 298)
        Me.Label5.Size = New System.Drawing.Size(100, 18)
        Me.Label5.Text = "Penalty"
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Location = New System.Drawing.Point(110, 296)
        Me.ComboBox2.Size = New System.Drawing.Size(160, 21)
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Items.AddRange(New Object() {"Warning", "Game Loss", "Match Loss", "Disqualification"})
        Me.Label6.Name = "Label6"
        Me.Label6.Location = New System.Drawing.Point(8, 324)
        Me.Label6.Size = New System.Drawing.Size(100, 18)
        Me.Label6.Text = "Point loss"
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Location = New System.Drawing.Point(110, 322)
        Me.TextBox3.Size = New System.Drawing.Size(50, 20)
        Me.TextBox3.Text = "0"
        Me.Label7.Name = "Label7"
        Me.Label7.Location = New System.Drawing.Point(408, 220)
        Me.Label7.Size = New System.Drawing.Size(70, 18)
        Me.Label7.Text = "Judge"
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Location = New System.Drawing.Point(480, 218)
        Me.ComboBox3.Size = New System.Drawing.Size(192, 21)
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label8.Name = "Label8"
        Me.Label8.Location = New System.Drawing.Point(408, 246)
        Me.Label8.Size = New System.Drawing.Size(70, 18)
        Me.Label8.Text = "Comment"
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Location = New System.Drawing.Point(480, 244)
        Me.TextBox4.Size = New System.Drawing.Size(192, 98)
        Me.TextBox4.Multiline = True
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(8, 356)
        Me.Button1.Size = New System.Drawing.Size(90, 24)
        Me.Button1.Text = "&Give"
        Me.Button3.Name = "Button3"
        Me.Button3.Location = New System.Drawing.Point(104, 356)
        Me.Button3.Size = New System.Drawing.Size(90, 24)
        Me.Button3.Text = "C&hange"
        Me.Button4.Name = "Button4"
        Me.Button4.Location = New System.Drawing.Point(200, 356)
        Me.Button4.Size = New System.Drawing.Size(90, 24)
        Me.Button4.Text = "&Delete"
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(582, 356)
        Me.Button2.Size = New System.Drawing.Size(90, 24)
        Me.Button2.Text = "&Close"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ListView1, Me.Label1, Me.TextBox1, Me.Label2, Me.Label3, _
            Me.TextBox2, Me.Label4, Me.ComboBox1, Me.Label5, Me.ComboBox2, Me.Label6, Me.TextBox3, Me.Label7, Me.ComboBox3, _
            Me.Label8, Me.TextBox4, Me.Button1, Me.Button3, Me.Button4, Me.Button2})
        Me.ClientSize = New System.Drawing.Size(680, 388)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Name = "frmPenalties"
        Me.Text = "Penalties"
        Me.ResumeLayout(False)
    End Sub
End Class
