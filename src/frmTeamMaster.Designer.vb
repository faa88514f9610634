<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTeamMaster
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
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Button2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Location = New System.Drawing.Point(8, 8)
        Me.ListView1.Size = New System.Drawing.Size(504, 400)
        Me.ListView1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Columns.Add("#", 50)
        Me.ListView1.Columns.Add("Team", 220)
        Me.ListView1.Columns.Add("DCI number", 110)
        Me.ListView1.Columns.Add("Country", 100)
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(424, 416)
        Me.Button2.Size = New System.Drawing.Size(88, 24)
        Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.Button2.Text = "&Close"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ListView1, Me.Button2})
        Me.ClientSize = New System.Drawing.Size(520, 448)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Name = "frmTeamMaster"
        Me.Text = "Team Master List"
        Me.ResumeLayout(False)
    End Sub
End Class
