Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO
Imports iTextSharp.text.pdf

''' <summary>
''' Writes the pages of a report to the PDF file named by pdfFileName, A4 portrait with margins
''' of 25, with no dialog and no printer.
''' </summary>
Public Class pdfPrintDocument
    Inherits PrintDocument

    ''' <summary>
    ''' Runs BeginPrint, then QueryPageSettings and PrintPage for each page while HasMorePages is
    ''' set, then EndPrint, as a print controller would. Each page is drawn on an A4 image (827 x
    ''' 1169 hundredths of an inch, MarginBounds 25, 25, 777, 1119) that becomes a PDF page.
    ''' </summary>
    Public Shadows Sub Print()
        Dim begin As New PrintEventArgs()
        OnBeginPrint(begin)
        If begin.Cancel Then Exit Sub

        Dim settings As PageSettings = DefaultPageSettings
        settings.Margins = New Margins(25, 25, 25, 25)
        Dim doc As New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 0, 0, 0, 0)
        PdfWriter.GetInstance(doc, New FileStream(pdfFileName, FileMode.Create))
        doc.Open()
        Try
            Dim morePages As Boolean = True
            While morePages
                OnQueryPageSettings(New QueryPageSettingsEventArgs(settings))
                ' One pixel per hundredth of an inch, the unit of the page code (and of a printer's
                ' Graphics), so the page image has a fixed resolution of 100 dpi.
                Using page As New Bitmap(827, 1169, PixelFormat.Format24bppRgb)
                    page.SetResolution(100, 100)
                    Using g As Graphics = Graphics.FromImage(page)
                        g.Clear(Color.White)
                        Dim e As New PrintPageEventArgs(g, New Rectangle(25, 25, 777, 1119), New Rectangle(0, 0, 827, 1169), settings)
                        OnPrintPage(e)
                        morePages = e.HasMorePages AndAlso Not e.Cancel
                    End Using
                    Using png As New MemoryStream()
                        page.Save(png, ImageFormat.Png)
                        Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(png.ToArray())
                        img.ScaleAbsolute(doc.PageSize.Width, doc.PageSize.Height)
                        img.SetAbsolutePosition(0, 0)
                        doc.NewPage()
                        doc.Add(img)
                    End Using
                End Using
            End While
        Finally
            doc.Close()
            OnEndPrint(New PrintEventArgs())
        End Try
    End Sub

End Class
