' Builds a print dialog that lists the installed printers, reports a chosen printer's state
' through WMI, and prints a report of six band charts and their data grids through prtDoc. On load
' the form sets its captions, decodes the installer and final-customer details that every header
' and footer prints, and preselects the default printer. BeginPrint turns the chosen layout radio
' button into a list of page codes in Listpages, and each PrintPage event draws the code at
' pPageIndex as a chart page, a table page or a combined page. A table too long for its page
' stores its next row in iTableRowIndex and returns 0, so the handler leaves pPageIndex unchanged
' and the next event draws the same code again and carries on. EndPrint closes the form once the
' run is over.
Imports System.Management
Imports System.Text

Partial Public Class fCustomPrint
    ''' <summary>
    ''' Backs ForceFile; in this class it is only read and written through that property.
    ''' </summary>
    Dim doSaveFile As Boolean = False
    ''' <summary>
    ''' Printable area of the page settings, captured in BeginPrint after the resolution has been
    ''' chosen.
    ''' </summary>
    Dim pSize As RectangleF
    Dim mRow As Integer = 0
    Dim newpage As Boolean = True
    ''' <summary>
    ''' Page codes for the current run, built in prtDoc_BeginPrint and read by prtDoc_PrintPage at
    ''' pPageIndex. Code 2 is the one-page chart overview and 21 the tables flowing across pages.
    ''' Codes 3 to 8 give one chart per page, 9 to 14 a chart and its table together, and 15 to 20
    ''' one table per page.
    ''' </summary>
    Dim Listpages As New List(Of Integer)
    Dim encodedData As String
    ''' <summary>
    ''' Filled by Decode64 during Load; its name, address and More field go into every page header.
    ''' </summary>
    Private FinalCustomerData As declarations.FinalCustomerData
    ''' <summary>
    ''' Filled by Decode64; its name, address, phone, email and web fields go into every page
    ''' footer.
    ''' </summary>
    Private InstallerData As declarations.AncillaryData
    ''' <summary>
    ''' Y coordinate where the next table starts on a code-21 page, as returned by PrintAllTables; 0
    ''' means the top of a fresh page. It is declared without a type, so it holds an Object.
    ''' </summary>
    Dim LastYPos = 0
    ''' <summary>
    ''' Band last finished by the code-21 table loop. The loop increments it before each
    ''' PrintAllTables call, so after a page break it is stepped back to redo that band.
    ''' </summary>
    Dim ptrTable = Graph._B700
    ''' <summary>
    ''' False until the first PrintAllTables call of a code-21 run. It stays True across page events
    ''' so that band 1 is not restarted from the top on a later page.
    ''' </summary>
    Dim bStartPrintFullTables = False
    ''' <summary>
    ''' Row where the current table resumes, shared by PrintTable and PrintAllTables. It is set to
    ''' the first undrawn row when a page fills and reset to 0 when a table ends; a non-zero value
    ''' also adds the continuation suffix to the table title.
    ''' </summary>
    Dim iTableRowIndex As Integer
    Dim extraTextOnHeader As String = ""

    ''' <summary>
    ''' Stores and returns the string as given; the accessors do no decoding.
    ''' </summary>
    Public Property data64() As String
        Get
            Return encodedData
        End Get
        Set(ByVal value As String)
            encodedData = value
        End Set
    End Property
    ''' <summary>
    ''' Read and written through doSaveFile.
    ''' </summary>
    Public Property ForceFile() As Boolean
        Set(sValue As Boolean)
            doSaveFile = sValue
        End Set
        Get
            Return doSaveFile
        End Get

    End Property

    ''' <summary>
    ''' Fills InstallerData and FinalCustomerData from two Base64 strings, each holding UTF-8 text
    ''' with fields separated by '|'. Each list needs at least nine fields, or indexing raises
    ''' ArgumentOutOfRangeException; fields after the ninth are ignored. A string that is not valid
    ''' Base64 makes Convert.FromBase64String throw FormatException.
    ''' </summary>
    Private Sub Decode64()
        Dim data As String
        Dim FCdata As String
        ' When bit 5 is set in Config.SoftwareStatus, the copies taken from a scan are used;
        ' otherwise the copies read from a file are used.
        If (Config.SoftwareStatus And BitMode.Bit5) = BitMode.Bit5 Then
            data = InfosDataCfg.ExtraInfosUFromScan
            FCdata = InfosDataCfg.ExtraInfosFCFromScan
        Else
            data = InfosDataCfg.ExtraInfosUFromFile
            FCdata = InfosDataCfg.ExtraInfosFCFromFile
        End If
        Dim fCdataArray As Byte()
        Dim dataArray As Byte()
        dataArray = Convert.FromBase64String(data)
        ' Split keeps empty entries, so "a||c" yields three fields with an empty middle one; each
        ' value is found by its position, not by its content.
        Dim strList = Encoding.UTF8.GetString(dataArray).Split("|"c).ToList()

        ' Installer field order is address, city, company, email, name, phone, surname, ZIP, web.
        InstallerData.UserAddress = strList(0)
        InstallerData.UserCity = strList(1)
        InstallerData.UserCompany = strList(2)
        InstallerData.UserEmail = strList(3)
        InstallerData.UserName = strList(4)
        InstallerData.UserPhone = strList(5)
        InstallerData.UserSurname = strList(6)
        InstallerData.UserZIP = strList(7)
        InstallerData.UserWWW = strList(8)

        fCdataArray = Convert.FromBase64String(FCdata)
        Dim FCstrList = Encoding.UTF8.GetString(fCdataArray).Split("|"c).ToList()
        ' The customer order differs from the installer's: the More field sits fifth, which moves
        ' the name to index 5 and the ZIP to index 8.
        FinalCustomerData.FinalCustomerAddress = FCstrList(0)
        FinalCustomerData.FinalCustomerCity = FCstrList(1)
        FinalCustomerData.FinalCustomerCompany = FCstrList(2)
        FinalCustomerData.FinalCustomerEmail = FCstrList(3)
        FinalCustomerData.FinalCustomerMore = FCstrList(4)
        FinalCustomerData.FinalCustomerName = FCstrList(5)
        FinalCustomerData.FinalCustomerPhone = FCstrList(6)
        FinalCustomerData.FinalCustomerSurname = FCstrList(7)
        FinalCustomerData.FinalCustomerZIP = FCstrList(8)

    End Sub
    ''' <summary>
    ''' Draws one line naming the final customer in an 18-unit-high strip at y 0 across the margin
    ''' width. The parameter has no declared type, so MarginBounds and Graphics are bound at run
    ''' time; every caller passes the PrintPageEventArgs. LineLimit keeps only whole lines inside
    ''' the strip, and EllipsisWord ends an over-long text with an ellipsis at a word break.
    ''' </summary>
    Private Sub PrintHeaderInfo(ByVal value)
        Dim f As Font = New Font("Arial", 8)
        Dim FRect As Rectangle

        FRect = New Rectangle(value.MarginBounds.X, 0, value.MarginBounds.Width, 18)

        ' Joins the label, the customer's name, address and More field with " - ".
        Dim s As String = rsstrings.GetString("csvCustomer") & " " & FinalCustomerData.FinalCustomerName & " - " & FinalCustomerData.FinalCustomerAddress & " - " & FinalCustomerData.FinalCustomerMore

        Dim stringFormat As StringFormat = New StringFormat()
        stringFormat.Trimming = StringTrimming.EllipsisWord
        stringFormat.LineAlignment = StringAlignment.Near
        stringFormat.Alignment = StringAlignment.Near
        stringFormat.FormatFlags = StringFormatFlags.LineLimit

        value.Graphics.DrawString(s, f, Brushes.Black, FRect, stringFormat)
    End Sub
    Private Sub PrintFooterInfo(ByVal value)
        Dim s As String = prtDoc.DocumentName
        Dim f As Font = New Font("Arial", 8)
        Dim FRect As Rectangle

        Dim stringFormat As StringFormat = New StringFormat()
        stringFormat.Trimming = StringTrimming.EllipsisWord

        FRect = New Rectangle(value.MarginBounds.X, value.MarginBounds.Height, value.MarginBounds.Width, 60)

        Dim myFileVersionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetEntryAssembly.Location)

        ' Installer name, address, phone, email and web joined by " - " make up the first line.
        s = rsstrings.GetString("csvUser") & " " & InstallerData.UserName & " - " & InstallerData.UserAddress & " - " & InstallerData.UserPhone & " - " & InstallerData.UserEmail & " - " & InstallerData.UserWWW
        s &= vbNewLine
        ' cPrefixFile is a format string whose {0} receives prtDoc.DocumentName, the name set in
        ' btnPrint_Click.
        s &= String.Format(rsstrings.GetString("cPrefixFile"), prtDoc.DocumentName) & vbNewLine
        Dim ProjectName, Copyright, Version As String
        ProjectName = myFileVersionInfo.CompanyName
        Copyright = myFileVersionInfo.LegalCopyright
        Version = myFileVersionInfo.FileVersion

        s &= My.Application.Info.AssemblyName.ToString & " - " & My.Application.Info.Copyright.ToString & " - " & rsstrings.GetString("cVersion") & " " & My.Application.Info.Version.ToString
        stringFormat.Alignment = StringAlignment.Near
        stringFormat.LineAlignment = StringAlignment.Near

        stringFormat.FormatFlags = StringFormatFlags.LineLimit

        ' Clears any translation or rotation left on the Graphics, such as the quarter turn of the
        ' code-2 page, so the footer prints upright in page coordinates.
        value.Graphics.ResetTransform()
        value.Graphics.DrawString(s, New Font("Arial", 8), Brushes.Black, FRect, stringFormat)
    End Sub

    ''' <summary>
    ''' Draws one band's grid as a table and returns the Y below its last row plus 30, or 0 when the
    ''' page filled before the last row. Mode 1 puts the table in the lower part of the page under a
    ''' chart; any other mode draws the band title at the top and the table 40 units below it. The
    ''' grid comes from DataGridByBand(band) and drawing starts at iTableRowIndex, so a call after a
    ''' 0 return continues where the last one stopped.
    ''' </summary>
    Private Function PrintTable(ByVal value As Printing.PrintPageEventArgs, ByVal mode As Integer, ByVal band As Integer, Optional forceFullPage As Boolean = False)
        Dim nRow As Integer = 0
        Dim newpage As Boolean = True
        Dim dg As DataGridView = DataGridByBand(band)
        Dim r As Rectangle = New Rectangle()
        Dim rExtraTitle As Rectangle
        If mode = 1 Then
            ' Mode 1 example: MarginBounds with Y 25 and Height 1000 give a table top of 1000 / 3
            ' + 50 + 25, about 408, and a height of 2000 / 3 - 20, about 647.
            r = New Rectangle(value.MarginBounds.X, CSng(value.MarginBounds.Height / 3) + 50 + value.MarginBounds.Y, value.MarginBounds.Width, CSng(value.MarginBounds.Height * 2 / 3) - 20)
        Else
            rExtraTitle = New Rectangle(value.MarginBounds.X, value.MarginBounds.y, value.MarginBounds.width, 30)
            r = New Rectangle(value.MarginBounds.X, value.MarginBounds.y + 40, value.MarginBounds.width, value.MarginBounds.height - 40)
            Dim stringFormat As StringFormat = New StringFormat()

            Dim Font As Font = New Font("Arial", 12, FontStyle.Bold)
            Dim extraStringTitleToPut As String = ""
            ' Band numbers 1 to 6 pick the title string; any other value leaves the title empty.
            Select Case band
                Case 1
                    extraStringTitleToPut = rsstrings.GetString("c700MHZ")
                Case 2
                    extraStringTitleToPut = rsstrings.GetString("c800MHZ")
                Case 3
                    extraStringTitleToPut = rsstrings.GetString("c900MHZ")
                Case 4
                    extraStringTitleToPut = rsstrings.GetString("c1800MHZ")
                Case 5
                    extraStringTitleToPut = rsstrings.GetString("c2100MHZ")
                Case 6
                    extraStringTitleToPut = rsstrings.GetString("c2600MHZ")
            End Select
            ' A non-zero resume row means this page continues a table started earlier, so the
            ' title gets the continuation text.
            If iTableRowIndex <> 0 Then extraStringTitleToPut &= rsstrings.GetString("cContinue")
            value.Graphics.DrawString(extraStringTitleToPut, Font, Brushes.Black, rExtraTitle, stringFormat)
        End If

        ' Sets the on-screen grid's width to the margin width less twice the left margin.
        dg.Width = value.MarginBounds.Width - (value.MarginBounds.X * 2)

        Dim CH_Align As New StringFormat(StringFormatFlags.LineLimit)

        CH_Align.LineAlignment = StringAlignment.Center
        CH_Align.Trimming = StringTrimming.None

        ' The heading block below replaces this start with r.Y.
        Dim CH_Top As Integer = value.MarginBounds.Top
        'Print Header Row of DataGridView (the column headings)
        Dim CH_Height As Integer = 0

        'Repeat the column heading on new pages if more than one page is needed
        Dim i As Integer = 0
        Dim j As Integer = 0

        ' newpage is a fresh local set to True above, so the column headings are printed on every
        ' call, continuation pages included.
        If newpage Then
            ' Row 0 supplies the visible cells and their sizes for the heading boxes, so the grid
            ' needs at least one row.
            Dim row As DataGridViewRow = dg.Rows(nRow)
            Dim CH_Left As Integer = r.X

            CH_Top = r.Y
            ' Auto sizing is switched off first so that the widths set below are kept.
            dg.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            For j = 0 To dg.ColumnCount - 1
                ' The page is drawn in hundredths of an inch whatever the printer's resolution: a
                ' measured 40 gives a 40 * 6 = 240 wide column, as in pdfExport's tables.
                dg.Columns(j).Width = RetMaxStringSize(dg, j).Width * (PrinterResolution.PixelX / 100)
            Next


            ' Heading boxes are filled light blue and outlined. Each box takes its cell's size,
            ' and the text alignment comes from its column's default cell style.
            For Each cell As DataGridViewCell In row.Cells
                If cell.Visible Then
                    Dim CR As Rectangle = New Rectangle(CH_Left, CH_Top, cell.Size.Width, cell.Size.Height)
                    value.Graphics.FillRectangle(Brushes.LightBlue, CR)
                    value.Graphics.DrawRectangle(Pens.Black, CR)

                    ' MiddleRight and BottomRight align far with a 1-unit shift left, and
                    ' MiddleCenter and BottomCenter are centred. Every other alignment, the Top
                    ' ones included, prints near with a 2-unit inset.
                    Select Case dg.Columns(cell.ColumnIndex).DefaultCellStyle.Alignment
                        Case DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight
                            CH_Align.Alignment = StringAlignment.Far
                            CR.Offset(-1, 0)
                        Case DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter
                            CH_Align.Alignment = StringAlignment.Center
                        Case Else
                            CH_Align.Alignment = StringAlignment.Near
                            CR.Offset(2, 0)
                    End Select


                    value.Graphics.DrawString(dg.Columns(cell.ColumnIndex).HeaderText, dg.Font, Brushes.Black, CR, CH_Align)
                    CH_Left += CR.Width
                    ' CH_Height holds the tallest cell seen so far in this call and is never
                    ' reset, so every later row advances by at least that height.
                    CH_Height = Math.Max(CH_Height, CR.Height)
                End If
            Next

            CH_Top += CH_Height ' 'New row start here
        End If

        newpage = False
        ' Starts at the saved resume row; the grid's new-row placeholder, when present, ends the
        ' loop.
        For i = iTableRowIndex To dg.RowCount - 1
            If dg.Rows(i).IsNewRow Then Exit For

            'Print the next row. 
            Dim row As DataGridViewRow = dg.Rows(i)
            Dim CH_Left As Integer = r.X
            For Each cell As DataGridViewCell In row.Cells
                If cell.Visible Then
                    Dim CR As Rectangle = New Rectangle(CH_Left, CH_Top, cell.Size.Width, cell.Size.Height)
                    value.Graphics.DrawRectangle(Pens.Black, CR)

                    Select Case dg.Columns(cell.ColumnIndex).DefaultCellStyle.Alignment
                        Case DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight
                            CH_Align.Alignment = StringAlignment.Far
                            CR.Offset(-1, 0)
                        Case DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter
                            CH_Align.Alignment = StringAlignment.Center
                        Case Else
                            CH_Align.Alignment = StringAlignment.Near
                            CR.Offset(2, 0)
                    End Select

                    ' Body cells are only outlined, without fill, and show the cell's formatted
                    ' value.
                    value.Graphics.DrawString(cell.FormattedValue.ToString, dg.Font, Brushes.Black, CR, CH_Align)
                    CH_Left += CR.Width
                    CH_Height = Math.Max(CH_Height, CR.Height)
                End If
            Next

            CH_Top += CH_Height
            ' nRow becomes the index of the first row not yet drawn.
            nRow = i + 1

            'Check if our row is flush with or goes past the bottom margin of the page
            If (CH_Top + CH_Height) > value.MarginBounds.Bottom - 50 Then
                'Set e.HasMorePages = true to cause another PrintPage Event
                value.HasMorePages = True
                ' Reached when one more row of CH_Height would pass 50 units above the bottom
                ' margin. Example: Bottom 1075, CH_Height 22 and CH_Top 1010 after the row give
                ' 1032 > 1025, so the page ends and the next one resumes at nRow.
                iTableRowIndex = nRow
                newpage = True
                Return (0)
            End If
        Next

        ' The table is finished, so the next table starts from its first row.
        iTableRowIndex = 0
        ' The 30 units leave a gap before whatever the caller draws next.
        Return (CH_Top + 30)

    End Function
    ''' <summary>
    ''' Queries WMI for every Win32_Printer. For the printer whose Name equals value, it returns, in
    ''' order, the name, a PrinterStatus text, an ExtendedDetectedErrorState text, a
    ''' DetectedErrorState text and the raw PrinterState. With no match the list comes back empty.
    ''' </summary>
    Private Function CheckPrinterStatus(ByVal value As String) As List(Of String)
        'Connect to the "root\cimv2" namespace
        'cimv2 is the object repository for WMI

        Dim scope As ManagementScope = New ManagementScope("\root\cimv2")
        Dim response As List(Of String) = New List(Of String)()

        scope.Connect()

        'Create a ManagementObjectSearcher object passing in a WMI query.
        'Win32_Printer is a default Windows WMI class

        Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher("SELECT * FROM Win32_Printer")

        'Call Get on the searcher object which runs the query

        Dim queryCollection As ManagementObjectCollection = searcher.Get()
        ' Each property of the matching printer is also written to the console, name and value,
        ' before the mapping below.
        For Each m As ManagementObject In queryCollection

            ' The name must match value in full; otherwise nothing is added for this printer.
            If m("Name").ToString = value Then
                response.Add(m("Name"))
                For Each p As PropertyData In m.Properties
                    Console.WriteLine(String.Format("{0}: {1}", p.Name, p.Value))
                Next
                ' PrinterStatus 3 maps to prtEnabled and 2 to prtDisabled; every other value gives
                ' prtNotSupported. The Object value is compared numerically at run time.
                Dim val = (m("PrinterStatus"))
                If val = 2 Then
                    response.Add(rsstrings.GetString("prtDisabled"))
                ElseIf val = 3 Then
                    response.Add(rsstrings.GetString("prtEnabled"))
                Else
                    response.Add(rsstrings.GetString("prtNotSupported"))
                End If


                ' Codes 1 to 14 each have their own string; any other value, 0 included, gives
                ' prtUnknow.
                Dim valErr = m("ExtendedDetectedErrorState")

                If valErr = 1 Then
                    response.Add(rsstrings.GetString("prtOther"))
                ElseIf valErr = 2 Then
                    response.Add(rsstrings.GetString("prtNoError"))
                ElseIf valErr = 3 Then
                    response.Add(rsstrings.GetString("prtLowPaper"))
                ElseIf valErr = 4 Then
                    response.Add(rsstrings.GetString("prtNoPaper"))
                ElseIf valErr = 5 Then
                    response.Add(rsstrings.GetString("prtLowToner"))
                ElseIf valErr = 6 Then
                    response.Add(rsstrings.GetString("prtNoToner"))
                ElseIf valErr = 7 Then
                    response.Add(rsstrings.GetString("prtDoorOpen"))
                ElseIf valErr = 8 Then
                    response.Add(rsstrings.GetString("prtJammed"))
                ElseIf valErr = 9 Then
                    response.Add(rsstrings.GetString("prtServiceRequest"))
                ElseIf valErr = 10 Then
                    response.Add(rsstrings.GetString("prtBinFull"))
                ElseIf valErr = 11 Then
                    response.Add(rsstrings.GetString("prtPaperProblem"))
                ElseIf valErr = 12 Then
                    response.Add(rsstrings.GetString("prtCannotPrintPages"))
                ElseIf valErr = 13 Then
                    response.Add(rsstrings.GetString("prtUserActionRequest"))
                ElseIf valErr = 14 Then
                    response.Add(rsstrings.GetString("prtOutOfMemory"))
                Else
                    response.Add(rsstrings.GetString("prtUnknow"))
                End If

                ' This mapping shares its strings with the one above for codes 1 to 8 but differs
                ' from 9 on: 9 is prtOffline here, 10 and 11 give service request and bin full,
                ' and codes above 11 give prtUnknow.
                Dim valErrState = m("DetectedErrorState")

                If valErrState = 1 Then
                    response.Add(rsstrings.GetString("prtOther"))
                ElseIf valErrState = 2 Then
                    response.Add(rsstrings.GetString("prtNoError"))
                ElseIf valErrState = 3 Then
                    response.Add(rsstrings.GetString("prtLowPaper"))
                ElseIf valErrState = 4 Then
                    response.Add(rsstrings.GetString("prtNoPaper"))
                ElseIf valErrState = 5 Then
                    response.Add(rsstrings.GetString("prtLowToner"))
                ElseIf valErrState = 6 Then
                    response.Add(rsstrings.GetString("prtNoToner"))
                ElseIf valErrState = 7 Then
                    response.Add(rsstrings.GetString("prtDoorOpen"))
                ElseIf valErrState = 8 Then
                    response.Add(rsstrings.GetString("prtJammed"))
                ElseIf valErrState = 9 Then
                    response.Add(rsstrings.GetString("prtOffline"))
                ElseIf valErrState = 10 Then
                    response.Add(rsstrings.GetString("prtServiceRequest"))
                ElseIf valErrState = 11 Then
                    response.Add(rsstrings.GetString("prtBinFull"))

                Else
                    response.Add(rsstrings.GetString("prtUnknow"))
                End If
                ' The fifth entry is the PrinterState value, added without any mapping.
                response.Add(m("PrinterState"))
            End If

        Next

        queryCollection.Dispose()
        searcher.Dispose()
        Return response
    End Function
    ''' <summary>
    ''' Clears the list first so that repeated calls do not duplicate entries, then adds each
    ''' installed printer's name as an item.
    ''' </summary>
    Private Sub AddPrinterInComboList()
        cmbPrinterList.Items.Clear()

        For Each element As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters

            cmbPrinterList.Items.Add(element)

        Next
    End Sub
    ''' <summary>
    ''' Most captions use the control's own Name as the resource key, so renaming a control also
    ''' changes which string it shows. The three buttons use fixed keys instead.
    ''' </summary>
    Private Sub mFormSetLanguage()

        grpPrinter.Text = rsstrings.GetString(grpPrinter.Name)
        lPrinterName.Text = rsstrings.GetString(lPrinterName.Name)
        lStatusPrinter.Text = rsstrings.GetString(lStatusPrinter.Name)
        lTypePrinter.Text = rsstrings.GetString(lTypePrinter.Name)
        grpOptionsPrint.Text = rsstrings.GetString(grpOptionsPrint.Name)
        grpOtherOptionsPrinter.Text = rsstrings.GetString(grpOtherOptionsPrinter.Name)
        lCopyPrinter.Text = rsstrings.GetString(lCopyPrinter.Name)
        chkMakeFolder.Text = rsstrings.GetString(chkMakeFolder.Name)
        Me.Text = rsstrings.GetString(Me.Name)
        btnPrint.Text = rsstrings.GetString("btnPrint")
        btnCancel.Text = rsstrings.GetString("btnCancel")
        btnPrinterProperty.Text = rsstrings.GetString("btnProperty")
        chkAvoidPrintEmptyData.Text = rsstrings.GetString(chkAvoidPrintEmptyData.Name)
        rbSimple.Text = rsstrings.GetString(rbSimple.Name)
        rbSamePageGraphicAndData.Text = rsstrings.GetString(rbSamePageGraphicAndData.Name)
        rbFullPage.Text = rsstrings.GetString(rbFullPage.Name)

        ' The tooltip title is shared by all the tips set below.
        ToolTipOption.ToolTipTitle = rsstrings.GetString("cTpWhatsIs")
        ToolTipOption.SetToolTip(lPrinterName, rsstrings.GetString("cTssPrinter"))
        ToolTipOption.SetToolTip(lStatusPrinter, rsstrings.GetString("cTssPrinterStatus"))
        ToolTipOption.SetToolTip(lTypePrinter, rsstrings.GetString("cTssPrinterType"))
        ToolTipOption.SetToolTip(btnPrinterProperty, rsstrings.GetString("cTssPrinterProperty"))
        ToolTipOption.SetToolTip(rbSimple, rsstrings.GetString("cTssrbSimple"))
        ToolTipOption.SetToolTip(rbSamePageGraphicAndData, rsstrings.GetString("cTssrbSameGraphTable"))
        ToolTipOption.SetToolTip(rbFullPage, rsstrings.GetString("cTssrbFullPage"))
        ToolTipOption.SetToolTip(chkAvoidPrintEmptyData, rsstrings.GetString("cTssAvoidPrintData"))
        ' The copies spin box and its label share one tip.
        ToolTipOption.SetToolTip(udCopies, rsstrings.GetString("cTssudNumberCopies"))
        ToolTipOption.SetToolTip(lCopyPrinter, rsstrings.GetString("cTssudNumberCopies"))
        ToolTipOption.SetToolTip(chkMakeFolder, rsstrings.GetString("cTssMakeFolder"))


    End Sub

    ''' <summary>
    ''' Order matters here. Captions come first, then Decode64 so the customer and installer data
    ''' exist before any print, then the printer list, which must be filled before the default name
    ''' can be selected.
    ''' </summary>
    Private Sub fCustomPrint_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        mFormSetLanguage()
        Decode64()
        AddPrinterInComboList()
        ' Selecting an item raises cmbPrinterList_SelectedIndexChanged, which queries that
        ' printer's state and shows it.
        Me.cmbPrinterList.SelectedItem = GetDefaultPrinterName()
        prtSelected.PrinterName = Me.cmbPrinterList.SelectedItem
        ' The returned list is discarded; the status label is filled by the SelectedIndexChanged
        ' handler.
        CheckPrinterStatus(prtSelected.PrinterName)
        prtSelected.isCollate = False
        prtSelected.Copies = 1

        rbSimple.Checked = True
        ' PerformClick runs rbSimple_Click, so the layout flags match the checked button from the
        ' start.
        rbSimple.PerformClick()
        udCopies.Value = 1
        ' When this changes the value, it raises chkMakeFolder_CheckedChanged, which turns
        ' collation on and shows its picture. The box is then locked.
        chkMakeFolder.Checked = True
        chkMakeFolder.Enabled = False

    End Sub

    ''' <summary>
    ''' Reads index 1 of the status list, the PrinterStatus text, so it relies on CheckPrinterStatus
    ''' finding the selected name; an empty list raises ArgumentOutOfRangeException. The type label
    ''' keeps its "..." placeholder.
    ''' </summary>
    Private Sub cmbPrinterList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPrinterList.SelectedIndexChanged
        prtSelected.PrinterName = cmbPrinterList.SelectedItem
        Me.lStatusDescription.Text = "..."
        Me.lTypeDescription.Text = "..."

        Dim retStatus As List(Of String)
        retStatus = CheckPrinterStatus(prtSelected.PrinterName)

        Me.lStatusDescription.Text = retStatus(1)
    End Sub
    ''' <summary>
    ''' A new PrinterSettings starts out naming the system's default printer. Any exception while
    ''' reading it yields an empty string.
    ''' </summary>
    Public Shared Function GetDefaultPrinterName() As String
        Dim oPS As New System.Drawing.Printing.PrinterSettings

        Try
            Return oPS.PrinterName
        Catch ex As System.Exception
            Return ""
        Finally
            oPS = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Keeps prtSelected.isCollate and the picture in step with the check box; BeginPrint reads the
    ''' box itself for Collate.
    ''' </summary>
    Private Sub chkMakeFolder_CheckedChanged(sender As Object, e As EventArgs) Handles chkMakeFolder.CheckedChanged
        If chkMakeFolder.Checked Then
            FoldPicture.Image = My.Resources.MakeFolder
            prtSelected.isCollate = True
        Else
            FoldPicture.Image = My.Resources.MakeUnfolder
            prtSelected.isCollate = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the Windows printer properties dialog for the selected printer through rundll32 and
    ''' printui.dll.
    ''' </summary>
    Private Sub btnPrinterProperty_Click(sender As Object, e As EventArgs) Handles btnPrinterProperty.Click
        Dim printerName As String
        printerName = (cmbPrinterList.SelectedItem)
        Dim proc As Process = New Process()
        Dim Psi As New ProcessStartInfo
        Psi.WindowStyle = ProcessWindowStyle.Hidden
        Psi.FileName = "rundll32.exe"
        ' Double quotes are removed from the name so it stays a single quoted argument after /n.
        Psi.Arguments = "printui.dll,PrintUIEntry /p /n " & Chr(34) & Replace(printerName, Chr(34), "") & Chr(34)
        proc.StartInfo = Psi
        ' The process is started and not waited on, so the dialog stays usable while the
        ' properties window is open.
        proc.Start()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Margins are 25 hundredths of an inch on each side, and OriginAtMargins moves the drawing
    ''' origin to the margin corner. Print raises BeginPrint, then PrintPage until HasMorePages is
    ''' False, then EndPrint; any exception is shown in a message box.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        prtDoc.DocumentName = String.Format(rsstrings.GetString("pDocumentName"), FinalCustomerData.FinalCustomerCompany)
        prtDoc.DefaultPageSettings.Margins = New Printing.Margins(25, 25, 25, 25)
        prtDoc.OriginAtMargins = True
        ' The name from Functions.CreateFileName is the one the footer prints.
        prtDoc.DocumentName = Functions.CreateFileName()
        ' Each page reaches the printer as one page image (Mono misplaces text drawn on its printer).
        prtDoc.PrintController = New PageImagePrintController()

        Try
            prtDoc.Print()
        Catch x As Exception
            MsgBox(x.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the run state so that each print starts at the first page code with the band pointer
    ''' back at the first band.
    ''' </summary>
    Private Sub prtDoc_BeginPrint(sender As Object, e As Printing.PrintEventArgs) Handles prtDoc.BeginPrint
        LastYPos = 0
        ptrTable = Graph._B700
        bStartPrintFullTables = False

        'Now Set Printer Name
        prtDoc.PrinterSettings.PrinterName = cmbPrinterList.SelectedItem
        ' Print at the resolution pdfExport.PrinterResolution names (Mono otherwise leaves a 200 dpi
        ' placeholder in all but a process's first settings).
        For Each res As Printing.PrinterResolution In prtDoc.PrinterSettings.PrinterResolutions
            ' Only a resolution whose X and Y both match is taken; when none matches, the page
            ' keeps the printer's default resolution.
            If res.X = PrinterResolution.PixelX AndAlso res.Y = PrinterResolution.PixelY Then prtDoc.DefaultPageSettings.PrinterResolution = res
        Next
        pSize = prtDoc.DefaultPageSettings.PrintableArea
        ' Convert.ToInt16 turns the spin box's Decimal into the Short that Copies takes.
        prtDoc.PrinterSettings.Copies = Convert.ToInt16(udCopies.Value)
        ' Collation follows the check box, which Load checks and locks.
        prtDoc.PrinterSettings.Collate = chkMakeFolder.Checked
        ' pPage counts printed pages, and pPageIndex points into Listpages for the next PrintPage
        ' event.
        pPage = 1
        pPageIndex = 0
        Listpages.Clear()
        ' The three radio buttons set only these three flag combinations. Full page alternates a
        ' chart page and a table page per band, same-page gives one combined page per band, and
        ' simple gives the overview page followed by the flowing tables.
        If (bMakeGraphicPerPage And bMakeAlsoTable) Then
            Listpages.Add(3)
            Listpages.Add(15)
            Listpages.Add(4)
            Listpages.Add(16)
            Listpages.Add(5)
            Listpages.Add(17)
            Listpages.Add(6)
            Listpages.Add(18)
            Listpages.Add(7)
            Listpages.Add(19)
            Listpages.Add(8)
            Listpages.Add(20)
        ElseIf (Not bMakeGraphicPerPage And bMakeAlsoTable) Then
            Listpages.Add(9)
            Listpages.Add(10)
            Listpages.Add(11)
            Listpages.Add(12)
            Listpages.Add(13)
            Listpages.Add(14)
        ElseIf (Not bMakeGraphicPerPage And Not bMakeAlsoTable) Then

            Listpages.Add(2)
            Listpages.Add(21)
        End If
        ' Bands skipped for lack of data get no entry (codes 3 to 20 run 700 to 2600 in groups of six),
        ' so the last entry is the last page printed and no page looks past the end of the list.
        Dim charts() As DataVisualization.Charting.Chart = BandCharts()
        ' Example with bSkipNoData set: code 16 gives (16 - 3) Mod 6 = 1, the second chart, so its
        ' table page is removed when that chart has no series. Codes 2 and 21 are never removed.
        ' PrintPage needs at least one entry left, because it reads Listpages(pPageIndex) first.
        If bSkipNoData Then Listpages.RemoveAll(Function(p) p >= 3 AndAlso p <= 20 AndAlso charts((p - 3) Mod 6).Series.Count = 0)

    End Sub

    ''' <summary>
    ''' Draws one page per event. The While loop lets a page code skip itself by advancing
    ''' pPageIndex and dispatching again, so a skipped band never yields a blank page. An Exit Sub
    ''' after a page break leaves pPageIndex unchanged, so the next event repeats the same code and
    ''' the table resumes at iTableRowIndex; a completed page reaches the increment at the end.
    ''' </summary>
    Private Sub prtDoc_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles prtDoc.PrintPage
        While True
            Dim pAct = Listpages(pPageIndex)
            Select Case pAct
                Case 2 'Graficate Assieme 1 pagina
                    Dim FullRectGraph As Rectangle = New Rectangle()
                    Dim CHART700 As Rectangle = New Rectangle()
                    Dim CHART800 As Rectangle = New Rectangle()
                    Dim CHART900 As Rectangle = New Rectangle()
                    Dim CHART1800 As Rectangle = New Rectangle()
                    Dim CHART2100 As Rectangle = New Rectangle()
                    Dim CHART2600 As Rectangle = New Rectangle()
                    Dim LegendRect As Rectangle = New Rectangle()
                    ' Drops any transform from an earlier page before laying out the overview.
                    e.Graphics.ResetTransform()

                    PrintHeaderInfo(e)

                    ' Middle is half the width inside twice the left margin, and maxHeight is two
                    ' sevenths of the height inside twice the top margin. Example: Width 800, X
                    ' 25, Height 1050 and Y 25 give Middle 375 and maxHeight 1000 / 7 * 2 = 285.7,
                    ' stored as 286.
                    Dim Middle As Integer = (e.MarginBounds.Width - e.MarginBounds.X * 2) / 2
                    Dim maxHeight As Integer = (e.MarginBounds.Height - e.MarginBounds.Y * 2) / 7 * 2

                    Dim Col0 As Integer = e.MarginBounds.X + 25
                    Dim Riga0 As Integer = e.MarginBounds.Y
                    ' Each chart box is maxHeight wide and Middle tall in the rotated frame. Three
                    ' boxes sit side by side in the first row and three more sit Middle lower,
                    ' with the legend in the column after the third box.
                    CHART700 = New Rectangle(Col0, Riga0, maxHeight, Middle)

                    Col0 += maxHeight
                    CHART800 = New Rectangle(Col0, Riga0, maxHeight, Middle)

                    Col0 += maxHeight
                    CHART900 = New Rectangle(Col0, Riga0, maxHeight, Middle)

                    Col0 = e.MarginBounds.X + 25
                    Riga0 = Middle
                    Riga0 += e.MarginBounds.Y
                    CHART1800 = New Rectangle(Col0, Riga0, maxHeight, Middle)

                    Col0 += maxHeight
                    CHART2100 = New Rectangle(Col0, Riga0, maxHeight, Middle)

                    Col0 += maxHeight
                    CHART2600 = New Rectangle(Col0, Riga0, maxHeight, Middle)

                    Col0 += maxHeight
                    LegendRect = New Rectangle(Col0, e.MarginBounds.Y, e.MarginBounds.Width - maxHeight * 3, Middle * 2)


                    ' Translating down by the margin height and turning by -90 degrees makes x run
                    ' up the page and y run across it, so the layout prints sideways on the sheet.
                    e.Graphics.TranslateTransform(0, e.MarginBounds.Height)
                    e.Graphics.RotateTransform(-90)

                    Dim Myfpen As Pen = New Pen(Color.Black, 1)
                    e.Graphics.DrawRectangle(Myfpen, CHART700)
                    e.Graphics.DrawRectangle(Myfpen, CHART800)
                    e.Graphics.DrawRectangle(Myfpen, CHART900)
                    e.Graphics.DrawRectangle(Myfpen, CHART1800)
                    e.Graphics.DrawRectangle(Myfpen, CHART2100)
                    e.Graphics.DrawRectangle(Myfpen, CHART2600)
                    e.Graphics.DrawRectangle(Myfpen, LegendRect)

                    ' The legend is widened to reach the far edge of the rotated page less the
                    ' margins and 20 units, then outlined again at that size.
                    LegendRect.Width = e.MarginBounds.Height - LegendRect.X - e.MarginBounds.X - 20

                    e.Graphics.DrawRectangle(Myfpen, LegendRect)

                    Dim stringFormat As StringFormat = New StringFormat()
                    stringFormat.Alignment = StringAlignment.Center
                    stringFormat.LineAlignment = StringAlignment.Far
                    ' The legend heading sits centred at the bottom of a 35-unit strip at the
                    ' legend's top.
                    LegendRect.Height = 35
                    e.Graphics.DrawString(rsstrings.GetString("pLegend"), New Font("Arial", 8, FontStyle.Bold), Brushes.Black, LegendRect, stringFormat)

                    ' Operator rows from all six bands are merged into one table. Columns 8, 2 and
                    ' 5 fill ServiceName, ServiceMMCMNC and ServiceColor, the colour being an ARGB
                    ' integer.
                    Dim Ds As DataTable = ScanBandForOperator(1)
                    Ds.Merge(ScanBandForOperator(2))
                    Ds.Merge(ScanBandForOperator(3))
                    Ds.Merge(ScanBandForOperator(4))
                    Ds.Merge(ScanBandForOperator(5))
                    Ds.Merge(ScanBandForOperator(6))
                    Dim main_list As New List(Of sRec)
                    For Each row In Ds.Rows
                        Dim p As New sRec
                        p.ServiceName = row(8)
                        p.ServiceMMCMNC = row(2)
                        p.ServiceColor = row(5)
                        main_list.Add(p)
                    Next
                    ' Distinct relies on sRec's equality, so an entry repeated with identical
                    ' fields across bands is listed once.
                    Dim myDistinctList As List(Of sRec) = main_list.Distinct().ToList()

                    ' Entries are 18 units high and 25 apart. The first lands at Y 93, because Y
                    ' is increased before each entry is drawn.
                    LegendRect.Height = 18
                    LegendRect.Y = 68
                    LegendRect.X += 1
                    LegendRect.Width -= 2

                    For Each drow As sRec In myDistinctList
                        LegendRect.Y += 25

                        ' HighContrastColor picks the text colour from the fill so that the name
                        ' stands out against it.
                        Using fillcolour As Brush = New SolidBrush(Color.FromArgb(drow.ServiceColor)), writecolour As Brush = New SolidBrush(HighContrastColor(Color.FromArgb(drow.ServiceColor))), entryFont As New Font("Arial", 8)
                            e.Graphics.FillRectangle(fillcolour, LegendRect)
                            e.Graphics.DrawString(drow.ServiceName, entryFont, writecolour, LegendRect, stringFormat)
                        End Using

                    Next
                    ' Markers follow after a further 50-unit gap, using the same 25-unit step.
                    LegendRect.Y += 50

                    If Config.Mrk1Value.enabled Then
                        LegendRect.Y += 25

                        Dim fillcolour As Brush = New SolidBrush(Config.Marker1_colour)

                        Dim writecolour As Brush = New SolidBrush(HighContrastColor(Config.Marker1_colour))
                        e.Graphics.FillRectangle(fillcolour, LegendRect)
                        ' The stored marker value minus 120 is printed as dBm: a stored 50 prints
                        ' as -70 dBm.
                        e.Graphics.DrawString(String.Format("Marker 1: {0} dBm", Config.Mrk1Value.value - 120), New Font("Arial", 8), writecolour, LegendRect, stringFormat)

                    End If
                    If Config.Mrk2Value.enabled Then
                        LegendRect.Y += 25

                        Dim fillcolour As Brush = New SolidBrush(Config.Marker2_colour)

                        Dim writecolour As Brush = New SolidBrush(HighContrastColor(Config.Marker2_colour))
                        e.Graphics.FillRectangle(fillcolour, LegendRect)
                        e.Graphics.DrawString(String.Format("Marker 2: {0} dBm", Config.Mrk2Value.value - 120), New Font("Arial", 8), writecolour, LegendRect, stringFormat)

                    End If

                    ' Each chart is painted 3 units inside its frame on every side, so the outline
                    ' drawn earlier stays visible.
                    Dim myCHART700 As Rectangle
                    myCHART700 = CHART700
                    myCHART700.X += 3
                    myCHART700.Y += 3
                    myCHART700.Width -= 6
                    myCHART700.Height -= 6
                    fMain.chart700.Printing.PrintPaint(e.Graphics, myCHART700)

                    Dim myCHART800 As Rectangle
                    myCHART800 = CHART800
                    myCHART800.X += 3
                    myCHART800.Y += 3
                    myCHART800.Width -= 6
                    myCHART800.Height -= 6
                    fMain.chart800.Printing.PrintPaint(e.Graphics, myCHART800)

                    Dim myCHART900 As Rectangle
                    myCHART900 = CHART900
                    myCHART900.X += 3
                    myCHART900.Y += 3
                    myCHART900.Width -= 6
                    myCHART900.Height -= 6
                    fMain.chart900.Printing.PrintPaint(e.Graphics, myCHART900)

                    Dim myCHART1800 As Rectangle
                    myCHART1800 = CHART1800
                    myCHART1800.X += 3
                    myCHART1800.Y += 3
                    myCHART1800.Width -= 6
                    myCHART1800.Height -= 6
                    fMain.chart1800.Printing.PrintPaint(e.Graphics, myCHART1800)

                    Dim myCHART2100 As Rectangle
                    myCHART2100 = CHART2100
                    myCHART2100.X += 3
                    myCHART2100.Y += 3
                    myCHART2100.Width -= 6
                    myCHART2100.Height -= 6
                    fMain.chart2100.Printing.PrintPaint(e.Graphics, myCHART2100)

                    Dim myCHART2600 As Rectangle
                    myCHART2600 = CHART2600
                    myCHART2600.X += 3
                    myCHART2600.Y += 3
                    myCHART2600.Width -= 6
                    myCHART2600.Height -= 6
                    fMain.chart2600.Printing.PrintPaint(e.Graphics, myCHART2600)


                    PrintFooterInfo(e)

                    ' HasMorePages goes False only when the page just drawn holds the last list
                    ' entry.
                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1
                ' Prints the tables of all six bands one after another, each starting where the
                ' previous one ended. The first page calls PrintAllTables for band 1 at the top;
                ' later pages go straight to the loop.
                Case 21

                    PrintHeaderInfo(e)
                    If bStartPrintFullTables = False Then
                        LastYPos = PrintAllTables(e, 1, 0)
                        ptrTable = Graph._B700
                        bStartPrintFullTables = True
                        ' Band 1 goes on past this page: stepped back, ptrTable leads the next
                        ' page's loop to band 1 again, which resumes at iTableRowIndex.
                        If LastYPos = 0 Then
                            PrintFooterInfo(e)
                            e.HasMorePages = True
                            pPage += 1
                            ptrTable -= 1
                            Exit Sub
                        End If
                    End If
                    ' ptrTable is incremented before the call, so it names the band being printed;
                    ' the loop ends once Graph._B2600 has been printed.
                    Do
                        ptrTable += 1
                        Dim ret = PrintAllTables(e, ptrTable, LastYPos)
                        ' A 0 return means the band ran off the page. The page is closed, LastYPos
                        ' is reset so the next page starts at its top, and ptrTable is stepped
                        ' back so the same band is retried from iTableRowIndex.
                        If ret = 0 Then
                            PrintFooterInfo(e)
                            e.HasMorePages = True
                            pPage += 1
                            LastYPos = 0
                            ptrTable -= 1
                            Exit Sub
                        Else
                            ' The next band starts 30 units below this band's last row.
                            LastYPos = ret
                        End If
                    Loop Until ptrTable = Graph._B2600

                    PrintFooterInfo(e)

                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1


                ' Prints one table per page for this band. The data check only matters when
                ' bSkipNoData is set; otherwise the page prints even when the chart has no series.
                Case 15 ' Tabelle una per pagina
                    If (Not bSkipNoData) Or fMain.chart700.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        ' A 0 return ends this page early without advancing pPageIndex. The next
                        ' page repeats the header, the title with the continuation text and the
                        ' headings, then resumes the rows.
                        If PrintTable(e, 0, 1, False) = 0 Then
                            PrintFooterInfo(e)
                            e.HasMorePages = True
                            LastYPos = 0
                            ptrTable -= 1
                            Exit Sub
                        End If

                        PrintFooterInfo(e)
                    Else
                        ' Skips this entry within the same page event, so the next code is drawn
                        ' on this page instead.
                        pPageIndex += 1
                        Continue While
                    End If

                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1

                ' Same as the code-15 page, for band 2 and the chart800 data check.
                Case 16
                    If (Not bSkipNoData) Or fMain.chart800.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        If PrintTable(e, 0, 2, False) = 0 Then
                            PrintFooterInfo(e)
                            e.HasMorePages = True
                            LastYPos = 0
                            ptrTable -= 1
                            Exit Sub
                        End If

                        PrintFooterInfo(e)
                    Else
                        pPageIndex += 1
                        Continue While
                    End If

                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1

                ' Same as the code-15 page, for band 3.
                Case 17
                    If (Not bSkipNoData) Or fMain.chart900.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        If PrintTable(e, 0, 3, False) = 0 Then
                            PrintFooterInfo(e)
                            e.HasMorePages = True
                            LastYPos = 0
                            ptrTable -= 1
                            Exit Sub
                        End If

                        PrintFooterInfo(e)
                    Else
                        pPageIndex += 1
                        Continue While
                    End If

                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1

                ' Same as the code-15 page, for band 4.
                Case 18
                    If (Not bSkipNoData) Or fMain.chart1800.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        If PrintTable(e, 0, 4, False) = 0 Then
                            PrintFooterInfo(e)
                            e.HasMorePages = True
                            LastYPos = 0
                            ptrTable -= 1
                            Exit Sub
                        End If

                        PrintFooterInfo(e)
                    Else
                        pPageIndex += 1
                        Continue While
                    End If

                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1

                ' Same as the code-15 page, for band 5.
                Case 19
                    If (Not bSkipNoData) Or fMain.chart2100.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        If PrintTable(e, 0, 5, False) = 0 Then
                            PrintFooterInfo(e)
                            e.HasMorePages = True
                            LastYPos = 0
                            ptrTable -= 1
                            Exit Sub
                        End If

                        PrintFooterInfo(e)
                    Else
                        pPageIndex += 1
                        Continue While
                    End If

                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1

                ' Same as the code-15 page, for band 6.
                Case 20
                    If (Not bSkipNoData) Or fMain.chart2600.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        If PrintTable(e, 0, 6, False) = 0 Then
                            PrintFooterInfo(e)
                            e.HasMorePages = True
                            LastYPos = 0
                            ptrTable -= 1
                            Exit Sub
                        End If

                        PrintFooterInfo(e)
                    Else
                        pPageIndex += 1
                        Continue While
                    End If

                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1


                ' Prints one band's chart and legend on a page through PrintGraphicAndLegend in
                ' mode 0, with no table.
                Case 3 'Grafica per Pagina

                    If (Not bSkipNoData) Or fMain.chart700.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        PrintGraphicAndLegend(e, 0, 1)

                        PrintFooterInfo(e)
                    Else
                        pPageIndex += 1
                        Continue While
                    End If

                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1
                Case 4

                    If (Not bSkipNoData) Or fMain.chart800.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        PrintGraphicAndLegend(e, 0, 2)

                        PrintFooterInfo(e)
                    Else
                        pPageIndex += 1
                        Continue While
                    End If

                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1
                Case 5

                    If (Not bSkipNoData) Or fMain.chart900.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        PrintGraphicAndLegend(e, 0, 3)

                        PrintFooterInfo(e)
                    Else
                        pPageIndex += 1
                        Continue While
                    End If

                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1
                Case 6

                    If (Not bSkipNoData) Or fMain.chart1800.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        PrintGraphicAndLegend(e, 0, 4)

                        PrintFooterInfo(e)
                    Else
                        pPageIndex += 1
                        Continue While
                    End If

                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1
                Case 7

                    If (Not bSkipNoData) Or fMain.chart2100.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        PrintGraphicAndLegend(e, 0, 5)

                        PrintFooterInfo(e)
                    Else
                        pPageIndex += 1
                        Continue While
                    End If

                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1
                Case 8

                    If (Not bSkipNoData) Or fMain.chart2600.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        PrintGraphicAndLegend(e, 0, 6)

                        PrintFooterInfo(e)
                    Else
                        pPageIndex += 1
                        Continue While
                    End If

                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1
                ' Prints the chart in mode 1 with the table below it. If the table overflows, the
                ' next page redraws the header and the chart, then continues the table under them.
                Case 9 'Same of graphic but tabel is the second part

                    If (Not bSkipNoData) Or fMain.chart700.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        PrintGraphicAndLegend(e, 1, 1)

                        If PrintTable(e, 1, 1, False) = 0 Then
                            PrintFooterInfo(e)
                            e.HasMorePages = True
                            LastYPos = 0
                            ptrTable -= 1
                            Exit Sub
                        End If
                        PrintFooterInfo(e)

                    Else
                        pPageIndex += 1
                        Continue While
                    End If
                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1
                ' Same combined page for band 2; codes 11 to 14 follow for bands 3 to 6.
                Case 10

                    If (Not bSkipNoData) Or fMain.chart800.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        PrintGraphicAndLegend(e, 1, 2)

                        If PrintTable(e, 1, 2, False) = 0 Then
                            PrintFooterInfo(e)
                            e.HasMorePages = True
                            LastYPos = 0
                            ptrTable -= 1
                            Exit Sub
                        End If
                        PrintFooterInfo(e)

                    Else
                        pPageIndex += 1
                        Continue While
                    End If
                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1
                Case 11

                    If (Not bSkipNoData) Or fMain.chart900.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        PrintGraphicAndLegend(e, 1, 3)

                        If PrintTable(e, 1, 3, False) = 0 Then
                            PrintFooterInfo(e)
                            e.HasMorePages = True
                            LastYPos = 0
                            ptrTable -= 1
                            Exit Sub
                        End If
                        PrintFooterInfo(e)

                    Else
                        pPageIndex += 1
                        Continue While
                    End If
                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1
                Case 12

                    If (Not bSkipNoData) Or fMain.chart1800.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        PrintGraphicAndLegend(e, 1, 4)

                        If PrintTable(e, 1, 4, False) = 0 Then
                            PrintFooterInfo(e)
                            e.HasMorePages = True
                            LastYPos = 0
                            ptrTable -= 1
                            Exit Sub
                        End If
                        PrintFooterInfo(e)

                    Else
                        pPageIndex += 1
                        Continue While
                    End If
                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1
                Case 13

                    If (Not bSkipNoData) Or fMain.chart2100.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        PrintGraphicAndLegend(e, 1, 5)

                        If PrintTable(e, 1, 5, False) = 0 Then
                            PrintFooterInfo(e)
                            e.HasMorePages = True
                            LastYPos = 0
                            ptrTable -= 1
                            Exit Sub
                        End If
                        PrintFooterInfo(e)

                    Else
                        pPageIndex += 1
                        Continue While
                    End If
                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1
                Case 14

                    If (Not bSkipNoData) Or fMain.chart2600.Series.Count > 0 Then

                        PrintHeaderInfo(e)

                        PrintGraphicAndLegend(e, 1, 6)

                        If PrintTable(e, 1, 6, False) = 0 Then
                            PrintFooterInfo(e)
                            e.HasMorePages = True
                            LastYPos = 0
                            ptrTable -= 1
                            Exit Sub
                        End If
                        PrintFooterInfo(e)

                    Else
                        pPageIndex += 1
                        Continue While
                    End If
                    If pPageIndex = (Listpages.count - 1) Then e.HasMorePages = False Else e.HasMorePages = True
                    pPage += 1

            End Select
            Exit While
        End While

        pPageIndex += 1
    End Sub
    ''' <summary>
    ''' Draws a table the same way as PrintTable, but places it at position, the Y returned for the
    ''' previous band, so tables stack down a page. It returns 0 when the table top would fall
    ''' within 100 units of the bottom margin, before anything is drawn, or when the rows run off
    ''' the page. Otherwise it returns the Y below the last row plus 30.
    ''' </summary>
    Private Function PrintAllTables(ByVal value As Printing.PrintPageEventArgs, ByVal band As Integer, ByVal position As Integer) As Integer
        Dim nRow As Integer = 0
        Dim newpage As Boolean = True
        Dim dg As DataGridView = DataGridByBand(band)
        Dim r As Rectangle = New Rectangle()
        Dim rExtraTitle = New Rectangle()
        Dim YCursor As Integer = position

        rExtraTitle = New Rectangle(value.MarginBounds.X, value.MarginBounds.Y + YCursor, value.MarginBounds.Width, 30)
        ' The title sits at MarginBounds.Y plus position and the table 40 units lower. Example:
        ' MarginBounds.Y 25 and position 500 put the title at 525 and the table top at 565.
        r = New Rectangle(value.MarginBounds.X, value.MarginBounds.Y + YCursor + 40, value.MarginBounds.Width, value.MarginBounds.Height - (value.MarginBounds.Y + YCursor + 40))

        ' With Bottom 1075, a table top below 975 leaves no room, and the band restarts from its
        ' first row on the next page.
        If r.Y > (value.MarginBounds.Bottom - 100) Then
            value.HasMorePages = True
            iTableRowIndex = 0
            newpage = True
            Return (0)
        End If

        Dim stringFormat As StringFormat = New StringFormat()
        Dim Font As Font = New Font("Arial", 12, FontStyle.Bold)
        Dim extraStringTitleToPut As String = ""
        Select Case band
            Case 1
                extraStringTitleToPut = rsstrings.GetString("c700MHZ")
            Case 2
                extraStringTitleToPut = rsstrings.GetString("c800MHZ")
            Case 3
                extraStringTitleToPut = rsstrings.GetString("c900MHZ")
            Case 4
                extraStringTitleToPut = rsstrings.GetString("c1800MHZ")
            Case 5
                extraStringTitleToPut = rsstrings.GetString("c2100MHZ")
            Case 6
                extraStringTitleToPut = rsstrings.GetString("c2600MHZ")
        End Select
        ' A band resumed after a page break gets the continuation suffix, just as in PrintTable.
        If iTableRowIndex <> 0 Then extraStringTitleToPut &= rsstrings.GetString("cContinue")
        value.Graphics.DrawString(extraStringTitleToPut, Font, Brushes.Black, rExtraTitle, stringFormat)


        dg.Width = value.MarginBounds.Width - (value.MarginBounds.X * 2)

        Dim CH_Align As New StringFormat(StringFormatFlags.LineLimit)

        CH_Align.LineAlignment = StringAlignment.Center
        CH_Align.Trimming = StringTrimming.None

        Dim CH_Top As Integer = value.MarginBounds.Top
        'Print Header Row of DataGridView (the column headings)
        Dim CH_Height As Integer = 0

        'Repeat the column heading on new pages if more than one page is needed
        Dim i As Integer = 0
        Dim j As Integer = 0

        ' newpage is a local set to True above, so the headings repeat at the start of every band
        ' and every continuation.
        If newpage Then
            Dim row As DataGridViewRow = dg.Rows(nRow)
            Dim CH_Left As Integer = r.X

            CH_Top = r.Y
            dg.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            For j = 0 To dg.ColumnCount - 1
                dg.Columns(j).Width = RetMaxStringSize(dg, j).Width * (PrinterResolution.PixelX / 100)
            Next


            For Each cell As DataGridViewCell In row.Cells
                If cell.Visible Then
                    Dim CR As Rectangle = New Rectangle(CH_Left, CH_Top, cell.Size.Width, cell.Size.Height)
                    value.Graphics.FillRectangle(Brushes.LightBlue, CR)
                    value.Graphics.DrawRectangle(Pens.Black, CR)

                    Select Case dg.Columns(cell.ColumnIndex).DefaultCellStyle.Alignment
                        Case DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight
                            CH_Align.Alignment = StringAlignment.Far
                            CR.Offset(-1, 0)
                        Case DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter
                            CH_Align.Alignment = StringAlignment.Center
                        Case Else
                            CH_Align.Alignment = StringAlignment.Near
                            CR.Offset(2, 0)
                    End Select


                    value.Graphics.DrawString(dg.Columns(cell.ColumnIndex).HeaderText, dg.Font, Brushes.Black, CR, CH_Align)
                    CH_Left += CR.Width
                    CH_Height = Math.Max(CH_Height, CR.Height)
                End If
            Next

            CH_Top += CH_Height ' 'New row start here
        End If

        newpage = False
        ' Rows resume at iTableRowIndex, which holds the row where this band stopped on the
        ' previous page.
        For i = iTableRowIndex To dg.RowCount - 1
            If dg.Rows(i).IsNewRow Then Exit For

            'Print the next row. 
            Dim row As DataGridViewRow = dg.Rows(i)
            Dim CH_Left As Integer = r.X
            For Each cell As DataGridViewCell In row.Cells
                If cell.Visible Then
                    Dim CR As Rectangle = New Rectangle(CH_Left, CH_Top, cell.Size.Width, cell.Size.Height)
                    value.Graphics.DrawRectangle(Pens.Black, CR)

                    Select Case dg.Columns(cell.ColumnIndex).DefaultCellStyle.Alignment
                        Case DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight
                            CH_Align.Alignment = StringAlignment.Far
                            CR.Offset(-1, 0)
                        Case DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter
                            CH_Align.Alignment = StringAlignment.Center
                        Case Else
                            CH_Align.Alignment = StringAlignment.Near
                            CR.Offset(2, 0)
                    End Select

                    value.Graphics.DrawString(cell.FormattedValue.ToString, dg.Font, Brushes.Black, CR, CH_Align)
                    CH_Left += CR.Width
                    CH_Height = Math.Max(CH_Height, CR.Height)
                End If
            Next

            CH_Top += CH_Height
            nRow = i + 1

            'Check if our row is flush with or goes past the bottom margin of the page
            If (CH_Top + CH_Height) > value.MarginBounds.Bottom - 50 Then
                'Set e.HasMorePages = true to cause another PrintPage Event
                value.HasMorePages = True
                ' The band's next row is saved, and the caller steps ptrTable back so the same
                ' band resumes on the next page.
                iTableRowIndex = nRow
                newpage = True
                Return (0)
            End If
        Next

        iTableRowIndex = 0
        Return (CH_Top + 30)

    End Function
    ''' <summary>
    ''' Closes the dialog once the print run ends.
    ''' </summary>
    Private Sub prtDoc_EndPrint(sender As Object, e As Printing.PrintEventArgs) Handles prtDoc.EndPrint
        Me.Close()
    End Sub
    ''' <summary>
    ''' Enables the skip-empty option when either layout flag is set, that is, for the two layouts
    ''' with per-band pages.
    ''' </summary>
    Private Sub CheckForEnableAvoidPrintEmptyData()
        If bMakeGraphicPerPage Or bMakeAlsoTable Then
            chkAvoidPrintEmptyData.Enabled = True
        Else
            chkAvoidPrintEmptyData.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' bSkipNoData drives both the list pruning in BeginPrint and the per-page data checks in
    ''' PrintPage.
    ''' </summary>
    Private Sub chkAvoidPrintEmptyData_CheckedChanged(sender As Object, e As EventArgs) Handles chkAvoidPrintEmptyData.CheckedChanged
        If chkAvoidPrintEmptyData.Checked Then
            bSkipNoData = True
        Else
            bSkipNoData = False
        End If
    End Sub

    ''' <summary>
    ''' Simple layout: the overview page plus the flowing tables. Unchecking the box raises its
    ''' CheckedChanged, which clears bSkipNoData too.
    ''' </summary>
    Private Sub rbSimple_Click(sender As Object, e As EventArgs) Handles rbSimple.Click
        bMakeAlsoTable = False
        bMakeGraphicPerPage = False
        chkAvoidPrintEmptyData.Enabled = False
        chkAvoidPrintEmptyData.Checked = False

    End Sub

    ''' <summary>
    ''' Combined layout: one page per band with its chart and table, codes 9 to 14.
    ''' </summary>
    Private Sub rbSamePageGraphicAndData_Click(sender As Object, e As EventArgs) Handles rbSamePageGraphicAndData.Click
        bMakeAlsoTable = True
        bMakeGraphicPerPage = False
        chkAvoidPrintEmptyData.Enabled = True
    End Sub

    ''' <summary>
    ''' Full layout: a chart page followed by a table page for each band.
    ''' </summary>
    Private Sub rbFullPage_Click(sender As Object, e As EventArgs) Handles rbFullPage.Click
        bMakeAlsoTable = True
        bMakeGraphicPerPage = True
        chkAvoidPrintEmptyData.Enabled = True

    End Sub
End Class
