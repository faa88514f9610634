<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTeamN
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
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Location = New System.Drawing.Point(8, 8)
        Me.TextBox5.Size = New System.Drawing.Size(160, 24)
        Me.Controls.Add(Me.TextBox5)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Location = New System.Drawing.Point(8, 38)
        Me.TextBox8.Size = New System.Drawing.Size(160, 24)
        Me.Controls.Add(Me.TextBox8)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Location = New System.Drawing.Point(8, 68)
        Me.TextBox11.Size = New System.Drawing.Size(160, 24)
        Me.Controls.Add(Me.TextBox11)
        Me.ClientSize = New System.Drawing.Size(376, 120)
        Me.Name = "frmTeamN"
        Me.Text = "frmTeamN"
        Me.ResumeLayout(False)
    End Sub
End Class
