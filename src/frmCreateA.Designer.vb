<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateA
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
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        Me.Label7.Name = "Label7"
        Me.Label7.Location = New System.Drawing.Point(8, 8)
        Me.Label7.Size = New System.Drawing.Size(160, 24)
        Me.Label7.Text = "Label7"
        Me.Controls.Add(Me.Label7)
        Me.Label8.Name = "Label8"
        Me.Label8.Location = New System.Drawing.Point(8, 38)
        Me.Label8.Size = New System.Drawing.Size(160, 24)
        Me.Label8.Text = "Label8"
        Me.Controls.Add(Me.Label8)
        Me.ClientSize = New System.Drawing.Size(376, 120)
        Me.Name = "frmCreateA"
        Me.Text = "frmCreateA"
        Me.ResumeLayout(False)
    End Sub
End Class
