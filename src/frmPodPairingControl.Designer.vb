<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPodPairingControl
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
	Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Button3 As System.Windows.Forms.Button
	Friend WithEvents AxMSFlexGrid1 As AxMSFlexGridLib.AxMSFlexGrid
	Friend WithEvents Label5 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPodPairingControl))
		Me.ListBox1 = New System.Windows.Forms.ListBox
		Me.Button1 = New System.Windows.Forms.Button
		Me.Button2 = New System.Windows.Forms.Button
		Me.TextBox1 = New System.Windows.Forms.TextBox
		Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Button3 = New System.Windows.Forms.Button
		Me.AxMSFlexGrid1 = New AxMSFlexGridLib.AxMSFlexGrid
		CType(Me.AxMSFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ListBox1
		'
		Me.ListBox1.BackColor = System.Drawing.SystemColors.ControlLight
		Me.ListBox1.Location = New System.Drawing.Point(8, 48)
		Me.ListBox1.Name = "ListBox1"
		Me.ListBox1.Size = New System.Drawing.Size(128, 199)
		Me.ListBox1.TabIndex = 1
		'
		'Button1
		'
		Me.Button1.BackColor = System.Drawing.Color.Green
		Me.Button1.ForeColor = System.Drawing.SystemColors.ControlLightLight
		Me.Button1.Location = New System.Drawing.Point(8, 272)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(64, 24)
		Me.Button1.TabIndex = 2
		Me.Button1.Text = "&Re-Pair"
		Me.Button1.UseVisualStyleBackColor = False
		'
		'Button2
		'
		Me.Button2.BackColor = System.Drawing.SystemColors.ButtonFace
		Me.Button2.Location = New System.Drawing.Point(89, 370)
		Me.Button2.Name = "Button2"
		Me.Button2.Size = New System.Drawing.Size(58, 23)
		Me.Button2.TabIndex = 3
		Me.Button2.Text = "&Info"
		Me.Button2.UseVisualStyleBackColor = False
		'
		'TextBox1
		'
		Me.TextBox1.Location = New System.Drawing.Point(80, 272)
		Me.TextBox1.MaxLength = 3
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.Size = New System.Drawing.Size(32, 20)
		Me.TextBox1.TabIndex = 4
		Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'VScrollBar1
		'
		Me.VScrollBar1.LargeChange = 1
		Me.VScrollBar1.Location = New System.Drawing.Point(120, 272)
		Me.VScrollBar1.Maximum = 250
		Me.VScrollBar1.Minimum = 1
		Me.VScrollBar1.Name = "VScrollBar1"
		Me.VScrollBar1.Size = New System.Drawing.Size(17, 64)
		Me.VScrollBar1.TabIndex = 5
		Me.VScrollBar1.TabStop = True
		Me.VScrollBar1.Value = 1
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(72, 296)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(45, 23)
		Me.Label1.TabIndex = 6
		Me.Label1.Text = "Pod"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(256, 16)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(320, 23)
		Me.Label2.TabIndex = 7
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(8, 16)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(232, 23)
		Me.Label3.TabIndex = 8
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(200, 344)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(352, 23)
		Me.Label4.TabIndex = 9
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(5, 319)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(107, 48)
		Me.Label5.TabIndex = 10
		Me.Label5.Text = "A re-pair is fully implemented"
		'
		'Button3
		'
		Me.Button3.BackColor = System.Drawing.SystemColors.ButtonFace
		Me.Button3.Location = New System.Drawing.Point(8, 370)
		Me.Button3.Name = "Button3"
		Me.Button3.Size = New System.Drawing.Size(75, 23)
		Me.Button3.TabIndex = 11
		Me.Button3.Text = "&Close"
		Me.Button3.UseVisualStyleBackColor = False
		'
		'AxMSFlexGrid1
		'
		Me.AxMSFlexGrid1.Location = New System.Drawing.Point(142, 48)
		Me.AxMSFlexGrid1.Name = "AxMSFlexGrid1"
		Me.AxMSFlexGrid1.OcxState = CType(resources.GetObject("AxMSFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
		Me.AxMSFlexGrid1.Size = New System.Drawing.Size(489, 288)
		Me.AxMSFlexGrid1.TabIndex = 12
		Me.AxMSFlexGrid1.TabStop = False
		'
		'frmPodPairingControl
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.ControlLight
		Me.ClientSize = New System.Drawing.Size(634, 400)
		Me.Controls.Add(Me.AxMSFlexGrid1)
		Me.Controls.Add(Me.Button3)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.VScrollBar1)
		Me.Controls.Add(Me.TextBox1)
		Me.Controls.Add(Me.Button2)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.ListBox1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmPodPairingControl"
		Me.ShowIcon = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Pod Pairing Control"
		CType(Me.AxMSFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

End Class
