<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCollPrint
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
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    ''' <summary>
    ''' The prints of the round, one check box each (pairings by table, by player or team, the
    ''' standings, the active players or teams), the standings' two options below them, and Print
    ''' and Close.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Location = New System.Drawing.Point(16, 12)
        Me.CheckBox1.Size = New System.Drawing.Size(320, 24)
        Me.CheckBox1.Text = "Pairings by Table"
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Location = New System.Drawing.Point(16, 38)
        Me.CheckBox2.Size = New System.Drawing.Size(320, 24)
        Me.CheckBox2.Text = "Pairings by Player"
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Location = New System.Drawing.Point(16, 64)
        Me.CheckBox3.Size = New System.Drawing.Size(320, 24)
        Me.CheckBox3.Text = "Standings"
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Location = New System.Drawing.Point(16, 90)
        Me.CheckBox4.Size = New System.Drawing.Size(320, 24)
        Me.CheckBox4.Text = "Active Players"
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Location = New System.Drawing.Point(40, 116)
        Me.CheckBox5.Size = New System.Drawing.Size(296, 24)
        Me.CheckBox5.Text = "Dropped players too"
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Location = New System.Drawing.Point(40, 142)
        Me.CheckBox6.Size = New System.Drawing.Size(296, 24)
        Me.CheckBox6.Text = "Tiebreakers"
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(176, 178)
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.Text = "&Print"
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(261, 178)
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.Text = "&Close"
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.ClientSize = New System.Drawing.Size(352, 212)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmCollPrint"
        Me.Text = "Collected Printouts"
        Me.ResumeLayout(False)
    End Sub
End Class
