<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResult3
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.Label4.Text = "Score &A"
        Me.Label5.Text = "Score &B"
        Me.Label6.Visible = False
        Me.TextBox4.Visible = False
        Me.Name = "frmResult3"
        Me.ResumeLayout(False)
    End Sub
End Class
