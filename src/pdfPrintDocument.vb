Imports System.Drawing.Printing

''' <summary>
''' Writes the pages of a report to the PDF file named by pdfFileName, A4 portrait with margins
''' of 25, with no dialog and no printer.
''' </summary>
Public Class pdfPrintDocument
    Inherits PrintDocument

End Class
