<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDrop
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
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(240, 18)
        Me.Label1.Text = "Active players"
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Location = New System.Drawing.Point(8, 28)
        Me.ListBox1.Size = New System.Drawing.Size(240, 316)
        Me.ListBox1.Sorted = True
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(352, 8)
        Me.Label2.Size = New System.Drawing.Size(240, 18)
        Me.Label2.Text = "Dropped after this round"
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Location = New System.Drawing.Point(352, 28)
        Me.ListBox2.Size = New System.Drawing.Size(240, 316)
        Me.ListBox2.Sorted = True
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(256, 120)
        Me.Button1.Size = New System.Drawing.Size(88, 24)
        Me.Button1.Text = "&Drop >"
        Me.Button3.Name = "Button3"
        Me.Button3.Location = New System.Drawing.Point(256, 152)
        Me.Button3.Size = New System.Drawing.Size(88, 24)
        Me.Button3.Text = "< &Undrop"
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(504, 352)
        Me.Button2.Size = New System.Drawing.Size(88, 24)
        Me.Button2.Text = "&Close"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.ListBox1, Me.Label2, Me.ListBox2, Me.Button1, Me.Button3, Me.Button2})
        Me.ClientSize = New System.Drawing.Size(600, 384)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Name = "frmDrop"
        Me.Text = "Drops"
        Me.ResumeLayout(False)
    End Sub
End Class
