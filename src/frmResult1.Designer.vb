<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResult1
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
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents AxMSFlexGrid1 As AxMSFlexGridLib.AxMSFlexGrid
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Button2 = New System.Windows.Forms.Button
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.AxMSFlexGrid1 = New AxMSFlexGridLib.AxMSFlexGrid
        CType(Me.AxMSFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(8, 8)
        Me.Button2.Size = New System.Drawing.Size(160, 24)
        Me.Button2.Text = "Button2"
        Me.Controls.Add(Me.Button2)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Location = New System.Drawing.Point(8, 38)
        Me.CheckBox7.Size = New System.Drawing.Size(160, 24)
        Me.CheckBox7.Text = "CheckBox7"
        Me.Controls.Add(Me.CheckBox7)
        Me.AxMSFlexGrid1.Name = "AxMSFlexGrid1"
        Me.AxMSFlexGrid1.Location = New System.Drawing.Point(8, 68)
        Me.AxMSFlexGrid1.Size = New System.Drawing.Size(560, 300)
        Me.Controls.Add(Me.AxMSFlexGrid1)
        CType(Me.AxMSFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientSize = New System.Drawing.Size(576, 384)
        Me.Name = "frmResult1"
        Me.Text = "frmResult1"
        Me.ResumeLayout(False)
    End Sub
End Class
