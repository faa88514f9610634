<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCertification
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
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(344, 36)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "The certification is printed at the foot of every page of this event's printouts."
        Me.Controls.Add(Me.Label1)
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(8, 51)
        Me.Label2.Size = New System.Drawing.Size(150, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Certified by"
        Me.Controls.Add(Me.Label2)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Location = New System.Drawing.Point(160, 48)
        Me.TextBox1.Size = New System.Drawing.Size(192, 20)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.Text = ""
        Me.Controls.Add(Me.TextBox1)
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(8, 77)
        Me.Label3.Size = New System.Drawing.Size(150, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "DCI number"
        Me.Controls.Add(Me.Label3)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Location = New System.Drawing.Point(160, 74)
        Me.TextBox2.Size = New System.Drawing.Size(100, 20)
        Me.TextBox2.TabIndex = 4
        Me.TextBox2.Text = ""
        Me.Controls.Add(Me.TextBox2)
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(152, 110)
        Me.Button1.Size = New System.Drawing.Size(96, 26)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Certify"
        Me.Controls.Add(Me.Button1)
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(256, 110)
        Me.Button2.Size = New System.Drawing.Size(96, 26)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "Close"
        Me.Controls.Add(Me.Button2)
        Me.ClientSize = New System.Drawing.Size(360, 144)
        Me.KeyPreview = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmCertification"
        Me.Text = "DCI Certification"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
