<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSideComposite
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
    Friend WithEvents Command2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Command2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Command2.Name = "Command2"
        Me.Command2.Location = New System.Drawing.Point(8, 8)
        Me.Command2.Size = New System.Drawing.Size(160, 24)
        Me.Command2.Text = "Command2"
        Me.Controls.Add(Me.Command2)
        Me.ClientSize = New System.Drawing.Size(376, 120)
        Me.Name = "frmSideComposite"
        Me.Text = "frmSideComposite"
        Me.ResumeLayout(False)
    End Sub
End Class
