<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKlokke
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
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' The time left in large figures; below it the round's minutes, Start/Stop and Reset.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(344, 88)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 48.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Text = "50:00"
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(8, 110)
        Me.Label2.Size = New System.Drawing.Size(70, 18)
        Me.Label2.Text = "Minutes"
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Location = New System.Drawing.Point(80, 108)
        Me.TextBox1.Size = New System.Drawing.Size(48, 20)
        Me.TextBox1.MaxLength = 3
        Me.TextBox1.Text = "50"
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(196, 106)
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.Text = "&Start"
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(277, 106)
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.Text = "&Reset"
        Me.Timer1.Interval = 250
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.ClientSize = New System.Drawing.Size(360, 140)
        Me.MaximizeBox = False
        Me.Name = "frmKlokke"
        Me.Text = "Round Clock"
        Me.ResumeLayout(False)
    End Sub
End Class
