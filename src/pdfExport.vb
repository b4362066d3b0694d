' Builds a multi-page report of the six band scans through pdfPrintDocument, after the user picks
' a .pdf file name in a save dialog. MakePDF resets the module-level paging state, decodes the
' installer and customer details, and starts printing; PrintDocPDF_PrintPage then runs once per
' page. The counter pPage chooses each page's content: page 1 is a rotated overview of all six
' charts with one shared legend, page 2 lists every band's table one after another, and pages 3 to
' 8 each hold one band's chart, legend and table. A table that overflows sets HasMorePages and
' leaves pPage unchanged, so the same case runs again on the next page and resumes at the row kept
' in iTableRowIndex. The header and footer helpers frame each page that gets content with customer
' details at the top and installer, file and application details at the bottom.
Imports System.Drawing.Printing

''' <summary>
''' Class to manage custom Print Prey
''' </summary>
Partial Module pdfExport

    ''' <summary>
    ''' Printable area of an A4 page
    ''' </summary>
    Public Enum AreaSize
        X = 25
        Y = 25
        Width = 777
        Height = 1119
    End Enum

    ''' <summary>
    ''' Resolution to be used for printing in pixels per inch
    '''</summary>
    Public Enum PrinterResolution
        PixelX = 600
        PixelY = 600
    End Enum

    ''' <summary>
    ''' Decode64 fills this and InstallerData, and PrintHeaderInfo and PrintFooterInfo read them, so
    ''' decoding has to happen before the first page is drawn, as MakePDF arranges.
    ''' </summary>
    Private FinalCustomerData As FinalCustomerData
    Private InstallerData As AncillaryData
    ''' <summary>
    ''' Row at which the next call to PrintAllTables or PrintTable resumes a table that ran off the
    ''' previous page. 0 means the table starts at its first row and its title gets no continuation
    ''' suffix. BeginPrint clears it, and so does every table that finishes.
    ''' </summary>
    Private iTableRowIndex As Integer
    ''' <summary>
    ''' Case 2 compares pPageIndex with Count - 1 of this list to decide whether another page
    ''' follows the full-tables pass.
    ''' </summary>
    Private Listpages As New List(Of Integer)

    Private DocName As String = ""
    ''' <summary>
    ''' y at which the next table of the page-2 pass starts; 0 puts it at the top after a page
    ''' break.
    ''' </summary>
    Private LastYPos As Integer = 0

    ''' <summary>
    ''' In the page-2 pass, the band whose table was finished last. The loop increments it before
    ''' passing it to PrintAllTables as the band number, so lowering it by one makes the next page
    ''' print the same band again.
    ''' </summary>
    Private ptrTable As Integer = Graph._B700
    ''' <summary>
    ''' Becomes True once page 2 has started band 1's table, so later pages of the pass go straight
    ''' to the loop instead of restarting band 1.
    ''' </summary>
    Private bStartPrintFullTables As Boolean = False

    Private extraTextOnHeader As String = ""

    ''' <summary>
    ''' Takes the scan-sourced pair of Base64 strings when Bit5 is set in Config.SoftwareStatus,
    ''' otherwise the file-sourced pair. Each string is decoded to UTF-8 text and split on '|'. Each
    ''' must yield at least nine fields, because fewer fields raise ArgumentOutOfRangeException at
    ''' the list index. Text that is not valid Base64 raises FormatException. Fields past the ninth
    ''' are ignored.
    ''' </summary>
    Private Sub Decode64()
        Dim sInstaller As String = ""
        Dim sFinalCustomer As String = ""

        If (Config.SoftwareStatus And BitMode.Bit5) = BitMode.Bit5 Then
            sInstaller = InfosDataCfg.ExtraInfosUFromScan
            sFinalCustomer = InfosDataCfg.ExtraInfosFCFromScan
        Else
            sInstaller = InfosDataCfg.ExtraInfosUFromFile
            sFinalCustomer = InfosDataCfg.ExtraInfosFCFromFile
        End If

        Dim encodedDataAsBytes() As Byte
        Dim tmp As String

        encodedDataAsBytes = System.Convert.FromBase64String(sInstaller)
        tmp = System.Text.Encoding.UTF8.GetString(encodedDataAsBytes)
        Dim iL As List(Of String) = tmp.Split("|"c).ToList()

        'SAVE READ SETTINGS
        InstallerData.UserAddress = iL(0)
        InstallerData.UserCity = iL(1)
        InstallerData.UserCompany = iL(2)
        InstallerData.UserEmail = iL(3)
        InstallerData.UserName = iL(4)
        InstallerData.UserPhone = iL(5)
        InstallerData.UserSurname = iL(6)
        InstallerData.UserZIP = iL(7)
        InstallerData.UserWWW = iL(8)

        encodedDataAsBytes = System.Convert.FromBase64String(sFinalCustomer)
        tmp = System.Text.Encoding.UTF8.GetString(encodedDataAsBytes)
        Dim fL As List(Of String) = tmp.Split("|"c).ToList()

        ' The customer fields come in a different order from the installer's: index 4 is
        ' FinalCustomerMore and the name sits at index 5, so the two lists cannot share one field
        ' map.
        FinalCustomerData.FinalCustomerAddress = fL(0)
        FinalCustomerData.FinalCustomerCity = fL(1)
        FinalCustomerData.FinalCustomerCompany = fL(2)
        FinalCustomerData.FinalCustomerEmail = fL(3)
        FinalCustomerData.FinalCustomerMore = fL(4)
        FinalCustomerData.FinalCustomerName = fL(5)
        FinalCustomerData.FinalCustomerPhone = fL(6)
        FinalCustomerData.FinalCustomerSurname = fL(7)
        FinalCustomerData.FinalCustomerZIP = fL(8)

    End Sub

    Public Sub MakePDF()
        Dim pd As New pdfPrintDocument

        ' DocName serves both as the print job name and as the file name shown in the footer.
        ' pdfFileName gets the proposed name plus .pdf and is then replaced by whatever path the
        ' user confirms.
        DocName = CreateFileName()
        pd.DocumentName = DocName
        pdfFileName = DocName & ".pdf"

        Dim savefile As New SaveFileDialog
        With savefile
            .InitialDirectory = Config.pathdata
            .CheckPathExists = True
            .FileName = pdfFileName
            .DefaultExt = ".pdf"
            .Filter = rsstrings.GetString("fltPdf")
        End With

        ' Cancelling only disposes the document. No state is reset and nothing is printed.
        If savefile.ShowDialog = DialogResult.OK Then
            pdfFileName = savefile.FileName

            ' The paging counters are module fields that keep their values between exports, so
            ' every one that PrintPage reads is reset here. Without this, a second export would
            ' begin where the previous one stopped.
            pPage = 1
            pPageIndex = 0
            LastYPos = 0
            ptrTable = Graph._B700
            bStartPrintFullTables = False
            ' Decoding comes before print because the header and footer read the decoded fields.
            Decode64()

            ' The handlers are attached to a new document on every call, so repeated exports never
            ' stack handlers on one object. VB's relaxed delegate conversion lets the
            ' parameterless BeginPrint Sub act as the handler.
            AddHandler pd.PrintPage, AddressOf PrintDocPDF_PrintPage
            AddHandler pd.BeginPrint, AddressOf PrintDocPDF_BeginPrint

            pd.print()
            pd.Dispose()

        Else
            pd.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' pPage names the page that is due, and it advances only once that page's content is complete.
    ''' A case that overflows therefore runs again on the next event. Paths that end in Exit Sub
    ''' skip the bookkeeping after the Select, so pPageIndex is not advanced for those pages.
    ''' </summary>
    Private Sub PrintDocPDF_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Select Case pPage
            Case 1

                Dim rec700mhz As New Rectangle
                Dim rec800mhz As New Rectangle
                Dim rec900mhz As New Rectangle
                Dim rec1800mhz As New Rectangle
                Dim rec2100mhz As New Rectangle
                Dim rec2600mhz As New Rectangle
                Dim recLegend As New Rectangle

                ' The header is drawn before the rotation below so that it stays upright. The
                ' footer clears the transform itself.
                e.Graphics.ResetTransform()
                PrintHeaderInfo(e)

                '1 riga  700 - 800 - 900
                '2 riga  1800 - 2100 - 2600
                '3 riga legenda
                Dim w As Integer = ((e.MarginBounds.Width - 50) / 2)
                ' The / operator gives a Double, which is rounded when stored in an Integer. With
                ' margins of 700 by 1000, w = (700 - 50) / 2 = 325 and h = (950 / 7) * 2 = 271.43,
                ' stored as 271. Each chart box is h wide and w high in the rotated space, which
                ' gives three columns and two rows.
                Dim h As Integer = ((e.MarginBounds.Height - 50) / 7) * 2

                rec700mhz = New Rectangle(50, 25, h, w)
                rec800mhz = New Rectangle(50 + h, 25, h, w)
                rec900mhz = New Rectangle(50 + (h * 2), 25, h, w)

                rec1800mhz = New Rectangle(50, w + 25, h, w)
                rec2100mhz = New Rectangle(50 + h, w + 25, h, w)
                rec2600mhz = New Rectangle(50 + (2 * h), w + 25, h, w)

                ' The legend follows the third column at x 50 + 3h, spans both rows (height 2w),
                ' and takes whatever remains of MarginBounds.Width.
                recLegend = New Rectangle(50 + (h * 3), 25, e.MarginBounds.Width - (h * 3), w * 2)
                ' The translation is prepended first and the rotation after it, so a drawn point
                ' (x, y) lands on the page at (y, MarginBounds.Height - x). Drawn x therefore runs
                ' up the page from the bottom margin and y runs to the right, and everything until
                ' the footer resets the transform comes out landscape.
                e.Graphics.TranslateTransform(0, e.MarginBounds.Height)
                e.Graphics.RotateTransform(-90)

                Dim XborderPen As New Pen(Color.Black, 1)

                '700
                e.Graphics.DrawRectangle(XborderPen, rec700mhz)
                '800
                e.Graphics.DrawRectangle(XborderPen, rec800mhz)
                '900
                e.Graphics.DrawRectangle(XborderPen, rec900mhz)

                '1800
                e.Graphics.DrawRectangle(XborderPen, rec1800mhz)
                '2100
                e.Graphics.DrawRectangle(XborderPen, rec2100mhz)
                '2600
                e.Graphics.DrawRectangle(XborderPen, rec2600mhz)
                'LEGEND
                e.Graphics.DrawRectangle(XborderPen, recLegend)
                ' The legend frame is drawn a second time, with a width taken from the page length
                ' in rotated x: MarginBounds.Height minus the legend's x, MarginBounds.X and 20.
                recLegend.Width = e.MarginBounds.Height - recLegend.X - e.MarginBounds.X - 20
                e.Graphics.DrawRectangle(XborderPen, recLegend)

                Dim reclocal As Rectangle

                Dim sfLegend As New StringFormat
                sfLegend.Alignment = StringAlignment.Center
                sfLegend.LineAlignment = StringAlignment.Far


                reclocal = recLegend
                ' The title strip is 35 high, with the text pinned to its bottom edge because
                ' LineAlignment is Far.
                reclocal.Height = 35
                e.Graphics.DrawString(rsstrings.GetString("pLegend"), New Font("Arial", 8, FontStyle.Bold), Brushes.Black, reclocal, sfLegend)

                ' The legend rows come from all six band scans merged into one table. Columns 8, 2
                ' and 5 supply the name, the code and the ARGB colour.
                Dim dbLegg As DataTable = functions.ScanBandForOperator(1)
                dbLegg.Merge(functions.ScanBandForOperator(2))
                dbLegg.Merge(functions.ScanBandForOperator(3))

                dbLegg.Merge(functions.ScanBandForOperator(4))
                dbLegg.Merge(functions.ScanBandForOperator(5))
                dbLegg.Merge(functions.ScanBandForOperator(6))

                Dim SimpleRecordList As New List(Of sRec)

                For Each tRow In dbLegg.Rows
                    Dim X As sRec
                    X.ServiceName = tRow(8)
                    X.ServiceMMCMNC = tRow(2)
                    X.ServiceColor = tRow(5)
                    SimpleRecordList.Add(X)
                Next

                ' Distinct compares records by sRec's equality, so an operator found in several
                ' bands is listed once only when its records compare equal.
                Dim simpleList As List(Of sRec) = SimpleRecordList.Distinct.ToList

                ' Starting at 68 and moving down 25 before each entry puts the first operator bar
                ' at y 93 and the next at 118. Bars are 18 high, which leaves 7-pixel gaps, and
                ' sit 1 pixel inside the frame on each side.
                reclocal.Height = 18
                reclocal.Y = 68
                reclocal.X = reclocal.X + 1
                reclocal.Width = reclocal.Width - 2

                For Each S As sRec In simpleList
                    reclocal.Y = reclocal.Y + 25

                    ' The label colour is derived from the fill through HighContrastColor so the
                    ' name stays readable on any operator colour. Using disposes the brushes and
                    ' font after each entry.
                    Using opeBrush As New SolidBrush(Color.FromArgb(S.ServiceColor)), opeTextBrush As New SolidBrush(HighContrastColor(Color.FromArgb(S.ServiceColor))), opeFont As New Font("Arial", 8)
                        e.Graphics.FillRectangle(opeBrush, reclocal)
                        e.Graphics.DrawString(S.ServiceName, opeFont, opeTextBrush, reclocal, sfLegend)
                    End Using

                Next

                ' One empty step separates operators from markers. With two operators the last bar
                ' is at 118, so marker 1 lands at 168 and marker 2 at 193.
                reclocal.Y = reclocal.Y + 25

                If Config.Mrk1Value.enabled = True Then
                    reclocal.Y = reclocal.Y + 25
                    Dim myBrushX As New SolidBrush(Config.Marker1_colour)
                    Dim myBrushcontrastX As New SolidBrush(HighContrastColor(Config.Marker1_colour))

                    e.Graphics.FillRectangle(myBrushX, reclocal)
                    ' The label shows the stored marker value minus 120, so a stored value of 50
                    ' prints as "Marker 1: -70 dBm".
                    e.Graphics.DrawString(String.Format("Marker 1: {0} dBm", Config.Mrk1Value.value - 120), New Font("Arial", 8), myBrushcontrastX, reclocal, sfLegend)
                End If

                If Config.Mrk2Value.enabled = True Then
                    reclocal.Y = reclocal.Y + 25
                    Dim myBrushY As New SolidBrush(Config.Marker2_colour)
                    Dim myBrushcontrastY As New SolidBrush(HighContrastColor(Config.Marker2_colour))

                    e.Graphics.FillRectangle(myBrushY, reclocal)
                    e.Graphics.DrawString(String.Format("Marker 2: {0} dBm", Config.Mrk2Value.value - 120), New Font("Arial", 8), myBrushcontrastY, reclocal, sfLegend)
                End If


                'DRAW CHART
                Dim rec700localhz As Rectangle = rec700mhz
                ' Each chart is painted 3 pixels inside its frame on every side, with width and
                ' height each reduced by 6, so the frame line stays visible. PrintPaint draws onto
                ' the rotated Graphics, so the charts come out landscape as well.
                rec700localhz.X = rec700localhz.X + 3
                rec700localhz.Y = rec700localhz.Y + 3
                rec700localhz.Width = rec700localhz.Width - 6
                rec700localhz.Height = rec700localhz.Height - 6

                fMain.chart700.Printing.PrintPaint(e.Graphics, rec700localhz)


                Dim rec800localhz As Rectangle = rec800mhz
                rec800localhz.X = rec800localhz.X + 3
                rec800localhz.Y = rec800localhz.Y + 3
                rec800localhz.Width = rec800localhz.Width - 6
                rec800localhz.Height = rec800localhz.Height - 6

                fMain.chart800.Printing.PrintPaint(e.Graphics, rec800localhz)

                Dim rec900localhz As Rectangle = rec900mhz
                rec900localhz.X = rec900localhz.X + 3
                rec900localhz.Y = rec900localhz.Y + 3
                rec900localhz.Width = rec900localhz.Width - 6
                rec900localhz.Height = rec900localhz.Height - 6

                fMain.chart900.Printing.PrintPaint(e.Graphics, rec900localhz)

                Dim rec1800localhz As Rectangle = rec1800mhz
                rec1800localhz.X = rec1800localhz.X + 3
                rec1800localhz.Y = rec1800localhz.Y + 3
                rec1800localhz.Width = rec1800localhz.Width - 6
                rec1800localhz.Height = rec1800localhz.Height - 6

                fMain.chart1800.Printing.PrintPaint(e.Graphics, rec1800localhz)

                Dim rec2100localhz As Rectangle = rec2100mhz
                rec2100localhz.X = rec2100localhz.X + 3
                rec2100localhz.Y = rec2100localhz.Y + 3
                rec2100localhz.Width = rec2100localhz.Width - 6
                rec2100localhz.Height = rec2100localhz.Height - 6

                fMain.chart2100.Printing.PrintPaint(e.Graphics, rec2100localhz)

                Dim rec2600localhz As Rectangle = rec2600mhz
                rec2600localhz.X = rec2600localhz.X + 3
                rec2600localhz.Y = rec2600localhz.Y + 3
                rec2600localhz.Width = rec2600localhz.Width - 6
                rec2600localhz.Height = rec2600localhz.Height - 6

                fMain.chart2600.Printing.PrintPaint(e.Graphics, rec2600localhz)


                ' The footer clears the rotation before drawing, so it is printed upright at the
                ' page bottom.
                PrintFooterInfo(DocName, e)

                ' Page 1 always leads on to page 2.
                e.HasMorePages = True
                pPage = pPage + 1
            Case 2

                PrintHeaderInfo(e)
                If bStartPrintFullTables = False Then
                    ' The first page of the pass starts band 1 at the top. PrintAllTables returns
                    ' the y just below the table, or 0 when band 1 did not fit.
                    LastYPos = PrintAllTables(e, 1, 0)
                    ptrTable = Graph._B700
                    bStartPrintFullTables = True
                    ' Band 1 goes on past this page: stepped back, ptrTable leads the next page's
                    ' loop to band 1 again, which resumes at iTableRowIndex.
                    If LastYPos = 0 Then
                        PrintFooterInfo(DocName, e)
                        e.HasMorePages = True
                        ptrTable = ptrTable - 1
                        Exit Sub
                    End If
                End If

                ' Each pass prints the next band's table below the previous one, starting at
                ' LastYPos. The loop ends once ptrTable reaches Graph._B2600.
                Do

                    ptrTable = ptrTable + 1
                    Dim iV As Integer = PrintAllTables(e, ptrTable, LastYPos)
                    ' A result of 0 means either that there was no room to start the table
                    ' (iTableRowIndex stays 0) or that it overflowed mid-way (iTableRowIndex holds
                    ' the next row). In both cases pPage stays 2, and the decrement makes the next
                    ' page retry the same band from the top.
                    If iV = 0 Then   'prossima tabella sta su una nuova pagina
                        PrintFooterInfo(DocName, e)
                        e.HasMorePages = True

                        LastYPos = 0
                        ptrTable = ptrTable - 1

                        Exit Sub
                    Else
                        LastYPos = iV
                    End If


                Loop While ptrTable <> Graph._B2600

                PrintFooterInfo(DocName, e)
                ' Whether another page follows depends on how far pPageIndex has come relative to
                ' the Listpages count.
                If pPageIndex = Listpages.Count - 1 Then
                    e.HasMorePages = False
                Else
                    e.HasMorePages = True
                End If

                ' pPage moves on to 3 only after every table of the pass is complete.
                pPage = pPage + 1

            Case 3

                ' When bSkipNoData is False every band page is printed. Otherwise a band gets a
                ' page only if its chart has at least one series.
                If bSkipNoData = False Or fMain.chart700.Series.Count > 0 Then
                    PrintHeaderInfo(e)
                    ' Mode 1 keeps the chart in the upper part of the page. PrintTable in mode 1
                    ' then places the table at the fixed y of 448 below it.
                    PrintGraphicAndLegend(e, 1, 1)
                    ' On overflow pPage stays 3. The next page therefore draws the header, chart
                    ' and legend again, and PrintTable continues at y 448 from the row in
                    ' iTableRowIndex.
                    If PrintTable(e, 1, 1) = 0 Then   'prossima tabella sta su una nuova pagina
                        PrintFooterInfo(DocName, e)
                        e.HasMorePages = True

                        LastYPos = 0
                        ptrTable = ptrTable - 1

                        Exit Sub
                    Else
                        PrintFooterInfo(DocName, e)
                    End If
                Else
                    ' A band without data still advances pPageIndex here, on top of the increment
                    ' after the Select.
                    pPageIndex = pPageIndex + 1
                End If

                e.HasMorePages = True
                pPage = pPage + 1

            Case 4

                If bSkipNoData = False Or fMain.chart800.Series.Count > 0 Then
                    PrintHeaderInfo(e)
                    PrintGraphicAndLegend(e, 1, 2)
                    If PrintTable(e, 1, 2) = 0 Then   'prossima tabella sta su una nuova pagina
                        PrintFooterInfo(DocName, e)
                        e.HasMorePages = True

                        LastYPos = 0
                        ptrTable = ptrTable - 1

                        Exit Sub
                    Else
                        PrintFooterInfo(DocName, e)
                    End If
                Else
                    pPageIndex = pPageIndex + 1
                End If

                e.HasMorePages = True
                pPage = pPage + 1

            Case 5

                If bSkipNoData = False Or fMain.chart900.Series.Count > 0 Then
                    PrintHeaderInfo(e)
                    PrintGraphicAndLegend(e, 1, 3)
                    If PrintTable(e, 1, 3) = 0 Then   'prossima tabella sta su una nuova pagina
                        PrintFooterInfo(DocName, e)
                        e.HasMorePages = True

                        LastYPos = 0
                        ptrTable = ptrTable - 1

                        Exit Sub
                    Else
                        PrintFooterInfo(DocName, e)
                    End If
                Else
                    pPageIndex = pPageIndex + 1
                End If

                e.HasMorePages = True
                pPage = pPage + 1

            Case 6

                If bSkipNoData = False Or fMain.chart1800.Series.Count > 0 Then
                    PrintHeaderInfo(e)
                    PrintGraphicAndLegend(e, 1, 4)
                    If PrintTable(e, 1, 4) = 0 Then   'prossima tabella sta su una nuova pagina
                        PrintFooterInfo(DocName, e)
                        e.HasMorePages = True

                        LastYPos = 0
                        ptrTable = ptrTable - 1

                        Exit Sub
                    Else
                        PrintFooterInfo(DocName, e)
                    End If
                Else
                    pPageIndex = pPageIndex + 1
                End If

                e.HasMorePages = True
                pPage = pPage + 1

            Case 7

                If bSkipNoData = False Or fMain.chart2100.Series.Count > 0 Then
                    PrintHeaderInfo(e)
                    PrintGraphicAndLegend(e, 1, 5)
                    If PrintTable(e, 1, 5) = 0 Then   'prossima tabella sta su una nuova pagina
                        PrintFooterInfo(DocName, e)
                        e.HasMorePages = True

                        LastYPos = 0
                        ptrTable = ptrTable - 1

                        Exit Sub
                    Else
                        PrintFooterInfo(DocName, e)
                    End If
                Else
                    pPageIndex = pPageIndex + 1
                End If

                e.HasMorePages = True
                pPage = pPage + 1

            Case 8

                If bSkipNoData = False Or fMain.chart2600.Series.Count > 0 Then
                    PrintHeaderInfo(e)
                    PrintGraphicAndLegend(e, 1, 6)
                    If PrintTable(e, 1, 6) = 0 Then   'prossima tabella sta su una nuova pagina
                        PrintFooterInfo(DocName, e)
                        e.HasMorePages = True

                        LastYPos = 0
                        ptrTable = ptrTable - 1

                        Exit Sub
                    Else
                        PrintFooterInfo(DocName, e)
                    End If
                Else
                    pPageIndex = pPageIndex + 1
                End If

                ' The last band page ends the job. pPage becomes 9, which the check after the
                ' Select also treats as the end.
                e.HasMorePages = False
                pPage = pPage + 1


        End Select

        pPageIndex = pPageIndex + 1
        ' A band skipped for lack of data gets no page, not a blank one (pages 3 to 8 are bands 1 to 6).
        Dim charts() As DataVisualization.Charting.Chart = BandCharts()
        ' charts(pPage - 3) maps pages 3 to 8 onto chart indexes 0 to 5. For example, after page 3
        ' pPage is 4; if chart800 and chart900 have no series, the loop moves pPage to 6 and the
        ' next event prints the 1800 MHz page.
        While bSkipNoData AndAlso pPage >= 3 AndAlso pPage <= 8 AndAlso charts(pPage - 3).Series.Count = 0
            pPage = pPage + 1
        End While
        ' When skipping runs past page 8 the job ends even though the case just run asked for
        ' more. For example, after page 6 with empty 2100 and 2600 charts, pPage climbs from 7 to
        ' 9.
        If pPage > 8 Then e.HasMorePages = False

    End Sub

    ''' <summary>
    ''' Clears the resume row so the first table starts at row 0. MakePDF resets the other paging
    ''' counters.
    ''' </summary>
    Private Sub PrintDocPDF_BeginPrint()
        iTableRowIndex = 0
    End Sub

    ''' <summary>
    ''' value is typed Object, so its Graphics member is resolved at run time; callers pass the
    ''' PrintPageEventArgs. The 18-high box at y 0 sits above the y of 25 where page content starts.
    ''' LineLimit keeps a partly visible line from being drawn, and EllipsisWord ends overflowing
    ''' text with an ellipsis at a word boundary.
    ''' </summary>
    Private Sub PrintHeaderInfo(ByVal value As Object)
        Dim MyPrintFont As New Font("Arial", 8)
        Dim HeaderBox As New Rectangle(25, 0, 777, 18)
        Dim headerText As String
        headerText = rsstrings.GetString("csvCustomer") & " " & FinalCustomerData.FinalCustomerName & " - " & FinalCustomerData.FinalCustomerAddress & " - " & FinalCustomerData.FinalCustomerMore


        Dim sfHeader As New StringFormat
        sfHeader.Trimming = StringTrimming.EllipsisWord
        sfHeader.LineAlignment = StringAlignment.Near
        sfHeader.Alignment = StringAlignment.Near
        sfHeader.FormatFlags = StringFormatFlags.LineLimit

        value.Graphics.DrawString(headerText, MyPrintFont, Brushes.Black, HeaderBox, sfHeader)

    End Sub

    Private Sub PrintFooterInfo(ByVal pdfName As String, ByVal value As Object)
        Dim footerText As String = ""
        Dim MyPrintFont As New Font("Arial", 8)
        Dim sfFooter As New StringFormat
        sfFooter.Trimming = StringTrimming.EllipsisWord
        Dim FooterBox As New Rectangle(25, 1119, 777, 45)

        Dim versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetEntryAssembly.Location)

        footerText = rsstrings.GetString("csvUser") & " " & InstallerData.UserName & " - " & InstallerData.UserAddress & " - " & InstallerData.UserPhone & " - " & InstallerData.UserEmail & " - " & InstallerData.UserWWW
        footerText = footerText & vbCrLf

        Dim CompanyName As String = versionInfo.CompanyName
        Dim FileDescription As String = versionInfo.LegalCopyright
        Dim ProductVersion As String = versionInfo.FileVersion

        footerText = footerText & String.Format(rsstrings.GetString("cPrefixFile"), pdfName) & vbCrLf
        footerText = footerText & My.Application.Info.AssemblyName.ToString() & " - " & My.Application.Info.Copyright.ToString() & " - " & rsstrings.GetString("cVersion") & " " & My.Application.Info.Version.ToString()

        sfFooter.Alignment = StringAlignment.Near
        sfFooter.LineAlignment = StringAlignment.Near
        sfFooter.FormatFlags = StringFormatFlags.LineLimit

        ' Page 1 draws under a rotation, and without this reset the footer would be rotated along
        ' with the charts.
        value.Graphics.ResetTransform()

        value.Graphics.DrawString(footerText, New Font("Arial", 8), Brushes.Black, FooterBox, sfFooter)
    End Sub

    ''' <summary>
    ''' Draws one band's title and table starting at y 25 + position, sized from MarginBounds. It
    ''' returns the y where the next table may begin, which is the bottom of its last row plus 30,
    ''' or 0 when the page is full. On 0, iTableRowIndex tells the next call where to resume.
    ''' </summary>
    Private Function PrintAllTables(ByVal value As Object, ByVal band As Integer, ByVal position As Integer) As Integer
        Dim RetYPos As Integer = 0
        Dim rowTarg As Integer = 0
        Dim bFirstPageTable As Boolean = True
        Dim dg As DataGridView = DataGridByBand(band)

        Dim tableRect As New Rectangle
        Dim titleRect As New Rectangle
        titleRect = New Rectangle(25, 25 + position, value.MarginBounds.width, 30)

        tableRect = New Rectangle(25, 25 + position + 40, value.MarginBounds.width, value.MarginBounds.height - (25 + (position + 40)))

        ' The table would start within 100 of the margin bottom. For example, with Bottom 1100 and
        ' position 1000, tableRect.Y is 1065, which exceeds 1000. Nothing is drawn and
        ' iTableRowIndex is 0, so the whole table, title included, moves to the next page.
        If tableRect.Y > (value.MarginBounds.Bottom - 100) Then
            value.HasMorePages = True

            iTableRowIndex = 0
            bFirstPageTable = True
            RetYPos = 0
            Return RetYPos
        End If

        Dim sfHeader As New StringFormat
        Dim titleFont As New Font("Arial", 12, FontStyle.Bold)


        Dim sTitleText As String = ""
        Select Case band
            Case 1
                sTitleText = rsstrings.GetString("c700MHZ")
            Case 2
                sTitleText = rsstrings.GetString("c800MHZ")
            Case 3
                sTitleText = rsstrings.GetString("c900MHZ")
            Case 4
                sTitleText = rsstrings.GetString("c1800MHZ")
            Case 5
                sTitleText = rsstrings.GetString("c2100MHZ")
            Case 6
                sTitleText = rsstrings.GetString("c2600MHZ")
        End Select

        ' The continuation suffix marks a table resumed part-way through.
        If iTableRowIndex <> 0 Then
            sTitleText = sTitleText & rsstrings.GetString("cContinue")

        End If

        value.Graphics.DrawString(sTitleText, titleFont, Brushes.Black, titleRect, sfHeader)

        dg.Width = value.MarginBounds.Width - 50

        Dim sf As New StringFormat(StringFormatFlags.LineLimit)
        sf.LineAlignment = StringAlignment.Center
        sf.Trimming = StringTrimming.None

        Dim top As Integer = value.MarginBounds.Top
        Dim r As Rectangle

        Dim cellheight As Integer = 0
        ' bFirstPageTable is a local set True above, so the header row is drawn on every call,
        ' continuation pages included.
        If bFirstPageTable Then
            Dim Row As DataGridViewRow
            Dim leftMargin As Integer
            Dim i As Integer
            Dim _cellsize As SizeF

            ' Header cell sizes are taken from row rowTarg, which is 0 here, while the text is
            ' each column's HeaderText. A grid with no rows at all throws at this index.
            Row = dg.Rows(rowTarg)
            leftMargin = tableRect.X
            top = tableRect.Y

            dg.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            For i = 0 To dg.ColumnCount - 1
                With dg.Columns(i)
                    _cellsize = RetMaxStringSize(dg, i)
                    ' Auto-sizing is switched off so that these widths, six times the largest
                    ' string size from RetMaxStringSize, take effect. The widths are set on the
                    ' grid itself and remain after printing; the cell sizes used below reflect
                    ' them.
                    .Width = CType(_cellsize.Width * 6, Integer)

                End With
            Next

            Dim cell As DataGridViewCell

            For Each cell In Row.Cells
                If cell.Visible Then
                    r = New Rectangle(leftMargin, top, cell.Size.Width, cell.Size.Height)
                    value.Graphics.FillRectangle(Brushes.LightBlue, r)
                    value.Graphics.DrawRectangle(Pens.Black, r)

                    ' Alignment follows the column's default style. Right-aligned text shifts 1
                    ' pixel left, centred text stays put, and everything else shifts 2 pixels
                    ' right to clear the frame line.
                    Select Case dg.Columns(cell.ColumnIndex).DefaultCellStyle.Alignment
                        Case DataGridViewContentAlignment.BottomRight, DataGridViewContentAlignment.MiddleRight
                            sf.Alignment = StringAlignment.Far
                            r.Offset(-1, 0)
                        Case DataGridViewContentAlignment.BottomCenter, DataGridViewContentAlignment.MiddleCenter
                            sf.Alignment = StringAlignment.Center
                        Case Else
                            sf.Alignment = StringAlignment.Near
                            r.Offset(2, 0)
                    End Select
                    value.Graphics.DrawString(dg.Columns(cell.ColumnIndex).HeaderText, dg.Font, Brushes.Black, r, sf)

                    leftMargin += r.Width

                    ' cellheight is a running maximum over the header and every row drawn so far,
                    ' and it is never reset per row.
                    cellheight = Math.Max(cellheight, r.Height)
                End If
            Next

            top = top + cellheight
        End If


        bFirstPageTable = False

        Dim iRow As Integer

        ' Rows resume at iTableRowIndex. The grid's blank new-row placeholder ends the table.
        For iRow = iTableRowIndex To dg.RowCount - 1
            If dg.Rows(iRow).IsNewRow Then Exit For

            Dim Row As DataGridViewRow
            Dim leftMargin As Integer
            Row = dg.Rows(iRow)
            leftMargin = tableRect.X
            Dim cell As DataGridViewCell


            For Each cell In Row.Cells

                If cell.Visible Then
                    r = New Rectangle(leftMargin, top, cell.Size.Width, cell.Size.Height)
                    value.Graphics.DrawRectangle(Pens.Black, r)

                    Select Case dg.Columns(cell.ColumnIndex).DefaultCellStyle.Alignment
                        Case DataGridViewContentAlignment.BottomRight, DataGridViewContentAlignment.MiddleRight
                            sf.Alignment = StringAlignment.Far
                            r.Offset(-1, 0)
                        Case DataGridViewContentAlignment.BottomCenter, DataGridViewContentAlignment.MiddleCenter
                            sf.Alignment = StringAlignment.Center
                        Case Else
                            sf.Alignment = StringAlignment.Near
                            r.Offset(2, 0)
                    End Select
                    value.Graphics.DrawString(cell.FormattedValue.ToString(), dg.Font, Brushes.Black, r, sf)

                    leftMargin += r.Width

                    cellheight = Math.Max(cellheight, r.Height)

                End If

            Next

            top = top + cellheight

            rowTarg = iRow + 1
            ' The test adds one more cellheight to top, so it stops when another row of the
            ' tallest height so far would reach past 50 above the margin bottom. For example, with
            ' Bottom 1100 and cellheight 22, a row ending at 1030 gives 1052 > 1050, so the next
            ' row is stored and 0 is returned.
            If (top + cellheight) > value.MarginBounds.Bottom - 50 Then
                value.HasMorePages = True
                iTableRowIndex = rowTarg
                bFirstPageTable = True
                RetYPos = 0
                Return RetYPos
            End If

        Next

        ' The table is complete, so the resume row is cleared for the next band, and the returned
        ' y leaves a 30-pixel gap.
        iTableRowIndex = 0
        RetYPos = top + 30

        Return RetYPos
    End Function

    ''' <summary>
    ''' Follows the same drawing and overflow rules as PrintAllTables but on fixed coordinates. The
    ''' result is a boxed Integer that callers compare with 0 to detect overflow.
    ''' </summary>
    Private Function PrintTable(ByVal value As Object, ByVal mode As Integer, ByVal band As Integer, Optional ByVal forceFullPage As Boolean = False) As Object
        Dim RetYPos As Integer = 0
        Dim rowTarg As Integer = 0
        Dim bFirstPageTable As Boolean = True
        Dim dg As DataGridView = DataGridByBand(band)

        Dim pSet As New PageSettings
        Dim tableRect As New Rectangle

        If mode = 1 And forceFullPage = False Then
            ' With mode 1 and no forceFullPage, the table starts at y 448 under the chart, without
            ' a title. In every other case a title goes at y 25 and the table starts at y 65.
            tableRect = New Rectangle(25, 448, 777, 726)
        Else
            Dim titleRect As Rectangle
            titleRect = New Rectangle(25, 25, 777, 30)

            tableRect = New Rectangle(25, 65, 777, 1079)

            Dim sfHeader As New StringFormat
            Dim titleFont As New Font("Arial", 12, FontStyle.Bold)


            Dim sTitleText As String = ""
            Select Case band
                Case 1
                    sTitleText = rsstrings.GetString("c700MHZ")
                Case 2
                    sTitleText = rsstrings.GetString("c800MHZ")
                Case 3
                    sTitleText = rsstrings.GetString("c900MHZ")
                Case 4
                    sTitleText = rsstrings.GetString("c1800MHZ")
                Case 5
                    sTitleText = rsstrings.GetString("c2100MHZ")
                Case 6
                    sTitleText = rsstrings.GetString("c2600MHZ")
            End Select

            If iTableRowIndex <> 0 Then
                sTitleText = sTitleText & rsstrings.GetString("cContinue")

            End If

            value.Graphics.DrawString(sTitleText, titleFont, Brushes.Black, titleRect, sfHeader)

        End If

        ' The grid width here is a fixed 727, whereas PrintAllTables derives it from
        ' MarginBounds.Width - 50.
        dg.Width = 727

        Dim sf As New StringFormat(StringFormatFlags.LineLimit)
        sf.LineAlignment = StringAlignment.Center
        sf.Trimming = StringTrimming.None

        ' The starting value of 25 is always replaced by tableRect.Y, because bFirstPageTable is
        ' still True at the header step.
        Dim top As Integer = 25
        Dim r As Rectangle

        Dim cellheight As Integer = 0
        If bFirstPageTable Then
            Dim Row As DataGridViewRow
            Dim leftMargin As Integer
            Dim i As Integer
            Dim _cellsize As SizeF

            Row = dg.Rows(rowTarg)
            leftMargin = tableRect.X
            top = tableRect.Y

            dg.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            For i = 0 To dg.ColumnCount - 1
                With dg.Columns(i)
                    _cellsize = RetMaxStringSize(dg, i)
                    ' The column width factor here is 5.95, where PrintAllTables uses 6.
                    .Width = CType(_cellsize.Width * 5.95, Integer)

                End With
            Next

            Dim cell As DataGridViewCell

            For Each cell In Row.Cells
                If cell.Visible Then

                    r = New Rectangle(leftMargin, top, cell.Size.Width, cell.Size.Height)
                    value.Graphics.FillRectangle(Brushes.LightBlue, r)
                    value.Graphics.DrawRectangle(Pens.Black, r)

                    Select Case dg.Columns(cell.ColumnIndex).DefaultCellStyle.Alignment
                        Case DataGridViewContentAlignment.BottomRight, DataGridViewContentAlignment.MiddleRight
                            sf.Alignment = StringAlignment.Far
                            r.Offset(-1, 0)
                        Case DataGridViewContentAlignment.BottomCenter, DataGridViewContentAlignment.MiddleCenter
                            sf.Alignment = StringAlignment.Center
                        Case Else
                            sf.Alignment = StringAlignment.Near
                            r.Offset(2, 0)
                    End Select
                    value.Graphics.DrawString(dg.Columns(cell.ColumnIndex).HeaderText, dg.Font, Brushes.Black, r, sf)

                    leftMargin += r.Width

                    cellheight = Math.Max(cellheight, r.Height)
                End If
            Next

            top = top + cellheight
        End If


        bFirstPageTable = False

        Dim iRow As Integer

        For iRow = iTableRowIndex To dg.RowCount - 1
            If dg.Rows(iRow).IsNewRow Then Exit For

            Dim Row As DataGridViewRow
            Dim leftMargin As Integer
            Row = dg.Rows(iRow)
            leftMargin = tableRect.X
            Dim cell As DataGridViewCell


            For Each cell In Row.Cells

                If cell.Visible Then
                    r = New Rectangle(leftMargin, top, cell.Size.Width, cell.Size.Height)
                    value.Graphics.DrawRectangle(Pens.Black, r)

                    Select Case dg.Columns(cell.ColumnIndex).DefaultCellStyle.Alignment
                        Case DataGridViewContentAlignment.BottomRight, DataGridViewContentAlignment.MiddleRight
                            sf.Alignment = StringAlignment.Far
                            r.Offset(-1, 0)
                        Case DataGridViewContentAlignment.BottomCenter, DataGridViewContentAlignment.MiddleCenter
                            sf.Alignment = StringAlignment.Center
                        Case Else
                            sf.Alignment = StringAlignment.Near
                            r.Offset(2, 0)
                    End Select
                    value.Graphics.DrawString(cell.FormattedValue.ToString(), dg.Font, Brushes.Black, r, sf)

                    leftMargin += r.Width

                    cellheight = Math.Max(cellheight, r.Height)

                End If

            Next

            top = top + cellheight

            rowTarg = iRow + 1
            ' The overflow test still measures against MarginBounds.Bottom, even though the
            ' table's start positions are fixed numbers.
            If (top + cellheight) > value.MarginBounds.Bottom - 50 Then
                value.HasMorePages = True
                iTableRowIndex = rowTarg
                bFirstPageTable = True
                RetYPos = 0

                Return RetYPos
            End If

        Next

        iTableRowIndex = 0
        RetYPos = top + 30

        Return RetYPos
    End Function

    ''' <summary>
    ''' The six band charts, 700 MHz to 2600 MHz (band 1 to 6 at index 0 to 5).
    ''' </summary>
    Public Function BandCharts() As DataVisualization.Charting.Chart()
        ' Builds a new array on every call. Index band - 1 gives the band's chart, and index pPage
        ' - 3 gives the chart of pages 3 to 8.
        Return {fMain.chart700, fMain.chart800, fMain.chart900, fMain.chart1800, fMain.chart2100, fMain.chart2600}
    End Function

    ''' <summary>
    ''' Prints the chart of one band (1 = 700 MHz ... 6 = 2600 MHz) in a 1-pixel frame with its legend
    ''' beside it: the operators of the band and the enabled markers. Mode 0 uses the whole margin area,
    ''' mode 1 its top third, above the band's table.
    ''' </summary>
    Public Sub PrintGraphicAndLegend(ByVal e As PrintPageEventArgs, ByVal mode As Integer, ByVal band As Integer)
        Dim charts() As DataVisualization.Charting.Chart = BandCharts()
        Dim area As Rectangle = e.MarginBounds
        ' The footer starts at y MarginBounds.Height.
        area.Height = e.MarginBounds.Height - e.MarginBounds.Y
        ' For example, with MarginBounds Y 100 and Height 900, mode 0 gives an area 800 high. Mode
        ' 1 gives 900 \ 3 + 40 = 340, using integer division.
        If mode = 1 Then area.Height = e.MarginBounds.Height \ 3 + 40
        Dim legendWidth As Integer = 130
        ' With a margin width of 650, the chart is 510 wide, followed by a 10-pixel gap and the
        ' 130-wide legend at x + 520.
        Dim chartRect As New Rectangle(area.X, area.Y, area.Width - legendWidth - 10, area.Height)
        Dim legendRect As New Rectangle(chartRect.Right + 10, area.Y, legendWidth, area.Height)
        Dim framePen As New Pen(Color.Black, 1)

        e.Graphics.DrawRectangle(framePen, chartRect)
        e.Graphics.DrawRectangle(framePen, legendRect)
        ' The chart is shrunk 3 pixels on every side only after its frame has been drawn, so it
        ' paints inside the frame line.
        chartRect.Inflate(-3, -3)
        charts(band - 1).Printing.PrintPaint(e.Graphics, chartRect)

        Dim sfLegend As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
        Dim entry As New Rectangle(legendRect.X + 1, legendRect.Y, legendRect.Width - 2, 25)
        e.Graphics.DrawString(rsstrings.GetString("pLegend"), New Font("Arial", 8, FontStyle.Bold), Brushes.Black, entry, sfLegend)

        Dim entries As New List(Of KeyValuePair(Of String, Color))
        ' Only this band's operators are listed, in table row order and without removing
        ' duplicates. Column 8 gives the label and column 5 the ARGB colour. Enabled markers are
        ' appended after them.
        For Each row As DataRow In functions.ScanBandForOperator(band).Rows
            entries.Add(New KeyValuePair(Of String, Color)(row(8), Color.FromArgb(row(5))))
        Next
        If Config.Mrk1Value.enabled Then entries.Add(New KeyValuePair(Of String, Color)(String.Format("Marker 1: {0} dBm", Config.Mrk1Value.value - 120), Config.Marker1_colour))
        If Config.Mrk2Value.enabled Then entries.Add(New KeyValuePair(Of String, Color)(String.Format("Marker 2: {0} dBm", Config.Mrk2Value.value - 120), Config.Marker2_colour))

        entry.Height = 18
        For Each item In entries
            entry.Y += 25
            ' Entries stop once the next bar would pass the legend's bottom, and because markers
            ' come last they are the first to be dropped. For example, with a legend 340 high,
            ' bars sit at offsets 25, 50 and so on, and only those with offset + 18 ≤ 340 fit,
            ' which is 12 entries.
            If entry.Bottom > legendRect.Bottom Then Exit For
            e.Graphics.FillRectangle(New SolidBrush(item.Value), entry)
            e.Graphics.DrawString(item.Key, New Font("Arial", 8), New SolidBrush(HighContrastColor(item.Value)), entry, sfLegend)
        Next
    End Sub

End Module
