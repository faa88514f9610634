<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSideCreate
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
    Friend WithEvents Button2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(8, 8)
        Me.Button2.Size = New System.Drawing.Size(160, 24)
        Me.Button2.Text = "Button2"
        Me.Controls.Add(Me.Button2)
        Me.ClientSize = New System.Drawing.Size(376, 120)
        Me.Name = "frmSideCreate"
        Me.Text = "frmSideCreate"
        Me.ResumeLayout(False)
    End Sub
End Class
