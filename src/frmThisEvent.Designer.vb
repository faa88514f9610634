<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmThisEvent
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
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(150, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Tournament code"
        Me.Controls.Add(Me.Label1)
        Me.Label21.Name = "Label21"
        Me.Label21.Location = New System.Drawing.Point(160, 8)
        Me.Label21.Size = New System.Drawing.Size(300, 20)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = ""
        Me.Controls.Add(Me.Label21)
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(8, 30)
        Me.Label2.Size = New System.Drawing.Size(150, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Tournament name"
        Me.Controls.Add(Me.Label2)
        Me.Label22.Name = "Label22"
        Me.Label22.Location = New System.Drawing.Point(160, 30)
        Me.Label22.Size = New System.Drawing.Size(300, 20)
        Me.Label22.TabIndex = 3
        Me.Label22.Text = ""
        Me.Controls.Add(Me.Label22)
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(8, 52)
        Me.Label3.Size = New System.Drawing.Size(150, 20)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Format"
        Me.Controls.Add(Me.Label3)
        Me.Label23.Name = "Label23"
        Me.Label23.Location = New System.Drawing.Point(160, 52)
        Me.Label23.Size = New System.Drawing.Size(300, 20)
        Me.Label23.TabIndex = 5
        Me.Label23.Text = ""
        Me.Controls.Add(Me.Label23)
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(8, 74)
        Me.Label4.Size = New System.Drawing.Size(150, 20)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Start date"
        Me.Controls.Add(Me.Label4)
        Me.Label24.Name = "Label24"
        Me.Label24.Location = New System.Drawing.Point(160, 74)
        Me.Label24.Size = New System.Drawing.Size(300, 20)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = ""
        Me.Controls.Add(Me.Label24)
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(8, 96)
        Me.Label5.Size = New System.Drawing.Size(150, 20)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "End date"
        Me.Controls.Add(Me.Label5)
        Me.Label25.Name = "Label25"
        Me.Label25.Location = New System.Drawing.Point(160, 96)
        Me.Label25.Size = New System.Drawing.Size(300, 20)
        Me.Label25.TabIndex = 9
        Me.Label25.Text = ""
        Me.Controls.Add(Me.Label25)
        Me.Label6.Name = "Label6"
        Me.Label6.Location = New System.Drawing.Point(8, 118)
        Me.Label6.Size = New System.Drawing.Size(150, 20)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Sanctioning number"
        Me.Controls.Add(Me.Label6)
        Me.Label26.Name = "Label26"
        Me.Label26.Location = New System.Drawing.Point(160, 118)
        Me.Label26.Size = New System.Drawing.Size(300, 20)
        Me.Label26.TabIndex = 11
        Me.Label26.Text = ""
        Me.Controls.Add(Me.Label26)
        Me.Label7.Name = "Label7"
        Me.Label7.Location = New System.Drawing.Point(8, 140)
        Me.Label7.Size = New System.Drawing.Size(150, 20)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Organizer"
        Me.Controls.Add(Me.Label7)
        Me.Label27.Name = "Label27"
        Me.Label27.Location = New System.Drawing.Point(160, 140)
        Me.Label27.Size = New System.Drawing.Size(300, 20)
        Me.Label27.TabIndex = 13
        Me.Label27.Text = ""
        Me.Controls.Add(Me.Label27)
        Me.Label8.Name = "Label8"
        Me.Label8.Location = New System.Drawing.Point(8, 162)
        Me.Label8.Size = New System.Drawing.Size(150, 20)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Head judge"
        Me.Controls.Add(Me.Label8)
        Me.Label28.Name = "Label28"
        Me.Label28.Location = New System.Drawing.Point(160, 162)
        Me.Label28.Size = New System.Drawing.Size(300, 20)
        Me.Label28.TabIndex = 15
        Me.Label28.Text = ""
        Me.Controls.Add(Me.Label28)
        Me.Label9.Name = "Label9"
        Me.Label9.Location = New System.Drawing.Point(8, 184)
        Me.Label9.Size = New System.Drawing.Size(150, 20)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Rounds played / planned"
        Me.Controls.Add(Me.Label9)
        Me.Label29.Name = "Label29"
        Me.Label29.Location = New System.Drawing.Point(160, 184)
        Me.Label29.Size = New System.Drawing.Size(300, 20)
        Me.Label29.TabIndex = 17
        Me.Label29.Text = ""
        Me.Controls.Add(Me.Label29)
        Me.Label10.Name = "Label10"
        Me.Label10.Location = New System.Drawing.Point(8, 206)
        Me.Label10.Size = New System.Drawing.Size(150, 20)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Players active / enrolled"
        Me.Controls.Add(Me.Label10)
        Me.Label30.Name = "Label30"
        Me.Label30.Location = New System.Drawing.Point(160, 206)
        Me.Label30.Size = New System.Drawing.Size(300, 20)
        Me.Label30.TabIndex = 19
        Me.Label30.Text = ""
        Me.Controls.Add(Me.Label30)
        Me.Label11.Name = "Label11"
        Me.Label11.Location = New System.Drawing.Point(8, 228)
        Me.Label11.Size = New System.Drawing.Size(150, 20)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Teams"
        Me.Controls.Add(Me.Label11)
        Me.Label31.Name = "Label31"
        Me.Label31.Location = New System.Drawing.Point(160, 228)
        Me.Label31.Size = New System.Drawing.Size(300, 20)
        Me.Label31.TabIndex = 21
        Me.Label31.Text = ""
        Me.Controls.Add(Me.Label31)
        Me.Label12.Name = "Label12"
        Me.Label12.Location = New System.Drawing.Point(8, 250)
        Me.Label12.Size = New System.Drawing.Size(150, 20)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Folder"
        Me.Controls.Add(Me.Label12)
        Me.Label32.Name = "Label32"
        Me.Label32.Location = New System.Drawing.Point(160, 250)
        Me.Label32.Size = New System.Drawing.Size(300, 20)
        Me.Label32.TabIndex = 23
        Me.Label32.Text = ""
        Me.Controls.Add(Me.Label32)
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(364, 278)
        Me.Button1.Size = New System.Drawing.Size(96, 26)
        Me.Button1.TabIndex = 24
        Me.Button1.Text = "Close"
        Me.Controls.Add(Me.Button1)
        Me.ClientSize = New System.Drawing.Size(468, 312)
        Me.KeyPreview = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmThisEvent"
        Me.Text = "This Event"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
