<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlayerImport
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
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(8, 10)
        Me.Label1.Size = New System.Drawing.Size(60, 18)
        Me.Label1.Text = "File"
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Location = New System.Drawing.Point(70, 8)
        Me.TextBox1.Size = New System.Drawing.Size(300, 20)
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(376, 6)
        Me.Button1.Size = New System.Drawing.Size(80, 24)
        Me.Button1.Text = "&Browse..."
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(8, 38)
        Me.Label2.Size = New System.Drawing.Size(448, 32)
        Me.Label2.Text = "A text file, one player a line: DCI number, first name, last name and, if wanted, country code and byes, separated by tabs."
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(8, 78)
        Me.Button2.Size = New System.Drawing.Size(88, 24)
        Me.Button2.Text = "&Import"
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(110, 82)
        Me.Label3.Size = New System.Drawing.Size(70, 18)
        Me.Label3.Text = "Imported"
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Location = New System.Drawing.Point(180, 80)
        Me.TextBox2.Size = New System.Drawing.Size(50, 20)
        Me.TextBox2.ReadOnly = True
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(244, 82)
        Me.Label4.Size = New System.Drawing.Size(70, 18)
        Me.Label4.Text = "Skipped"
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Location = New System.Drawing.Point(314, 80)
        Me.TextBox3.Size = New System.Drawing.Size(50, 20)
        Me.TextBox3.ReadOnly = True
        Me.Button3.Name = "Button3"
        Me.Button3.Location = New System.Drawing.Point(376, 78)
        Me.Button3.Size = New System.Drawing.Size(80, 24)
        Me.Button3.Text = "&Close"
        Me.OpenFileDialog1.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TextBox1, Me.Button1, Me.Label2, Me.Button2, Me.Label3, _
            Me.TextBox2, Me.Label4, Me.TextBox3, Me.Button3})
        Me.ClientSize = New System.Drawing.Size(464, 110)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Name = "frmPlayerImport"
        Me.Text = "Import pre-registrations"
        Me.ResumeLayout(False)
    End Sub
End Class
