<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTeam
    Inherits System.Windows.Forms.Form
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The handlers in the other pieces of this form carry no Handles clause.
        AddHandler Load, AddressOf frmTeam_Load
        AddHandler Activated, AddressOf frmTeam_Activated
        AddHandler Resize, AddressOf frmTeam_Resize
        AddHandler FormClosing, AddressOf frmTeam_FormClosing
        AddHandler FormClosed, AddressOf frmTeam_FormClosed
        AddHandler KeyDown, AddressOf frmTeam_KeyDown
        AddHandler KeyPress, AddressOf frmTeam_KeyPress
        AddHandler Click, AddressOf frmTeam_Click
        AddHandler Button10.Click, AddressOf Button10_Click
        AddHandler Button21.Click, AddressOf Button21_Click
        AddHandler CheckBox1.CheckStateChanged, AddressOf CheckBox1_CheckStateChanged
        AddHandler CheckBox1.MouseHover, AddressOf CheckBox1_MouseHover
        AddHandler VScrollBar1.ValueChanged, AddressOf VScrollBar1_ValueChanged
        AddHandler ListBox1.Click, AddressOf ListBox1_Click
        AddHandler ListBox1.DoubleClick, AddressOf ListBox1_DoubleClick
        AddHandler ListBox1.MouseDown, AddressOf ListBox1_MouseDown
        AddHandler ListBox1.MouseUp, AddressOf ListBox1_MouseUp
        AddHandler ListBox2.DoubleClick, AddressOf ListBox2_DoubleClick
        AddHandler ListBox2.MouseDown, AddressOf ListBox2_MouseDown
        AddHandler ListBox3.Click, AddressOf ListBox3_Click
        AddHandler ListBox3.DoubleClick, AddressOf ListBox3_DoubleClick
        AddHandler ListBox3.MouseDown, AddressOf ListBox3_MouseDown
        AddHandler ListBox3.MouseUp, AddressOf ListBox3_MouseUp
        AddHandler TextBox1.Click, AddressOf TextBox1_Click
        AddHandler TextBox1.KeyDown, AddressOf TextBox1_KeyDown
        AddHandler TextBox1.KeyPress, AddressOf TextBox1_KeyPress
        AddHandler TextBox1.TextChanged, AddressOf TextBox1_TextChanged
        AddHandler TextBox5.MouseDown, AddressOf TextBox5_MouseDown
        AddHandler TextBox10.DoubleClick, AddressOf TextBox10_DoubleClick
        AddHandler TextBox10.KeyPress, AddressOf TextBox10_KeyPress
        AddHandler TextBox14.TextChanged, AddressOf TextBox14_TextChanged
        AddHandler TextBox14.Click, AddressOf TextBox14_Click
        AddHandler TextBox15.TextChanged, AddressOf TextBox15_TextChanged
        AddHandler TextBox15.Click, AddressOf TextBox15_Click
        AddHandler TextBox17.Click, AddressOf TextBox17_Click
    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Enrolled teams and players without a team on the left, the player, team and search fields in
    ''' the middle, the pre-registered teams on the right (Load narrows the form to hide them once
    ''' the event has started).
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label10 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button21 = New System.Windows.Forms.Button
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.Button10 = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button22 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.Label15 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button17 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button15 = New System.Windows.Forms.Button
        Me.Button16 = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.ListBox3 = New System.Windows.Forms.ListBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button18 = New System.Windows.Forms.Button
        Me.Button19 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Label10.Name = "Label10"
        Me.Label10.Location = New System.Drawing.Point(8, 4)
        Me.Label10.Size = New System.Drawing.Size(180, 18)
        Me.Label10.Text = "Enrolled teams"
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Location = New System.Drawing.Point(8, 22)
        Me.ListBox1.Size = New System.Drawing.Size(180, 390)
        Me.Label22.Name = "Label22"
        Me.Label22.Location = New System.Drawing.Point(8, 418)
        Me.Label22.Size = New System.Drawing.Size(180, 18)
        Me.Label22.Text = "Players without a team"
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Location = New System.Drawing.Point(8, 436)
        Me.ListBox2.Size = New System.Drawing.Size(180, 134)
        Me.Button3.Name = "Button3"
        Me.Button3.Location = New System.Drawing.Point(8, 578)
        Me.Button3.Size = New System.Drawing.Size(44, 24)
        Me.Button3.Text = "&Enter"
        Me.Button5.Name = "Button5"
        Me.Button5.Location = New System.Drawing.Point(53, 578)
        Me.Button5.Size = New System.Drawing.Size(44, 24)
        Me.Button5.Text = "&Close"
        Me.Button8.Name = "Button8"
        Me.Button8.Location = New System.Drawing.Point(98, 578)
        Me.Button8.Size = New System.Drawing.Size(44, 24)
        Me.Button8.Text = "&Help"
        Me.Button21.Name = "Button21"
        Me.Button21.Location = New System.Drawing.Point(143, 578)
        Me.Button21.Size = New System.Drawing.Size(45, 24)
        Me.Button21.Text = "Clear"
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Location = New System.Drawing.Point(196, 4)
        Me.RadioButton1.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton1.Text = "Players"
        Me.RadioButton1.Checked = True
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Location = New System.Drawing.Point(350, 4)
        Me.RadioButton2.Size = New System.Drawing.Size(160, 20)
        Me.RadioButton2.Text = "Teams"
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Location = New System.Drawing.Point(196, 26)
        Me.CheckBox2.Size = New System.Drawing.Size(310, 20)
        Me.CheckBox2.Text = "Only active teams"
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Location = New System.Drawing.Point(196, 48)
        Me.GroupBox4.Size = New System.Drawing.Size(320, 74)
        Me.GroupBox4.Text = "Search"
        Me.Label14.Name = "Label14"
        Me.Label14.Location = New System.Drawing.Point(8, 20)
        Me.Label14.Size = New System.Drawing.Size(70, 18)
        Me.Label14.Text = "Player"
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Location = New System.Drawing.Point(80, 18)
        Me.TextBox14.Size = New System.Drawing.Size(150, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Location = New System.Drawing.Point(8, 46)
        Me.Label18.Size = New System.Drawing.Size(70, 18)
        Me.Label18.Text = "Team"
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Location = New System.Drawing.Point(80, 44)
        Me.TextBox15.Size = New System.Drawing.Size(150, 20)
        Me.Button10.Name = "Button10"
        Me.Button10.Location = New System.Drawing.Point(236, 30)
        Me.Button10.Size = New System.Drawing.Size(76, 24)
        Me.Button10.Text = "Find"
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Location = New System.Drawing.Point(196, 124)
        Me.GroupBox3.Size = New System.Drawing.Size(320, 146)
        Me.GroupBox3.Text = "Player"
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Location = New System.Drawing.Point(8, 18)
        Me.CheckBox1.Size = New System.Drawing.Size(150, 20)
        Me.CheckBox1.Text = "New player"
        Me.Label13.Name = "Label13"
        Me.Label13.Location = New System.Drawing.Point(170, 20)
        Me.Label13.Size = New System.Drawing.Size(58, 18)
        Me.Label13.Text = "No."
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Location = New System.Drawing.Point(230, 18)
        Me.TextBox12.Size = New System.Drawing.Size(60, 20)
        Me.TextBox12.Text = "0"
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(8, 44)
        Me.Label1.Size = New System.Drawing.Size(100, 18)
        Me.Label1.Text = "DCI number"
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Location = New System.Drawing.Point(110, 42)
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.Button22.Name = "Button22"
        Me.Button22.Location = New System.Drawing.Point(216, 40)
        Me.Button22.Size = New System.Drawing.Size(96, 24)
        Me.Button22.Text = "Look up"
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(8, 70)
        Me.Label2.Size = New System.Drawing.Size(100, 18)
        Me.Label2.Text = "First name"
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Location = New System.Drawing.Point(110, 68)
        Me.TextBox2.Size = New System.Drawing.Size(200, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(8, 96)
        Me.Label3.Size = New System.Drawing.Size(100, 18)
        Me.Label3.Text = "Last name"
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Location = New System.Drawing.Point(110, 94)
        Me.TextBox3.Size = New System.Drawing.Size(200, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(8, 122)
        Me.Label4.Size = New System.Drawing.Size(100, 18)
        Me.Label4.Text = "Team"
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Location = New System.Drawing.Point(110, 120)
        Me.TextBox4.Size = New System.Drawing.Size(50, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(170, 122)
        Me.Label5.Size = New System.Drawing.Size(58, 18)
        Me.Label5.Text = "Seat"
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Location = New System.Drawing.Point(230, 120)
        Me.TextBox5.Size = New System.Drawing.Size(30, 20)
        Me.TextBox5.MaxLength = 1
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Location = New System.Drawing.Point(196, 274)
        Me.GroupBox1.Size = New System.Drawing.Size(320, 146)
        Me.GroupBox1.Text = "Team"
        Me.Label12.Name = "Label12"
        Me.Label12.Location = New System.Drawing.Point(8, 20)
        Me.Label12.Size = New System.Drawing.Size(100, 18)
        Me.Label12.Text = "Team"
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Location = New System.Drawing.Point(110, 18)
        Me.TextBox11.Size = New System.Drawing.Size(50, 20)
        Me.TextBox11.ReadOnly = True
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Location = New System.Drawing.Point(164, 16)
        Me.VScrollBar1.Size = New System.Drawing.Size(17, 24)
        Me.VScrollBar1.LargeChange = 1
        Me.VScrollBar1.Maximum = 1
        Me.Label15.Name = "Label15"
        Me.Label15.Location = New System.Drawing.Point(8, 46)
        Me.Label15.Size = New System.Drawing.Size(100, 18)
        Me.Label15.Text = "Name"
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Location = New System.Drawing.Point(110, 44)
        Me.TextBox6.Size = New System.Drawing.Size(200, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Location = New System.Drawing.Point(8, 72)
        Me.Label9.Size = New System.Drawing.Size(100, 18)
        Me.Label9.Text = "Country"
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Location = New System.Drawing.Point(110, 70)
        Me.TextBox10.Size = New System.Drawing.Size(50, 20)
        Me.TextBox10.MaxLength = 3
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(170, 68)
        Me.Button1.Size = New System.Drawing.Size(140, 24)
        Me.Button1.Text = "Country codes"
        Me.Label11.Name = "Label11"
        Me.Label11.Location = New System.Drawing.Point(8, 98)
        Me.Label11.Size = New System.Drawing.Size(100, 18)
        Me.Label11.Text = "Default country"
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Location = New System.Drawing.Point(110, 96)
        Me.TextBox16.Size = New System.Drawing.Size(50, 20)
        Me.TextBox16.MaxLength = 3
        Me.Label17.Name = "Label17"
        Me.Label17.Location = New System.Drawing.Point(170, 98)
        Me.Label17.Size = New System.Drawing.Size(58, 18)
        Me.Label17.Text = "Byes"
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Location = New System.Drawing.Point(230, 96)
        Me.TextBox13.Size = New System.Drawing.Size(30, 20)
        Me.TextBox13.Text = "0"
        Me.Label23.Name = "Label23"
        Me.Label23.Location = New System.Drawing.Point(8, 124)
        Me.Label23.Size = New System.Drawing.Size(100, 18)
        Me.Label23.Text = "Pro"
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Location = New System.Drawing.Point(110, 122)
        Me.TextBox17.Size = New System.Drawing.Size(30, 20)
        Me.TextBox17.Text = "0"
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Location = New System.Drawing.Point(196, 424)
        Me.GroupBox6.Size = New System.Drawing.Size(320, 52)
        Me.GroupBox6.Text = "Pre-registered teams"
        Me.Button11.Name = "Button11"
        Me.Button11.Location = New System.Drawing.Point(6, 20)
        Me.Button11.Size = New System.Drawing.Size(76, 24)
        Me.Button11.Text = "Enrol"
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(84, 20)
        Me.Button2.Size = New System.Drawing.Size(76, 24)
        Me.Button2.Text = "Enrol all"
        Me.Button17.Name = "Button17"
        Me.Button17.Location = New System.Drawing.Point(162, 20)
        Me.Button17.Size = New System.Drawing.Size(76, 24)
        Me.Button17.Text = "Remove"
        Me.Button6.Name = "Button6"
        Me.Button6.Location = New System.Drawing.Point(240, 20)
        Me.Button6.Size = New System.Drawing.Size(76, 24)
        Me.Button6.Text = "Clean up"
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Location = New System.Drawing.Point(196, 480)
        Me.GroupBox5.Size = New System.Drawing.Size(384, 52)
        Me.GroupBox5.Text = "Teams"
        Me.Button4.Name = "Button4"
        Me.Button4.Location = New System.Drawing.Point(6, 20)
        Me.Button4.Size = New System.Drawing.Size(76, 24)
        Me.Button4.Text = "Add team"
        Me.Button12.Name = "Button12"
        Me.Button12.Location = New System.Drawing.Point(84, 20)
        Me.Button12.Size = New System.Drawing.Size(76, 24)
        Me.Button12.Text = "Drop"
        Me.Button13.Name = "Button13"
        Me.Button13.Location = New System.Drawing.Point(162, 20)
        Me.Button13.Size = New System.Drawing.Size(76, 24)
        Me.Button13.Text = "Re-enter"
        Me.Button15.Name = "Button15"
        Me.Button15.Location = New System.Drawing.Point(250, 20)
        Me.Button15.Size = New System.Drawing.Size(64, 24)
        Me.Button15.Text = "Withdraw"
        Me.Button16.Name = "Button16"
        Me.Button16.Location = New System.Drawing.Point(316, 20)
        Me.Button16.Size = New System.Drawing.Size(64, 24)
        Me.Button16.Text = "New"
        Me.Label16.Name = "Label16"
        Me.Label16.Location = New System.Drawing.Point(196, 536)
        Me.Label16.Size = New System.Drawing.Size(320, 36)
        Me.Label16.Visible = False
        Me.Label20.Name = "Label20"
        Me.Label20.Location = New System.Drawing.Point(588, 4)
        Me.Label20.Size = New System.Drawing.Size(170, 18)
        Me.Label20.Text = "Pre-registered teams"
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Location = New System.Drawing.Point(588, 22)
        Me.ListBox3.Size = New System.Drawing.Size(170, 494)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Location = New System.Drawing.Point(588, 520)
        Me.GroupBox2.Size = New System.Drawing.Size(170, 52)
        Me.GroupBox2.Text = "Find an empty"
        Me.Button18.Name = "Button18"
        Me.Button18.Location = New System.Drawing.Point(6, 20)
        Me.Button18.Size = New System.Drawing.Size(78, 24)
        Me.Button18.Text = "Team"
        Me.Button19.Name = "Button19"
        Me.Button19.Location = New System.Drawing.Point(86, 20)
        Me.Button19.Size = New System.Drawing.Size(78, 24)
        Me.Button19.Text = "Seat"
        Me.GroupBox4.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label14, Me.TextBox14, Me.Label18, Me.TextBox15, Me.Button10})
        Me.GroupBox3.Controls.AddRange(New System.Windows.Forms.Control() {Me.CheckBox1, Me.Label13, Me.TextBox12, Me.Label1, Me.TextBox1, Me.Button22, Me.Label2, Me.TextBox2, Me.Label3, Me.TextBox3, Me.Label4, Me.TextBox4, Me.Label5, Me.TextBox5})
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label12, Me.TextBox11, Me.VScrollBar1, Me.Label15, Me.TextBox6, Me.Label9, Me.TextBox10, Me.Button1, Me.Label11, Me.TextBox16, Me.Label17, Me.TextBox13, Me.Label23, Me.TextBox17})
        Me.GroupBox6.Controls.AddRange(New System.Windows.Forms.Control() {Me.Button11, Me.Button2, Me.Button17, Me.Button6})
        Me.GroupBox5.Controls.AddRange(New System.Windows.Forms.Control() {Me.Button4, Me.Button12, Me.Button13, Me.Button15, Me.Button16})
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Button18, Me.Button19})
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label10, Me.ListBox1, Me.Label22, Me.ListBox2, _
            Me.Button3, Me.Button5, Me.Button8, Me.Button21, Me.RadioButton1, Me.RadioButton2, Me.CheckBox2, _
            Me.GroupBox4, Me.GroupBox3, Me.GroupBox1, Me.GroupBox6, Me.GroupBox5, Me.Label16, Me.Label20, _
            Me.ListBox3, Me.GroupBox2})
        Me.ClientSize = New System.Drawing.Size(766, 610)
        Me.KeyPreview = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Name = "frmTeam"
        Me.Text = "Teams"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
