<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLabelSetup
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
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Location = New System.Drawing.Point(8, 8)
        Me.CheckBox1.Size = New System.Drawing.Size(360, 20)
        Me.CheckBox1.Text = "Own text instead of the format"
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Location = New System.Drawing.Point(26, 30)
        Me.TextBox1.Size = New System.Drawing.Size(342, 20)
        Me.TextBox1.MaxLength = 40
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Location = New System.Drawing.Point(8, 60)
        Me.CheckBox2.Size = New System.Drawing.Size(360, 20)
        Me.CheckBox2.Text = "Print the DCI number as a barcode"
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(26, 86)
        Me.Label1.Size = New System.Drawing.Size(100, 18)
        Me.Label1.Text = "Barcode font"
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Location = New System.Drawing.Point(128, 84)
        Me.TextBox2.Size = New System.Drawing.Size(240, 20)
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(8, 116)
        Me.Button1.Size = New System.Drawing.Size(88, 24)
        Me.Button1.Text = "&OK"
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(280, 116)
        Me.Button2.Size = New System.Drawing.Size(88, 24)
        Me.Button2.Text = "&Close"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CheckBox1, Me.TextBox1, Me.CheckBox2, Me.Label1, Me.TextBox2, Me.Button1, Me.Button2})
        Me.ClientSize = New System.Drawing.Size(376, 148)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Name = "frmLabelSetup"
        Me.Text = "Label setup"
        Me.ResumeLayout(False)
    End Sub
End Class
