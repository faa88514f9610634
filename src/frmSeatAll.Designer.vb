<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSeatAll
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
    ''' <summary>
    ''' The seating grid above the buttons; frmSeatAll_Resize keeps the buttons at the foot of the form.
    ''' rbox collects the text that is printed, in cFont with Font8 for the footers.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.rbox = New System.Windows.Forms.RichTextBox
        Me.cFont = New System.Drawing.Font("Courier New", 10, System.Drawing.FontStyle.Regular)
        Me.Font8 = New System.Drawing.Font("Courier New", 8, System.Drawing.FontStyle.Regular)
        Me.AxMSFlexGrid1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        CType(Me.AxMSFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.AxMSFlexGrid1.Name = "AxMSFlexGrid1"
        Me.AxMSFlexGrid1.Location = New System.Drawing.Point(0, 0)
        Me.AxMSFlexGrid1.Size = New System.Drawing.Size(505, 339)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Location = New System.Drawing.Point(4, 342)
        Me.GroupBox1.Size = New System.Drawing.Size(250, 50)
        Me.GroupBox1.Text = "Print"
        Me.Button3.Name = "Button3"
        Me.Button3.Location = New System.Drawing.Point(6, 18)
        Me.Button3.Size = New System.Drawing.Size(78, 24)
        Me.Button3.Text = "by Table"
        Me.Button5.Name = "Button5"
        Me.Button5.Location = New System.Drawing.Point(86, 18)
        Me.Button5.Size = New System.Drawing.Size(78, 24)
        Me.Button5.Text = "by Name"
        Me.Button6.Name = "Button6"
        Me.Button6.Location = New System.Drawing.Point(166, 18)
        Me.Button6.Size = New System.Drawing.Size(78, 24)
        Me.Button6.Text = "by DCI No."
        Me.Button4.Name = "Button4"
        Me.Button4.Location = New System.Drawing.Point(4, 400)
        Me.Button4.Size = New System.Drawing.Size(78, 24)
        Me.Button4.Text = "&Help"
        Me.Button8.Name = "Button8"
        Me.Button8.Location = New System.Drawing.Point(84, 400)
        Me.Button8.Size = New System.Drawing.Size(78, 24)
        Me.Button8.Text = "Load"
        Me.Button9.Name = "Button9"
        Me.Button9.Location = New System.Drawing.Point(164, 400)
        Me.Button9.Size = New System.Drawing.Size(90, 24)
        Me.Button9.Text = "Send alerts"
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Location = New System.Drawing.Point(260, 400)
        Me.CheckBox2.Size = New System.Drawing.Size(120, 20)
        Me.CheckBox2.Text = "Fixed seats"
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Location = New System.Drawing.Point(384, 400)
        Me.CheckBox3.Size = New System.Drawing.Size(130, 20)
        Me.CheckBox3.Text = "Seat A"
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Location = New System.Drawing.Point(384, 420)
        Me.CheckBox4.Size = New System.Drawing.Size(130, 20)
        Me.CheckBox4.Text = "Seat C"
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Location = New System.Drawing.Point(384, 440)
        Me.CheckBox5.Size = New System.Drawing.Size(130, 20)
        Me.CheckBox5.Text = "Team list"
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(4, 432)
        Me.Button1.Size = New System.Drawing.Size(78, 24)
        Me.Button1.Text = "&Seat"
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(84, 432)
        Me.Button2.Size = New System.Drawing.Size(78, 24)
        Me.Button2.Text = "&Close"
        Me.Button7.Name = "Button7"
        Me.Button7.Location = New System.Drawing.Point(164, 432)
        Me.Button7.Size = New System.Drawing.Size(90, 24)
        Me.Button7.Text = "Save"
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Location = New System.Drawing.Point(260, 432)
        Me.CheckBox1.Size = New System.Drawing.Size(120, 20)
        Me.CheckBox1.Text = "Split seating"
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Button3, Me.Button5, Me.Button6})
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.AxMSFlexGrid1, Me.GroupBox1, Me.Button4, Me.Button8, Me.Button9, Me.CheckBox2, Me.CheckBox3, Me.CheckBox4, _
            Me.CheckBox5, Me.Button1, Me.Button2, Me.Button7, Me.CheckBox1})
        Me.ClientSize = New System.Drawing.Size(507, 466)
        Me.KeyPreview = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Name = "frmSeatAll"
        Me.Text = "Seat All Players"
        CType(Me.AxMSFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
