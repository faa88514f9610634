<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlayerEntry
    Inherits System.Windows.Forms.Form
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The handlers in the other pieces of this form carry no Handles clause.
        AddHandler Load, AddressOf Spillere_Load
        AddHandler Activated, AddressOf Spillere_Activated
        AddHandler Resize, AddressOf Spillere_Resize
        AddHandler FormClosing, AddressOf frmPlayerEntry_FormClosing
        AddHandler FormClosed, AddressOf frmPlayerEntry_FormClosed
        AddHandler KeyDown, AddressOf frmPlayerEntry_KeyDown
        AddHandler Click, AddressOf frmPlayerEntry_Click
        AddHandler Button1.Click, AddressOf Button1_Click
        AddHandler Button2.Click, AddressOf Button2_Click
        AddHandler Button3.Click, AddressOf Button3_Click
        AddHandler Button4.Click, AddressOf Button4_Click
        AddHandler Button5.Click, AddressOf Button5_Click
        AddHandler Button7.Click, AddressOf Button7_Click
        AddHandler Button11.Click, AddressOf Button11_Click
        AddHandler Button15.Click, AddressOf Button15_Click
        AddHandler Button1.MouseHover, AddressOf Button1_MouseHover
        AddHandler Button2.MouseHover, AddressOf Button2_MouseHover
        AddHandler Button7.MouseHover, AddressOf Button7_MouseHover
        AddHandler Button11.MouseHover, AddressOf Button11_MouseHover
        AddHandler Button15.MouseHover, AddressOf Button15_MouseHover
        AddHandler CheckBox1.MouseHover, AddressOf CheckBox1_MouseHover
        AddHandler TextBox1.TextChanged, AddressOf TextBox1_TextChanged
        AddHandler TextBox1.Click, AddressOf TextBox1_Click
        AddHandler TextBox2.TextChanged, AddressOf TextBox2_TextChanged
        AddHandler TextBox2.KeyDown, AddressOf TextBox2_KeyDown
        AddHandler TextBox3.TextChanged, AddressOf TextBox3_TextChanged
        AddHandler TextBox3.KeyDown, AddressOf TextBox3_KeyDown
        AddHandler TextBox3.Click, AddressOf TextBox3_Click
        AddHandler TextBox3.MouseHover, AddressOf TextBox3_MouseHover
        AddHandler TextBox4.MouseHover, AddressOf TextBox4_MouseHover
        AddHandler TextBox7.MouseHover, AddressOf TextBox7_MouseHover
        AddHandler TextBox8.MouseHover, AddressOf TextBox8_MouseHover
        AddHandler TextBox9.MouseHover, AddressOf TextBox9_MouseHover
        AddHandler TextBox9.Click, AddressOf TextBox9_Click
        AddHandler TextBox10.KeyDown, AddressOf TextBox10_KeyDown
        AddHandler AxMSFlexGrid1.DblClick, AddressOf AxMSFlexGrid1_DblClick
        AddHandler AxMSFlexGrid1.MouseDownEvent, AddressOf AxMSFlexgrid1_MouseDownEvent
        AddHandler AxMSFlexGrid2.DblClick, AddressOf AxMSFlexGrid2_DblClick
        AddHandler AxMSFlexGrid2.MouseDownEvent, AddressOf AxMSFlexGrid2_MouseDownEvent
        AddHandler AxMSFlexGrid2.RowColChange, AddressOf AxMSFlexGrid2_RowColChange
    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' The modes and fields on the left, the pre-registered grid (AxMSFlexGrid2) above the enrolled
    ''' grid (AxMSFlexGrid1) on the right; Load and Resize size the form and grids.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.RadioButton8 = New System.Windows.Forms.RadioButton
        Me.Label12 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Button12 = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.Button19 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button15 = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.AxMSFlexGrid2 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Label2 = New System.Windows.Forms.Label
        Me.AxMSFlexGrid1 = New AxMSFlexGridLib.AxMSFlexGrid
        CType(Me.AxMSFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxMSFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        ' The modes, two to a row; spil_farver colours the checked one.
        '
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Location = New System.Drawing.Point(8, 6)
        Me.RadioButton4.Size = New System.Drawing.Size(190, 20)
        Me.RadioButton4.Text = "New player"
        Me.RadioButton4.Checked = True
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Location = New System.Drawing.Point(204, 6)
        Me.RadioButton5.Size = New System.Drawing.Size(190, 20)
        Me.RadioButton5.Text = "New pre-registration"
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Location = New System.Drawing.Point(8, 28)
        Me.RadioButton1.Size = New System.Drawing.Size(190, 20)
        Me.RadioButton1.Text = "Change player"
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Location = New System.Drawing.Point(204, 28)
        Me.RadioButton6.Size = New System.Drawing.Size(190, 20)
        Me.RadioButton6.Text = "Change pre-registration"
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Location = New System.Drawing.Point(8, 50)
        Me.RadioButton2.Size = New System.Drawing.Size(190, 20)
        Me.RadioButton2.Text = "Drop player"
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Location = New System.Drawing.Point(204, 50)
        Me.RadioButton3.Size = New System.Drawing.Size(190, 20)
        Me.RadioButton3.Text = "Re-enter player"
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Location = New System.Drawing.Point(8, 72)
        Me.RadioButton7.Size = New System.Drawing.Size(190, 20)
        Me.RadioButton7.Text = "Disqualify player"
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Location = New System.Drawing.Point(204, 72)
        Me.RadioButton8.Size = New System.Drawing.Size(190, 20)
        Me.RadioButton8.Text = "Late drop"
        '
        ' The player's fields, a caption to the left of each.
        '
        Me.Label12.Name = "Label12"
        Me.Label12.Location = New System.Drawing.Point(8, 102)
        Me.Label12.Size = New System.Drawing.Size(110, 20)
        Me.Label12.Text = " Player number"
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Location = New System.Drawing.Point(120, 100)
        Me.TextBox1.Size = New System.Drawing.Size(60, 20)
        Me.TextBox1.MaxLength = 5
        Me.Label14.Name = "Label14"
        Me.Label14.Location = New System.Drawing.Point(8, 126)
        Me.Label14.Size = New System.Drawing.Size(110, 20)
        Me.Label14.Text = " DCI number"
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Location = New System.Drawing.Point(120, 124)
        Me.TextBox3.Size = New System.Drawing.Size(100, 20)
        Me.TextBox3.MaxLength = 10
        Me.Button12.Name = "Button12"
        Me.Button12.Location = New System.Drawing.Point(228, 122)
        Me.Button12.Size = New System.Drawing.Size(166, 24)
        Me.Button12.Text = "Look up"
        Me.Label13.Name = "Label13"
        Me.Label13.Location = New System.Drawing.Point(8, 150)
        Me.Label13.Size = New System.Drawing.Size(110, 20)
        Me.Label13.Text = " First name"
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Location = New System.Drawing.Point(120, 148)
        Me.TextBox2.Size = New System.Drawing.Size(200, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Location = New System.Drawing.Point(8, 174)
        Me.Label10.Size = New System.Drawing.Size(110, 20)
        Me.Label10.Text = " Last name"
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Location = New System.Drawing.Point(120, 172)
        Me.TextBox10.Size = New System.Drawing.Size(200, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(8, 198)
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.Text = " Country"
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Location = New System.Drawing.Point(120, 196)
        Me.TextBox11.Size = New System.Drawing.Size(50, 20)
        Me.TextBox11.MaxLength = 3
        Me.Label15.Name = "Label15"
        Me.Label15.Location = New System.Drawing.Point(8, 222)
        Me.Label15.Size = New System.Drawing.Size(110, 20)
        Me.Label15.Text = " Code"
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Location = New System.Drawing.Point(120, 220)
        Me.TextBox4.Size = New System.Drawing.Size(60, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Location = New System.Drawing.Point(8, 246)
        Me.Label16.Size = New System.Drawing.Size(110, 20)
        Me.Label16.Text = " Byes"
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Location = New System.Drawing.Point(120, 244)
        Me.TextBox9.Size = New System.Drawing.Size(40, 20)
        Me.TextBox9.Text = "0"
        Me.Button3.Name = "Button3"
        Me.Button3.Location = New System.Drawing.Point(168, 242)
        Me.Button3.Size = New System.Drawing.Size(30, 24)
        Me.Button3.Text = "1"
        Me.Button4.Name = "Button4"
        Me.Button4.Location = New System.Drawing.Point(200, 242)
        Me.Button4.Size = New System.Drawing.Size(30, 24)
        Me.Button4.Text = "2"
        Me.Button5.Name = "Button5"
        Me.Button5.Location = New System.Drawing.Point(232, 242)
        Me.Button5.Size = New System.Drawing.Size(30, 24)
        Me.Button5.Text = "3"
        Me.Label18.Name = "Label18"
        Me.Label18.Location = New System.Drawing.Point(268, 246)
        Me.Label18.Size = New System.Drawing.Size(126, 20)
        Me.Label18.Text = "Byes"
        Me.Label9.Name = "Label9"
        Me.Label9.Location = New System.Drawing.Point(8, 270)
        Me.Label9.Size = New System.Drawing.Size(110, 20)
        Me.Label9.Text = " Pro"
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Location = New System.Drawing.Point(120, 268)
        Me.TextBox12.Size = New System.Drawing.Size(40, 20)
        Me.TextBox12.MaxLength = 1
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(8, 294)
        Me.Label1.Size = New System.Drawing.Size(386, 20)
        Me.Label1.Visible = False
        '
        ' Options
        '
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Location = New System.Drawing.Point(8, 316)
        Me.CheckBox1.Size = New System.Drawing.Size(190, 20)
        Me.CheckBox1.Text = "Enrol pre-registered by number"
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Location = New System.Drawing.Point(204, 316)
        Me.CheckBox2.Size = New System.Drawing.Size(190, 20)
        Me.CheckBox2.Text = "Search by name"
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Location = New System.Drawing.Point(8, 338)
        Me.CheckBox3.Size = New System.Drawing.Size(190, 20)
        Me.CheckBox3.Text = "Enrol from the list"
        Me.CheckBox3.Visible = False
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Location = New System.Drawing.Point(204, 338)
        Me.CheckBox5.Size = New System.Drawing.Size(190, 20)
        Me.CheckBox5.Text = "Scanner input"
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Location = New System.Drawing.Point(8, 360)
        Me.CheckBox7.Size = New System.Drawing.Size(190, 20)
        Me.CheckBox7.Text = "Print a label"
        Me.CheckBox7.Visible = False
        Me.Button19.Name = "Button19"
        Me.Button19.Location = New System.Drawing.Point(204, 358)
        Me.Button19.Size = New System.Drawing.Size(190, 24)
        Me.Button19.Text = "Label setup"
        Me.Button19.Visible = False
        Me.Button14.Name = "Button14"
        Me.Button14.Location = New System.Drawing.Point(8, 384)
        Me.Button14.Size = New System.Drawing.Size(190, 24)
        Me.Button14.Text = "Enrol all pre-registered"
        '
        ' Counters, which UpdateCounters fills.
        '
        Me.Label6.Name = "Label6"
        Me.Label6.Location = New System.Drawing.Point(8, 414)
        Me.Label6.Size = New System.Drawing.Size(110, 20)
        Me.Label6.Text = "Enrolled"
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Location = New System.Drawing.Point(120, 412)
        Me.TextBox6.Size = New System.Drawing.Size(50, 20)
        Me.TextBox6.ReadOnly = True
        Me.Label7.Name = "Label7"
        Me.Label7.Location = New System.Drawing.Point(204, 414)
        Me.Label7.Size = New System.Drawing.Size(120, 20)
        Me.Label7.Text = "Maximum"
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Location = New System.Drawing.Point(330, 412)
        Me.TextBox7.Size = New System.Drawing.Size(50, 20)
        Me.TextBox7.ReadOnly = True
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(8, 438)
        Me.Label5.Size = New System.Drawing.Size(110, 20)
        Me.Label5.Text = "Pre-registered"
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Location = New System.Drawing.Point(120, 436)
        Me.TextBox5.Size = New System.Drawing.Size(50, 20)
        Me.TextBox5.ReadOnly = True
        Me.Label8.Name = "Label8"
        Me.Label8.Location = New System.Drawing.Point(204, 438)
        Me.Label8.Size = New System.Drawing.Size(120, 20)
        Me.Label8.Text = "Places left"
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Location = New System.Drawing.Point(330, 436)
        Me.TextBox8.Size = New System.Drawing.Size(50, 20)
        Me.TextBox8.ReadOnly = True
        Me.Label11.Name = "Label11"
        Me.Label11.Location = New System.Drawing.Point(8, 460)
        Me.Label11.Size = New System.Drawing.Size(386, 20)
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Text = "More players than the maximum"
        Me.Label11.Visible = False
        '
        ' The bottom row; Spillere_Resize keeps it at the foot of the form.
        '
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(8, 484)
        Me.Button1.Size = New System.Drawing.Size(78, 24)
        Me.Button1.Text = "&Enter"
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(88, 484)
        Me.Button2.Size = New System.Drawing.Size(78, 24)
        Me.Button2.Text = "&Close"
        Me.Button7.Name = "Button7"
        Me.Button7.Location = New System.Drawing.Point(168, 484)
        Me.Button7.Size = New System.Drawing.Size(78, 24)
        Me.Button7.Text = "&Help"
        Me.Button11.Name = "Button11"
        Me.Button11.Location = New System.Drawing.Point(248, 484)
        Me.Button11.Size = New System.Drawing.Size(78, 24)
        Me.Button11.Text = "&Info"
        Me.Button15.Name = "Button15"
        Me.Button15.Location = New System.Drawing.Point(328, 484)
        Me.Button15.Size = New System.Drawing.Size(78, 24)
        Me.Button15.Text = "&Look up"
        Me.Label17.Name = "Label17"
        Me.Label17.Location = New System.Drawing.Point(412, 488)
        Me.Label17.Size = New System.Drawing.Size(300, 20)
        Me.Label17.Text = "Ratings are shown after the name"
        Me.Label17.Visible = False
        '
        ' The two grids; Spillere_Load sets their columns.
        '
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(410, 0)
        Me.Label3.Size = New System.Drawing.Size(300, 18)
        Me.Label3.Text = "Pre-registered players"
        Me.AxMSFlexGrid2.Name = "AxMSFlexGrid2"
        Me.AxMSFlexGrid2.Location = New System.Drawing.Point(410, 20)
        Me.AxMSFlexGrid2.Size = New System.Drawing.Size(432, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(410, 122)
        Me.Label2.Size = New System.Drawing.Size(300, 18)
        Me.Label2.Text = "Enrolled players"
        Me.AxMSFlexGrid1.Name = "AxMSFlexGrid1"
        Me.AxMSFlexGrid1.Location = New System.Drawing.Point(410, 140)
        Me.AxMSFlexGrid1.Size = New System.Drawing.Size(432, 340)
        Me.OpenFileDialog1.Filter = "Access database (*.mdb)|*.mdb"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.RadioButton4, Me.RadioButton5, Me.RadioButton1, Me.RadioButton6, _
            Me.RadioButton2, Me.RadioButton3, Me.RadioButton7, Me.RadioButton8, Me.Label12, Me.TextBox1, Me.Label14, Me.TextBox3, _
            Me.Button12, Me.Label13, Me.TextBox2, Me.Label10, Me.TextBox10, Me.Label4, Me.TextBox11, Me.Label15, Me.TextBox4, _
            Me.Label16, Me.TextBox9, Me.Button3, Me.Button4, Me.Button5, Me.Label18, Me.Label9, Me.TextBox12, Me.Label1, _
            Me.CheckBox1, Me.CheckBox2, Me.CheckBox3, Me.CheckBox5, Me.CheckBox7, Me.Button19, Me.Button14, Me.Label6, Me.TextBox6, _
            Me.Label7, Me.TextBox7, Me.Label5, Me.TextBox5, Me.Label8, Me.TextBox8, Me.Label11, Me.Button1, Me.Button2, Me.Button7, _
            Me.Button11, Me.Button15, Me.Label17, Me.Label3, Me.AxMSFlexGrid2, Me.Label2, Me.AxMSFlexGrid1})
        Me.ClientSize = New System.Drawing.Size(844, 512)
        Me.KeyPreview = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Name = "frmPlayerEntry"
        Me.Text = "Players"
        CType(Me.AxMSFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxMSFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
