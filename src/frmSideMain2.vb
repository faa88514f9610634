' Declares the designer-side half of a Windows Forms window: an ActiveX flex grid, group boxes, a
' list box, nine text boxes, labels, buttons, a scroll bar and two radio buttons, each declared
' WithEvents so handlers can bind with Handles clauses. It also keeps per-instance page setup,
' font and print dialogs, two Courier New fonts, and printing counters. Two parallel groups of
' fields, suffixed 1 and 2, each hold a row, a Long pin and three strings. The constructor must
' build the controls before any handler touches them, and Dispose releases the designer container.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class frmSideMain2
    Inherits System.Windows.Forms.Form

    Public Sub New()
        ' VB runs the field initializers below, such as the dialogs and fonts, after this base
        ' call and before InitializeComponent, so they already exist when the designer code runs.
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call; from a finalizer it is False, and
        ' other managed objects must not be touched then.
        If Disposing Then
            ' The components container is Nothing when the designer added no component that needs
            ' it, so the check avoids a null call.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths so the form's own window handle and controls are
        ' released.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' This is the ActiveX wrapper, so the flex grid's COM control must be registered on the
    ''' machine for InitializeComponent to succeed.
    ''' </summary>
    Friend WithEvents AxMSFlexGrid1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents Text2 As System.Windows.Forms.TextBox
    Friend WithEvents Text3 As System.Windows.Forms.TextBox
    Friend WithEvents Text4 As System.Windows.Forms.TextBox
    Friend WithEvents Text5 As System.Windows.Forms.TextBox
    Friend WithEvents Text6 As System.Windows.Forms.TextBox
    Friend WithEvents Text7 As System.Windows.Forms.TextBox
    Friend WithEvents Text8 As System.Windows.Forms.TextBox
    Friend WithEvents Text9 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Command3 As System.Windows.Forms.Button
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents Command5 As System.Windows.Forms.Button
    Friend WithEvents Command6 As System.Windows.Forms.Button
    Friend WithEvents Command7 As System.Windows.Forms.Button
    Friend WithEvents Command8 As System.Windows.Forms.Button
    Friend WithEvents Command9 As System.Windows.Forms.Button
    Friend WithEvents Command10 As System.Windows.Forms.Button
    Friend WithEvents Command11 As System.Windows.Forms.Button
    Friend WithEvents Command12 As System.Windows.Forms.Button
    Friend WithEvents Command13 As System.Windows.Forms.Button
    Friend WithEvents Command14 As System.Windows.Forms.Button
    Friend WithEvents Command15 As System.Windows.Forms.Button
    Friend WithEvents Command16 As System.Windows.Forms.Button
    Friend WithEvents Command17 As System.Windows.Forms.Button
    Friend WithEvents Command19 As System.Windows.Forms.Button
    Friend WithEvents Command20 As System.Windows.Forms.Button
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton

    'Department of Correction - Initial Review 

    Dim dlgPS As New PageSetupDialog
    Dim dlgFD As New FontDialog
    Dim dlgPD As New PrintDialog
    ''' <summary>
    ''' Both fonts are fixed-width Courier New, 8 and 12 points, so equal-length text lines up in
    ''' columns.
    ''' </summary>
    Dim Font8 As New Font("Courier New", 8, FontStyle.Regular)
    Dim cFont As New Font("Courier New", 12, FontStyle.Regular)
    Dim upstart As Boolean
    Dim abort As Boolean = False
    Dim checkPrint As Integer
    Dim iPrintAreaHeight As Integer
    Dim chold As Integer
    Dim lpp As Integer
    Dim L As Integer
    Dim lbox As New ListBox
    Dim rbox As New RichTextBox
    ''' <summary>
    ''' With one As clause in a Dim, VB gives both names the Integer type.
    ''' </summary>
    Dim huskrk, huskkol As Integer
    Dim HuskRow1 As Integer
    Dim HuskRow2 As Integer
    ''' <summary>
    ''' Long is 64-bit, so a pin up to 9,223,372,036,854,775,807 fits without overflow.
    ''' </summary>
    Dim HuskPin1 As Long
    Dim HuskPin2 As Long
    Dim HuskFNavn1 As String
    Dim HuskLNavn1 As String
    Dim HuskBet1 As String
    ''' <summary>
    ''' The second group mirrors the first field for field, so code that fills one group must fill
    ''' its counterpart the same way.
    ''' </summary>
    Dim HuskFNavn2 As String
    Dim HuskLNavn2 As String
    Dim HuskBet2 As String

End Class
