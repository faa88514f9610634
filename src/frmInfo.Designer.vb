<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfo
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
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Location = New System.Drawing.Point(0, 0)
        Me.TextBox1.Size = New System.Drawing.Size(376, 120)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Multiline = True
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Controls.Add(Me.TextBox1)
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(0, 120)
        Me.Button1.Size = New System.Drawing.Size(376, 24)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Close"
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Controls.Add(Me.Button1)
        Me.ClientSize = New System.Drawing.Size(376, 144)
        Me.KeyPreview = True
        Me.Name = "frmInfo"
        Me.Text = "Information"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
