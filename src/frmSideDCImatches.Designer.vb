<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSideDCImatches
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents AxMSFlexGrid2 As AxMSFlexGridLib.AxMSFlexGrid
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSideDCImatches))
    Me.AxMSFlexGrid2 = New AxMSFlexGridLib.AxMSFlexGrid
    CType(Me.AxMSFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'AxMSFlexGrid2
    '
    Me.AxMSFlexGrid2.Location = New System.Drawing.Point(8, 8)
    Me.AxMSFlexGrid2.Name = "AxMSFlexGrid2"
    Me.AxMSFlexGrid2.OcxState = CType(resources.GetObject("AxMSFlexGrid2.OcxState"), System.Windows.Forms.AxHost.State)
    Me.AxMSFlexGrid2.Size = New System.Drawing.Size(320, 288)
    Me.AxMSFlexGrid2.TabIndex = 0
    '
    'frmSideDCImatches
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.BackColor = System.Drawing.Color.Gainsboro
    Me.ClientSize = New System.Drawing.Size(336, 302)
    Me.Controls.Add(Me.AxMSFlexGrid2)
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.Name = "frmSideDCImatches"
    Me.ShowIcon = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "MELVATIA Event Report"
    CType(Me.AxMSFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
#End Region 
End Class
