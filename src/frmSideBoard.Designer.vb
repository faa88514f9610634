<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSideBoard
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

    Friend WithEvents DirListBox1 As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents Check2 As System.Windows.Forms.CheckBox
    Friend WithEvents DriveListBox1 As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Command3 As System.Windows.Forms.Button
    Friend WithEvents Command2 As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DirListBox1 = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Command4 = New System.Windows.Forms.Button
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.Check2 = New System.Windows.Forms.CheckBox
        Me.DriveListBox1 = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'DirListBox1
        '
        Me.DirListBox1.FormattingEnabled = True
        Me.DirListBox1.IntegralHeight = False
        Me.DirListBox1.Location = New System.Drawing.Point(200, 8)
        Me.DirListBox1.Name = "DirListBox1"
        Me.DirListBox1.Size = New System.Drawing.Size(176, 160)
        Me.DirListBox1.TabIndex = 0
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Command4.Location = New System.Drawing.Point(8, 8)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(184, 23)
        Me.Command4.TabIndex = 1
        Me.Command4.Text = "Select &Tournament Folder"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Check1
        '
        Me.Check1.Location = New System.Drawing.Point(16, 80)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(160, 24)
        Me.Check1.TabIndex = 2
        Me.Check1.Text = "Country &Breakdown"
        '
        'Check2
        '
        Me.Check2.Location = New System.Drawing.Point(16, 120)
        Me.Check2.Name = "Check2"
        Me.Check2.Size = New System.Drawing.Size(160, 24)
        Me.Check2.TabIndex = 3
        Me.Check2.Text = "Include Player &List"
        '
        'DriveListBox1
        '
        Me.DriveListBox1.FormattingEnabled = True
        Me.DriveListBox1.Location = New System.Drawing.Point(72, 40)
        Me.DriveListBox1.Name = "DriveListBox1"
        Me.DriveListBox1.Size = New System.Drawing.Size(121, 21)
        Me.DriveListBox1.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 192)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(304, 23)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "A file with identical file name will be replaced."
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Command1.Location = New System.Drawing.Point(200, 232)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(112, 23)
        Me.Command1.TabIndex = 6
        Me.Command1.Text = "&MakeFile"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.Info
        Me.Command3.Location = New System.Drawing.Point(112, 232)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(80, 23)
        Me.Command3.TabIndex = 7
        Me.Command3.Text = "&Info"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Command2.Location = New System.Drawing.Point(8, 232)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(96, 23)
        Me.Command2.TabIndex = 8
        Me.Command2.Text = "&Close"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'frmSideBoard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(384, 266)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DriveListBox1)
        Me.Controls.Add(Me.Check2)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.DirListBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmSideBoard"
        Me.ShowIcon = False
        Me.Text = "Generate Sideboard Files"
        Me.ResumeLayout(False)

    End Sub

End Class
