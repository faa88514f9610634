Imports System.Threading
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.IO         'Access the TextReader and TextWriter classes.
Imports Scripting         'For accessing the TextStream object.
Imports System.Text         'For spitting out the stuff for the bbs

Partial Public Class Daddy
    Inherits System.Windows.Forms.Form

End Class
