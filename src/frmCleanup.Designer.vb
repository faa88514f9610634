<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCleanup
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
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(424, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Tick the tournaments whose files are to be deleted."
        Me.Controls.Add(Me.Label1)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Location = New System.Drawing.Point(8, 32)
        Me.CheckedListBox1.Size = New System.Drawing.Size(424, 228)
        Me.CheckedListBox1.TabIndex = 1
        Me.CheckedListBox1.CheckOnClick = True
        Me.CheckedListBox1.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.Controls.Add(Me.CheckedListBox1)
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(232, 268)
        Me.Button1.Size = New System.Drawing.Size(96, 26)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Delete"
        Me.Controls.Add(Me.Button1)
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(336, 268)
        Me.Button2.Size = New System.Drawing.Size(96, 26)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Close"
        Me.Controls.Add(Me.Button2)
        Me.ClientSize = New System.Drawing.Size(440, 302)
        Me.KeyPreview = True
        Me.Name = "frmCleanup"
        Me.Text = "Clean-up"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
