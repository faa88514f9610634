Partial Class frmMultiFormat
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
	Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
	Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Me.ListBox1 = New System.Windows.Forms.ListBox
Me.ListBox2 = New System.Windows.Forms.ListBox
Me.ListBox3 = New System.Windows.Forms.ListBox
Me.Button1 = New System.Windows.Forms.Button
Me.Label1 = New System.Windows.Forms.Label
Me.Label2 = New System.Windows.Forms.Label
Me.Label3 = New System.Windows.Forms.Label
Me.CheckBox1 = New System.Windows.Forms.CheckBox
Me.SuspendLayout()
Me.ListBox1.BackColor = System.Drawing.SystemColors.ControlLight
Me.ListBox1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.ListBox1.ItemHeight = 14
Me.ListBox1.Location = New System.Drawing.Point(8, 32)
Me.ListBox1.Name = "ListBox1"
Me.ListBox1.Size = New System.Drawing.Size(32, 256)
Me.ListBox1.TabIndex = 0
Me.ListBox1.TabStop = False
Me.ListBox2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.ListBox2.ItemHeight = 14
Me.ListBox2.Location = New System.Drawing.Point(40, 32)
Me.ListBox2.Name = "ListBox2"
Me.ListBox2.Size = New System.Drawing.Size(328, 256)
Me.ListBox2.TabIndex = 1
Me.ListBox3.BackColor = System.Drawing.SystemColors.ControlLight
Me.ListBox3.Location = New System.Drawing.Point(376, 32)
Me.ListBox3.Name = "ListBox3"
Me.ListBox3.Size = New System.Drawing.Size(280, 160)
Me.ListBox3.TabIndex = 2
Me.Button1.BackColor = System.Drawing.SystemColors.ButtonFace
Me.Button1.Location = New System.Drawing.Point(8, 307)
Me.Button1.Name = "Button1"
Me.Button1.Size = New System.Drawing.Size(83, 23)
Me.Button1.TabIndex = 4
Me.Button1.Text = "&Close"
Me.Button1.UseVisualStyleBackColor = False
Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
Me.Label1.Location = New System.Drawing.Point(376, 200)
Me.Label1.Name = "Label1"
Me.Label1.Size = New System.Drawing.Size(280, 88)
Me.Label1.TabIndex = 5
Me.Label2.Location = New System.Drawing.Point(8, 8)
Me.Label2.Name = "Label2"
Me.Label2.Size = New System.Drawing.Size(100, 23)
Me.Label2.TabIndex = 6
Me.Label2.Text = "Round"
Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
Me.Label3.Location = New System.Drawing.Point(376, 8)
Me.Label3.Name = "Label3"
Me.Label3.Size = New System.Drawing.Size(272, 23)
Me.Label3.TabIndex = 7
Me.Label3.Text = "Selectable Games"
Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
Me.CheckBox1.AutoCheck = False
Me.CheckBox1.AutoSize = True
Me.CheckBox1.Location = New System.Drawing.Point(190, 311)
Me.CheckBox1.Name = "CheckBox1"
Me.CheckBox1.Size = New System.Drawing.Size(83, 17)
Me.CheckBox1.TabIndex = 8
Me.CheckBox1.TabStop = False
Me.CheckBox1.Text = "Multi Format"
Me.CheckBox1.UseVisualStyleBackColor = True
Me.AcceptButton = Me.Button1
Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
Me.BackColor = System.Drawing.SystemColors.ControlLight
Me.ClientSize = New System.Drawing.Size(662, 342)
Me.Controls.Add(Me.CheckBox1)
Me.Controls.Add(Me.Label3)
Me.Controls.Add(Me.Label2)
Me.Controls.Add(Me.Label1)
Me.Controls.Add(Me.Button1)
Me.Controls.Add(Me.ListBox3)
Me.Controls.Add(Me.ListBox2)
Me.Controls.Add(Me.ListBox1)
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
Me.KeyPreview = True
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "frmMultiFormat"
Me.ShowIcon = False
Me.Text = "Multi Format Event"
Me.ResumeLayout(False)
Me.PerformLayout()

End Sub
#End Region
End Class
