' Stands in for Windows Forms' PrintPreviewDialog, whose Print button does nothing under Mono 6.8
' (it only writes "do print here" to the console). As in Windows Forms, the dialog holds a
' PrintPreviewControl of the document, its Print button prints the document and leaves the dialog
' open, and Close ends the dialog with Cancel.
Namespace Global.System.Windows.Forms

    Public Class PrintPreviewDialog
        Inherits Form

        Private ReadOnly preview As New PrintPreviewControl With {.Dock = DockStyle.Fill}
        Friend ReadOnly PrintButton As New Button With {.Text = "Print", .Dock = DockStyle.Left}
        Friend ReadOnly CloseButton As New Button With {.Text = "Close", .Dock = DockStyle.Left}
        Private printer As Printing.PrintController

        Public Sub New()
            ClientSize = New Size(400, 300)
            Text = "Print preview"
            Dim bar As New Panel With {.Dock = DockStyle.Top, .Height = 26}
            bar.Controls.AddRange({CloseButton, PrintButton})
            Controls.Add(preview)
            Controls.Add(bar)
            AddHandler PrintButton.Click, Sub()
                                              If Document Is Nothing Then Return
                                              Dim previewing As Printing.PrintController = Document.PrintController
                                              Document.PrintController = printer
                                              Document.Print()
                                              Document.PrintController = previewing
                                          End Sub
            AddHandler CloseButton.Click, Sub() Close()
        End Sub

        Public Property Document As Printing.PrintDocument
            Get
                Return preview.Document
            End Get
            Set(ByVal value As Printing.PrintDocument)
                ' Mono's print dialog gave the document a controller that prints, which the preview
                ' control would print through (and so show no pages): it keeps that one for Print and
                ' draws its own pages of this document.
                printer = value.PrintController
                value.PrintController = Nothing
                preview.Document = value
                preview.InvalidatePreview()
            End Set
        End Property
    End Class
End Namespace
