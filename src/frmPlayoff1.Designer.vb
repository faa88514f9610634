<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlayoff1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.C1 = New System.Windows.Forms.Button
        Me.C2 = New System.Windows.Forms.Button
        Me.C17 = New System.Windows.Forms.Button
        Me.Check3 = New System.Windows.Forms.CheckBox
        Me.C25 = New System.Windows.Forms.Button
        Me.Check11 = New System.Windows.Forms.CheckBox
        Me.C3 = New System.Windows.Forms.Button
        Me.C4 = New System.Windows.Forms.Button
        Me.C18 = New System.Windows.Forms.Button
        Me.Check4 = New System.Windows.Forms.CheckBox
        Me.C5 = New System.Windows.Forms.Button
        Me.C6 = New System.Windows.Forms.Button
        Me.C19 = New System.Windows.Forms.Button
        Me.C7 = New System.Windows.Forms.Button
        Me.C8 = New System.Windows.Forms.Button
        Me.C20 = New System.Windows.Forms.Button
        Me.C26 = New System.Windows.Forms.Button
        Me.C29 = New System.Windows.Forms.Button
        Me.Check5 = New System.Windows.Forms.CheckBox
        Me.Check6 = New System.Windows.Forms.CheckBox
        Me.Check15 = New System.Windows.Forms.CheckBox
        Me.C9 = New System.Windows.Forms.Button
        Me.C10 = New System.Windows.Forms.Button
        Me.C11 = New System.Windows.Forms.Button
        Me.C12 = New System.Windows.Forms.Button
        Me.C13 = New System.Windows.Forms.Button
        Me.C14 = New System.Windows.Forms.Button
        Me.C15 = New System.Windows.Forms.Button
        Me.C16 = New System.Windows.Forms.Button
        Me.C21 = New System.Windows.Forms.Button
        Me.C22 = New System.Windows.Forms.Button
        Me.C23 = New System.Windows.Forms.Button
        Me.C24 = New System.Windows.Forms.Button
        Me.C27 = New System.Windows.Forms.Button
        Me.C28 = New System.Windows.Forms.Button
        Me.C30 = New System.Windows.Forms.Button
        Me.C31 = New System.Windows.Forms.Button
        Me.Check7 = New System.Windows.Forms.CheckBox
        Me.Check8 = New System.Windows.Forms.CheckBox
        Me.Check9 = New System.Windows.Forms.CheckBox
        Me.Check10 = New System.Windows.Forms.CheckBox
        Me.Check12 = New System.Windows.Forms.CheckBox
        Me.Check13 = New System.Windows.Forms.CheckBox
        Me.Check14 = New System.Windows.Forms.CheckBox
        Me.Check16 = New System.Windows.Forms.CheckBox
        Me.Check17 = New System.Windows.Forms.CheckBox
        Me.Check19 = New System.Windows.Forms.CheckBox
        Me.Check18 = New System.Windows.Forms.CheckBox
        Me.Command5 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command4 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.Check2 = New System.Windows.Forms.CheckBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'C1
        '
        Me.C1.BackColor = System.Drawing.SystemColors.Control
        Me.C1.Location = New System.Drawing.Point(8, 8)
        Me.C1.Name = "C1"
        Me.C1.Size = New System.Drawing.Size(176, 22)
        Me.C1.TabIndex = 0
        Me.C1.Text = "C1"
        Me.C1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.C1.UseVisualStyleBackColor = False
        '
        'C2
        '
        Me.C2.BackColor = System.Drawing.SystemColors.Control
        Me.C2.Location = New System.Drawing.Point(8, 32)
        Me.C2.Name = "C2"
        Me.C2.Size = New System.Drawing.Size(176, 22)
        Me.C2.TabIndex = 1
        Me.C2.Text = "C2"
        Me.C2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C2.UseVisualStyleBackColor = False
        '
        'C17
        '
        Me.C17.BackColor = System.Drawing.SystemColors.Control
        Me.C17.Location = New System.Drawing.Point(192, 16)
        Me.C17.Name = "C17"
        Me.C17.Size = New System.Drawing.Size(176, 22)
        Me.C17.TabIndex = 16
        Me.C17.Text = "C17"
        Me.C17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C17.UseVisualStyleBackColor = False
        '
        'Check3
        '
        Me.Check3.AutoCheck = False
        Me.Check3.Location = New System.Drawing.Point(376, 16)
        Me.Check3.Name = "Check3"
        Me.Check3.Size = New System.Drawing.Size(87, 20)
        Me.Check3.TabIndex = 3
        Me.Check3.TabStop = False
        Me.Check3.Text = "by Drop"
        '
        'C25
        '
        Me.C25.BackColor = System.Drawing.SystemColors.Control
        Me.C25.Location = New System.Drawing.Point(280, 40)
        Me.C25.Name = "C25"
        Me.C25.Size = New System.Drawing.Size(176, 22)
        Me.C25.TabIndex = 24
        Me.C25.Text = "C25"
        Me.C25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C25.UseVisualStyleBackColor = False
        '
        'Check11
        '
        Me.Check11.AutoCheck = False
        Me.Check11.Location = New System.Drawing.Point(464, 40)
        Me.Check11.Name = "Check11"
        Me.Check11.Size = New System.Drawing.Size(88, 20)
        Me.Check11.TabIndex = 5
        Me.Check11.TabStop = False
        Me.Check11.Text = "by Drop"
        '
        'C3
        '
        Me.C3.BackColor = System.Drawing.SystemColors.Control
        Me.C3.Location = New System.Drawing.Point(8, 56)
        Me.C3.Name = "C3"
        Me.C3.Size = New System.Drawing.Size(176, 22)
        Me.C3.TabIndex = 2
        Me.C3.Text = "C3"
        Me.C3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C3.UseVisualStyleBackColor = False
        '
        'C4
        '
        Me.C4.BackColor = System.Drawing.SystemColors.Control
        Me.C4.Location = New System.Drawing.Point(8, 80)
        Me.C4.Name = "C4"
        Me.C4.Size = New System.Drawing.Size(176, 22)
        Me.C4.TabIndex = 3
        Me.C4.Text = "C4"
        Me.C4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C4.UseVisualStyleBackColor = False
        '
        'C18
        '
        Me.C18.BackColor = System.Drawing.SystemColors.Control
        Me.C18.Location = New System.Drawing.Point(192, 64)
        Me.C18.Name = "C18"
        Me.C18.Size = New System.Drawing.Size(176, 22)
        Me.C18.TabIndex = 17
        Me.C18.Text = "C18"
        Me.C18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C18.UseVisualStyleBackColor = False
        '
        'Check4
        '
        Me.Check4.AutoCheck = False
        Me.Check4.Location = New System.Drawing.Point(376, 64)
        Me.Check4.Name = "Check4"
        Me.Check4.Size = New System.Drawing.Size(80, 20)
        Me.Check4.TabIndex = 9
        Me.Check4.TabStop = False
        Me.Check4.Text = "by Drop"
        '
        'C5
        '
        Me.C5.BackColor = System.Drawing.SystemColors.Control
        Me.C5.Location = New System.Drawing.Point(8, 104)
        Me.C5.Name = "C5"
        Me.C5.Size = New System.Drawing.Size(176, 22)
        Me.C5.TabIndex = 4
        Me.C5.Text = "C5"
        Me.C5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C5.UseVisualStyleBackColor = False
        '
        'C6
        '
        Me.C6.BackColor = System.Drawing.SystemColors.Control
        Me.C6.Location = New System.Drawing.Point(8, 128)
        Me.C6.Name = "C6"
        Me.C6.Size = New System.Drawing.Size(176, 22)
        Me.C6.TabIndex = 5
        Me.C6.Text = "C6"
        Me.C6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C6.UseVisualStyleBackColor = False
        '
        'C19
        '
        Me.C19.BackColor = System.Drawing.SystemColors.Control
        Me.C19.Location = New System.Drawing.Point(192, 112)
        Me.C19.Name = "C19"
        Me.C19.Size = New System.Drawing.Size(176, 22)
        Me.C19.TabIndex = 18
        Me.C19.Text = "C19"
        Me.C19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C19.UseVisualStyleBackColor = False
        '
        'C7
        '
        Me.C7.BackColor = System.Drawing.SystemColors.Control
        Me.C7.Location = New System.Drawing.Point(8, 152)
        Me.C7.Name = "C7"
        Me.C7.Size = New System.Drawing.Size(176, 22)
        Me.C7.TabIndex = 6
        Me.C7.Text = "C7"
        Me.C7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C7.UseVisualStyleBackColor = False
        '
        'C8
        '
        Me.C8.BackColor = System.Drawing.SystemColors.Control
        Me.C8.Location = New System.Drawing.Point(8, 176)
        Me.C8.Name = "C8"
        Me.C8.Size = New System.Drawing.Size(176, 22)
        Me.C8.TabIndex = 7
        Me.C8.Text = "C8"
        Me.C8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C8.UseVisualStyleBackColor = False
        '
        'C20
        '
        Me.C20.BackColor = System.Drawing.SystemColors.Control
        Me.C20.Location = New System.Drawing.Point(192, 160)
        Me.C20.Name = "C20"
        Me.C20.Size = New System.Drawing.Size(176, 22)
        Me.C20.TabIndex = 19
        Me.C20.Text = "C20"
        Me.C20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C20.UseVisualStyleBackColor = False
        '
        'C26
        '
        Me.C26.BackColor = System.Drawing.SystemColors.Control
        Me.C26.Location = New System.Drawing.Point(280, 136)
        Me.C26.Name = "C26"
        Me.C26.Size = New System.Drawing.Size(176, 22)
        Me.C26.TabIndex = 25
        Me.C26.Text = "C26"
        Me.C26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C26.UseVisualStyleBackColor = False
        '
        'C29
        '
        Me.C29.BackColor = System.Drawing.SystemColors.Control
        Me.C29.Location = New System.Drawing.Point(376, 88)
        Me.C29.Name = "C29"
        Me.C29.Size = New System.Drawing.Size(176, 22)
        Me.C29.TabIndex = 28
        Me.C29.Text = "C29"
        Me.C29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C29.UseVisualStyleBackColor = False
        '
        'Check5
        '
        Me.Check5.AutoCheck = False
        Me.Check5.Location = New System.Drawing.Point(376, 112)
        Me.Check5.Name = "Check5"
        Me.Check5.Size = New System.Drawing.Size(87, 20)
        Me.Check5.TabIndex = 18
        Me.Check5.TabStop = False
        Me.Check5.Text = "byDrop"
        '
        'Check6
        '
        Me.Check6.AutoCheck = False
        Me.Check6.Location = New System.Drawing.Point(376, 160)
        Me.Check6.Name = "Check6"
        Me.Check6.Size = New System.Drawing.Size(104, 20)
        Me.Check6.TabIndex = 19
        Me.Check6.TabStop = False
        Me.Check6.Text = "by Drop"
        '
        'Check15
        '
        Me.Check15.AutoCheck = False
        Me.Check15.Location = New System.Drawing.Point(560, 88)
        Me.Check15.Name = "Check15"
        Me.Check15.Size = New System.Drawing.Size(88, 20)
        Me.Check15.TabIndex = 20
        Me.Check15.TabStop = False
        Me.Check15.Text = "by Drop"
        '
        'C9
        '
        Me.C9.Location = New System.Drawing.Point(8, 200)
        Me.C9.Name = "C9"
        Me.C9.Size = New System.Drawing.Size(176, 22)
        Me.C9.TabIndex = 8
        Me.C9.Text = "C9"
        Me.C9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'C10
        '
        Me.C10.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.C10.Location = New System.Drawing.Point(8, 224)
        Me.C10.Name = "C10"
        Me.C10.Size = New System.Drawing.Size(176, 22)
        Me.C10.TabIndex = 9
        Me.C10.Text = "C10"
        Me.C10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C10.UseVisualStyleBackColor = False
        '
        'C11
        '
        Me.C11.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.C11.Location = New System.Drawing.Point(8, 248)
        Me.C11.Name = "C11"
        Me.C11.Size = New System.Drawing.Size(176, 22)
        Me.C11.TabIndex = 10
        Me.C11.Text = "C11"
        Me.C11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C11.UseVisualStyleBackColor = False
        '
        'C12
        '
        Me.C12.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.C12.Location = New System.Drawing.Point(8, 272)
        Me.C12.Name = "C12"
        Me.C12.Size = New System.Drawing.Size(176, 22)
        Me.C12.TabIndex = 11
        Me.C12.Text = "C12"
        Me.C12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C12.UseVisualStyleBackColor = False
        '
        'C13
        '
        Me.C13.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.C13.Location = New System.Drawing.Point(8, 296)
        Me.C13.Name = "C13"
        Me.C13.Size = New System.Drawing.Size(176, 22)
        Me.C13.TabIndex = 12
        Me.C13.Text = "C13"
        Me.C13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C13.UseVisualStyleBackColor = False
        '
        'C14
        '
        Me.C14.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.C14.Location = New System.Drawing.Point(8, 320)
        Me.C14.Name = "C14"
        Me.C14.Size = New System.Drawing.Size(176, 22)
        Me.C14.TabIndex = 13
        Me.C14.Text = "C14"
        Me.C14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C14.UseVisualStyleBackColor = False
        '
        'C15
        '
        Me.C15.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.C15.Location = New System.Drawing.Point(8, 344)
        Me.C15.Name = "C15"
        Me.C15.Size = New System.Drawing.Size(176, 22)
        Me.C15.TabIndex = 14
        Me.C15.Text = "C15"
        Me.C15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C15.UseVisualStyleBackColor = False
        '
        'C16
        '
        Me.C16.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.C16.Location = New System.Drawing.Point(8, 368)
        Me.C16.Name = "C16"
        Me.C16.Size = New System.Drawing.Size(176, 22)
        Me.C16.TabIndex = 15
        Me.C16.Text = "C16"
        Me.C16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C16.UseVisualStyleBackColor = False
        '
        'C21
        '
        Me.C21.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.C21.Location = New System.Drawing.Point(192, 208)
        Me.C21.Name = "C21"
        Me.C21.Size = New System.Drawing.Size(176, 22)
        Me.C21.TabIndex = 20
        Me.C21.Text = "C21"
        Me.C21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C21.UseVisualStyleBackColor = False
        '
        'C22
        '
        Me.C22.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.C22.Location = New System.Drawing.Point(192, 256)
        Me.C22.Name = "C22"
        Me.C22.Size = New System.Drawing.Size(176, 22)
        Me.C22.TabIndex = 21
        Me.C22.Text = "C22"
        Me.C22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C22.UseVisualStyleBackColor = False
        '
        'C23
        '
        Me.C23.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.C23.Location = New System.Drawing.Point(192, 304)
        Me.C23.Name = "C23"
        Me.C23.Size = New System.Drawing.Size(176, 22)
        Me.C23.TabIndex = 22
        Me.C23.Text = "C23"
        Me.C23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C23.UseVisualStyleBackColor = False
        '
        'C24
        '
        Me.C24.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.C24.Location = New System.Drawing.Point(192, 352)
        Me.C24.Name = "C24"
        Me.C24.Size = New System.Drawing.Size(176, 22)
        Me.C24.TabIndex = 23
        Me.C24.Text = "C24"
        Me.C24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C24.UseVisualStyleBackColor = False
        '
        'C27
        '
        Me.C27.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.C27.Location = New System.Drawing.Point(280, 232)
        Me.C27.Name = "C27"
        Me.C27.Size = New System.Drawing.Size(176, 22)
        Me.C27.TabIndex = 26
        Me.C27.Text = "C27"
        Me.C27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C27.UseVisualStyleBackColor = False
        '
        'C28
        '
        Me.C28.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.C28.Location = New System.Drawing.Point(280, 328)
        Me.C28.Name = "C28"
        Me.C28.Size = New System.Drawing.Size(176, 22)
        Me.C28.TabIndex = 27
        Me.C28.Text = "C28"
        Me.C28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C28.UseVisualStyleBackColor = False
        '
        'C30
        '
        Me.C30.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.C30.Location = New System.Drawing.Point(376, 280)
        Me.C30.Name = "C30"
        Me.C30.Size = New System.Drawing.Size(176, 22)
        Me.C30.TabIndex = 29
        Me.C30.Text = "C30"
        Me.C30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C30.UseVisualStyleBackColor = False
        '
        'C31
        '
        Me.C31.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.C31.Location = New System.Drawing.Point(464, 192)
        Me.C31.Name = "C31"
        Me.C31.Size = New System.Drawing.Size(168, 22)
        Me.C31.TabIndex = 30
        Me.C31.Text = "C31"
        Me.C31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.C31.UseVisualStyleBackColor = False
        '
        'Check7
        '
        Me.Check7.AutoCheck = False
        Me.Check7.Location = New System.Drawing.Point(376, 208)
        Me.Check7.Name = "Check7"
        Me.Check7.Size = New System.Drawing.Size(87, 20)
        Me.Check7.TabIndex = 37
        Me.Check7.TabStop = False
        Me.Check7.Text = "by Drop"
        '
        'Check8
        '
        Me.Check8.AutoCheck = False
        Me.Check8.Location = New System.Drawing.Point(376, 256)
        Me.Check8.Name = "Check8"
        Me.Check8.Size = New System.Drawing.Size(87, 20)
        Me.Check8.TabIndex = 38
        Me.Check8.TabStop = False
        Me.Check8.Text = "by Drop"
        '
        'Check9
        '
        Me.Check9.AutoCheck = False
        Me.Check9.Location = New System.Drawing.Point(376, 304)
        Me.Check9.Name = "Check9"
        Me.Check9.Size = New System.Drawing.Size(120, 20)
        Me.Check9.TabIndex = 39
        Me.Check9.TabStop = False
        Me.Check9.Text = "by Drop"
        '
        'Check10
        '
        Me.Check10.AutoCheck = False
        Me.Check10.Location = New System.Drawing.Point(376, 352)
        Me.Check10.Name = "Check10"
        Me.Check10.Size = New System.Drawing.Size(120, 20)
        Me.Check10.TabIndex = 40
        Me.Check10.TabStop = False
        Me.Check10.Text = "by Drop"
        '
        'Check12
        '
        Me.Check12.AutoCheck = False
        Me.Check12.Location = New System.Drawing.Point(464, 136)
        Me.Check12.Name = "Check12"
        Me.Check12.Size = New System.Drawing.Size(88, 20)
        Me.Check12.TabIndex = 41
        Me.Check12.TabStop = False
        Me.Check12.Text = "by Drop"
        '
        'Check13
        '
        Me.Check13.AutoCheck = False
        Me.Check13.Location = New System.Drawing.Point(464, 232)
        Me.Check13.Name = "Check13"
        Me.Check13.Size = New System.Drawing.Size(90, 20)
        Me.Check13.TabIndex = 42
        Me.Check13.TabStop = False
        Me.Check13.Text = "by Drop"
        '
        'Check14
        '
        Me.Check14.AutoCheck = False
        Me.Check14.Location = New System.Drawing.Point(464, 328)
        Me.Check14.Name = "Check14"
        Me.Check14.Size = New System.Drawing.Size(104, 20)
        Me.Check14.TabIndex = 43
        Me.Check14.TabStop = False
        Me.Check14.Text = "by Drop"
        '
        'Check16
        '
        Me.Check16.AutoCheck = False
        Me.Check16.Location = New System.Drawing.Point(560, 280)
        Me.Check16.Name = "Check16"
        Me.Check16.Size = New System.Drawing.Size(72, 20)
        Me.Check16.TabIndex = 44
        Me.Check16.TabStop = False
        Me.Check16.Text = "by Drop"
        '
        'Check17
        '
        Me.Check17.AutoCheck = False
        Me.Check17.Location = New System.Drawing.Point(560, 166)
        Me.Check17.Name = "Check17"
        Me.Check17.Size = New System.Drawing.Size(104, 20)
        Me.Check17.TabIndex = 45
        Me.Check17.Text = "by Drop"
        '
        'Check19
        '
        Me.Check19.AutoCheck = False
        Me.Check19.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Check19.Location = New System.Drawing.Point(549, 10)
        Me.Check19.Name = "Check19"
        Me.Check19.Size = New System.Drawing.Size(112, 32)
        Me.Check19.TabIndex = 47
        Me.Check19.Text = "Dra&w in the final"
        '
        'Check18
        '
        Me.Check18.AutoCheck = False
        Me.Check18.Location = New System.Drawing.Point(8, 200)
        Me.Check18.Name = "Check18"
        Me.Check18.Size = New System.Drawing.Size(170, 20)
        Me.Check18.TabIndex = 57
        Me.Check18.TabStop = False
        Me.Check18.Text = "Playoff Match for &3rd place"
        Me.Check18.Visible = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Command5.Location = New System.Drawing.Point(192, 400)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(120, 23)
        Me.Command5.TabIndex = 58
        Me.Command5.TabStop = False
        Me.Command5.Text = "&Draft Seating"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Info
        Me.Command2.Location = New System.Drawing.Point(320, 400)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(64, 23)
        Me.Command2.TabIndex = 59
        Me.Command2.TabStop = False
        Me.Command2.Text = "&Info"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Command4.Location = New System.Drawing.Point(392, 400)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(104, 23)
        Me.Command4.TabIndex = 60
        Me.Command4.TabStop = False
        Me.Command4.Text = "Print &Screen"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Command3.Location = New System.Drawing.Point(504, 400)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(96, 23)
        Me.Command3.TabIndex = 61
        Me.Command3.TabStop = False
        Me.Command3.Text = "Print &Brackets"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Command1.Location = New System.Drawing.Point(608, 400)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(75, 23)
        Me.Command1.TabIndex = 62
        Me.Command1.TabStop = False
        Me.Command1.Text = "&Close"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Check2
        '
        Me.Check2.AutoCheck = False
        Me.Check2.BackColor = System.Drawing.SystemColors.Control
        Me.Check2.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Check2.Location = New System.Drawing.Point(549, 42)
        Me.Check2.Name = "Check2"
        Me.Check2.Size = New System.Drawing.Size(144, 17)
        Me.Check2.TabIndex = 63
        Me.Check2.TabStop = False
        Me.Check2.Text = "Final winner by &Drop"
        Me.Check2.UseVisualStyleBackColor = False
        '
        'RadioButton1
        '
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(560, 304)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(104, 16)
        Me.RadioButton1.TabIndex = 32
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Bracket &1"
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(560, 328)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(104, 16)
        Me.RadioButton2.TabIndex = 33
        Me.RadioButton2.Text = "Bracket &2"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(560, 216)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 40)
        Me.Label2.TabIndex = 66
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label3.Location = New System.Drawing.Point(8, 400)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 67
        Me.Label3.Text = "WotC"
        Me.Label3.Visible = False
        '
        'frmPlayoff1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(688, 438)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.Check2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Check18)
        Me.Controls.Add(Me.Check19)
        Me.Controls.Add(Me.Check17)
        Me.Controls.Add(Me.Check16)
        Me.Controls.Add(Me.Check14)
        Me.Controls.Add(Me.Check13)
        Me.Controls.Add(Me.Check12)
        Me.Controls.Add(Me.Check10)
        Me.Controls.Add(Me.Check9)
        Me.Controls.Add(Me.Check8)
        Me.Controls.Add(Me.Check7)
        Me.Controls.Add(Me.C31)
        Me.Controls.Add(Me.C30)
        Me.Controls.Add(Me.C28)
        Me.Controls.Add(Me.C27)
        Me.Controls.Add(Me.C24)
        Me.Controls.Add(Me.C23)
        Me.Controls.Add(Me.C22)
        Me.Controls.Add(Me.C21)
        Me.Controls.Add(Me.C16)
        Me.Controls.Add(Me.C15)
        Me.Controls.Add(Me.C14)
        Me.Controls.Add(Me.C13)
        Me.Controls.Add(Me.C12)
        Me.Controls.Add(Me.C11)
        Me.Controls.Add(Me.C10)
        Me.Controls.Add(Me.C9)
        Me.Controls.Add(Me.Check15)
        Me.Controls.Add(Me.Check6)
        Me.Controls.Add(Me.Check5)
        Me.Controls.Add(Me.C29)
        Me.Controls.Add(Me.C26)
        Me.Controls.Add(Me.C20)
        Me.Controls.Add(Me.C8)
        Me.Controls.Add(Me.C7)
        Me.Controls.Add(Me.C19)
        Me.Controls.Add(Me.C6)
        Me.Controls.Add(Me.C5)
        Me.Controls.Add(Me.Check4)
        Me.Controls.Add(Me.C18)
        Me.Controls.Add(Me.C4)
        Me.Controls.Add(Me.C3)
        Me.Controls.Add(Me.Check11)
        Me.Controls.Add(Me.C25)
        Me.Controls.Add(Me.Check3)
        Me.Controls.Add(Me.C17)
        Me.Controls.Add(Me.C2)
        Me.Controls.Add(Me.C1)
        Me.DoubleBuffered = True
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPlayoff1"
        Me.ShowIcon = False
        Me.Text = "Single Elimination Playoff"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents C1 As System.Windows.Forms.Button
    Friend WithEvents C2 As System.Windows.Forms.Button
    Friend WithEvents C17 As System.Windows.Forms.Button
    Friend WithEvents Check3 As System.Windows.Forms.CheckBox
    Friend WithEvents C25 As System.Windows.Forms.Button
    Friend WithEvents Check11 As System.Windows.Forms.CheckBox
    Friend WithEvents C3 As System.Windows.Forms.Button
    Friend WithEvents C4 As System.Windows.Forms.Button
    Friend WithEvents C18 As System.Windows.Forms.Button
    Friend WithEvents Check4 As System.Windows.Forms.CheckBox
    Friend WithEvents C5 As System.Windows.Forms.Button
    Friend WithEvents C6 As System.Windows.Forms.Button
    Friend WithEvents C19 As System.Windows.Forms.Button
    Friend WithEvents C7 As System.Windows.Forms.Button
    Friend WithEvents C8 As System.Windows.Forms.Button
    Friend WithEvents C20 As System.Windows.Forms.Button
    Friend WithEvents C26 As System.Windows.Forms.Button
    Friend WithEvents C29 As System.Windows.Forms.Button
    Friend WithEvents Check5 As System.Windows.Forms.CheckBox
    Friend WithEvents Check6 As System.Windows.Forms.CheckBox
    Friend WithEvents Check15 As System.Windows.Forms.CheckBox
    Friend WithEvents C9 As System.Windows.Forms.Button
    Friend WithEvents C10 As System.Windows.Forms.Button
    Friend WithEvents C11 As System.Windows.Forms.Button
    Friend WithEvents C12 As System.Windows.Forms.Button
    Friend WithEvents C13 As System.Windows.Forms.Button
    Friend WithEvents C14 As System.Windows.Forms.Button
    Friend WithEvents C15 As System.Windows.Forms.Button
    Friend WithEvents C16 As System.Windows.Forms.Button
    Friend WithEvents C21 As System.Windows.Forms.Button
    Friend WithEvents C22 As System.Windows.Forms.Button
    Friend WithEvents C23 As System.Windows.Forms.Button
    Friend WithEvents C24 As System.Windows.Forms.Button
    Friend WithEvents C27 As System.Windows.Forms.Button
    Friend WithEvents C28 As System.Windows.Forms.Button
    Friend WithEvents C30 As System.Windows.Forms.Button
    Friend WithEvents C31 As System.Windows.Forms.Button
    Friend WithEvents Check7 As System.Windows.Forms.CheckBox
    Friend WithEvents Check8 As System.Windows.Forms.CheckBox
    Friend WithEvents Check9 As System.Windows.Forms.CheckBox
    Friend WithEvents Check10 As System.Windows.Forms.CheckBox
    Friend WithEvents Check12 As System.Windows.Forms.CheckBox
    Friend WithEvents Check13 As System.Windows.Forms.CheckBox
    Friend WithEvents Check14 As System.Windows.Forms.CheckBox
    Friend WithEvents Check16 As System.Windows.Forms.CheckBox
    Friend WithEvents Check17 As System.Windows.Forms.CheckBox
    Friend WithEvents Check19 As System.Windows.Forms.CheckBox
    Friend WithEvents Check18 As System.Windows.Forms.CheckBox
    Friend WithEvents Command5 As System.Windows.Forms.Button
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents Command3 As System.Windows.Forms.Button
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Check2 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
