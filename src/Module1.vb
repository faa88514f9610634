Option Strict Off
Option Explicit On 

''' <summary>
''' Public fields here are shared by every form in the namespace. frmF12 sets F12 back to Nothing
''' when it closes, so F12 does not keep a closed frmF12 after that.
''' </summary>
Module Module1

    ' "PlayerList"-Fenster Teilnehmerliste         : form112.vb
    ' "cmdBreak"-Fenster ein Turnier beenden       : form113.vb
    ' "cmdRestart"-Fenster beendetes Turnier aufsetzen : form114.vb
    ' "cmdModPlayer"-Fenster Ein Spieler von A-Z   : form115.vb
    ' "cmdModTeam"-Fenster Eine Mannschaft von A-Z: form117.vb
    ' "cmdListen"-Fenster mehrere Listen drucken   : form122.vb

    ' "Hilfe?"       Fenster zeigt HTML log        : form137.vb

    ' DDR-Auslosung: Reihenfolge "Nicht bereit"    : form145.vb
    ' "cmdChgPW-Fenster Passworten aendern         : form297.vb
    ' "cmdExchgData"-Fenster um Meldungen ueberspielen : form199.vb
    Public F12 As frmF12                                                    ' form198.vb
    Public F9flg As Boolean                                                 ' form76.vb
    Public WP As System.Drawing.Printing.PrintDocument                     ' form76.vb
    Public Switzerland As System.Resources.ResourceManager                 ' in Form1, Declares
    Public HTMLReport As RichTextBoxPrintCtrl.RichTextBoxPrintCtrl          ' form117.vb
    Public form117Start As Date                                             ' form117.vb
    Public form117Flg As Boolean                                            ' form117.vb
    Public Gc As System.Globalization.CultureInfo
End Module
