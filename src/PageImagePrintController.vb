Imports System.Drawing.Printing

''' <summary>
''' Prints each page as one image: the page code draws on a page image (one pixel per hundredth of
''' an inch, as pdfPrintDocument's pages), which then goes to the printer whole. Mono's printer
''' Graphics places text at 100/72 of its coordinates while lines land where they should, so text
''' drawn straight on it misses its boxes and the footer falls off the page.
''' </summary>
Public Class PageImagePrintController
    Inherits PrintController

    Private ReadOnly printer As New StandardPrintController()
    Private page As Bitmap
    Private pageGraphics As Graphics
    Private printerGraphics As Graphics

    Public Overrides Sub OnStartPrint(document As PrintDocument, e As PrintEventArgs)
        printer.OnStartPrint(document, e)
    End Sub

    Public Overrides Function OnStartPage(document As PrintDocument, e As PrintPageEventArgs) As Graphics
        printerGraphics = printer.OnStartPage(document, e)
        page = New Bitmap(e.PageBounds.Width, e.PageBounds.Height)
        page.SetResolution(100, 100)
        pageGraphics = Graphics.FromImage(page)
        pageGraphics.Clear(Color.White)
        Return pageGraphics
    End Function

    Public Overrides Sub OnEndPage(document As PrintDocument, e As PrintPageEventArgs)
        pageGraphics.Dispose()
        printerGraphics.DrawImage(page, New Rectangle(0, 0, page.Width, page.Height))
        page.Dispose()
        printer.OnEndPage(document, e)
    End Sub

    Public Overrides Sub OnEndPrint(document As PrintDocument, e As PrintEventArgs)
        printer.OnEndPrint(document, e)
    End Sub

End Class
