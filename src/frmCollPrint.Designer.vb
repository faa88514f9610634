<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCollPrint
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
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Location = New System.Drawing.Point(8, 8)
        Me.CheckBox5.Size = New System.Drawing.Size(160, 24)
        Me.CheckBox5.Text = "CheckBox5"
        Me.Controls.Add(Me.CheckBox5)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Location = New System.Drawing.Point(8, 38)
        Me.CheckBox6.Size = New System.Drawing.Size(160, 24)
        Me.CheckBox6.Text = "CheckBox6"
        Me.Controls.Add(Me.CheckBox6)
        Me.ClientSize = New System.Drawing.Size(376, 120)
        Me.Name = "frmCollPrint"
        Me.Text = "frmCollPrint"
        Me.ResumeLayout(False)
    End Sub
End Class
