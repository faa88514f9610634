<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReadMeW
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
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    ''' <summary>The text, read only, filling the window.</summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.RichTextBox1.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.Controls.Add(Me.RichTextBox1)
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Name = "frmReadMeW"
        Me.Text = "ReadMe"
        Me.ResumeLayout(False)
    End Sub
End Class
