' Shows a fixed-size dialog with details of the currently opened file: its shortened path, its
' size in bytes and its creation time, plus one-line summaries of the final customer and the
' installer. On load, the labels are localized first. Decode64 then fills the two record fields
' from Base64 strings held in InfosDataCfg. The summaries are built only after that, because they
' read the fields Decode64 fills. CompactString fits each long text into the detail column width.
Imports System.Text
Imports declarations


Public Class fShowInfosFromLoaded
  Private FinalCustomerData As FinalCustomerData
  Private InstallerData As AncillaryData

  ''' <summary>
  ''' Each source string is Base64 of UTF-8 text whose fields are split on "|" in a fixed order.
  ''' Invalid Base64 raises FormatException. Fewer than nine parts raises
  ''' ArgumentOutOfRangeException, and any extra parts are ignored.
  ''' </summary>
  Private Sub Decode64()
    Dim InstData As Byte() = Convert.FromBase64String(InfosDataCfg.ExtraInfosUFromFile)
    Dim ResultU As String = Encoding.UTF8.GetString(InstData)
    Dim sInstaller As List(Of String) = ResultU.Split("|"c).ToList
    With InstallerData
      .UserAddress = sInstaller(0)    ' Address of installer
      .UserCity = sInstaller(1)    ' City of installer
      .UserCompany = sInstaller(2)    ' Company of installer
      .UserEmail = sInstaller(3)    ' Email of installer
      .UserName = sInstaller(4)    ' Name of installer
      .UserPhone = sInstaller(5)    ' Phone of installer
      .UserSurname = sInstaller(6)    ' Surname of installer
      .UserZIP = sInstaller(7)    ' ZIP of installer
      .UserWWW = sInstaller(8)    ' WWW of installer
    End With

    Dim FinalCValue As Byte() = Convert.FromBase64String(InfosDataCfg.ExtraInfosFCFromFile)
    Dim ResultFC As String = Encoding.UTF8.GetString(FinalCValue)
    Dim sFinalC As List(Of String) = ResultFC.Split("|"c).ToList

    ' The customer order differs from the installer order: index 4 holds FinalCustomerMore, so the
    ' name is at index 5, not 4.
    With FinalCustomerData
      .FinalCustomerAddress = sFinalC(0)
      .FinalCustomerCity = sFinalC(1)
      .FinalCustomerCompany = sFinalC(2)
      .FinalCustomerEmail = sFinalC(3)
      .FinalCustomerMore = sFinalC(4)
      .FinalCustomerName = sFinalC(5)
      .FinalCustomerPhone = sFinalC(6)
      .FinalCustomerSurname = sFinalC(7)
      .FinalCustomerZIP = sFinalC(8)
    End With
  End Sub

  Private Sub mFormSetLanguage()
    ' The form caption is looked up using the form's own Name as the resource key.
    Text = rsstrings.GetString(Name)
    lCreated.Text = rsstrings.GetString("fShowDataFileCreated")
    lFileName.Text = rsstrings.GetString("fShowDataFileName")
    lSize.Text = rsstrings.GetString("fShowDataFileSize")
    lFinalCustomer.Text = rsstrings.GetString("fShowFinalCustomer")
    lOperatorFullName.Text = rsstrings.GetString("fShowOperatorFullName")
    btnExit.Text = rsstrings.GetString("btnExit")
    grpDetails.Text = rsstrings.GetString("grpShowDataFileDetails")
    grpPhisicFile.Text = rsstrings.GetString("grpShowFileDetails")
    ToolTipOption.ToolTipTitle = rsstrings.GetString("cTpWhatsIs")
    ToolTipOption.SetToolTip(lCreated, rsstrings.GetString("cTsslCreate"))
    ToolTipOption.SetToolTip(lFileName, rsstrings.GetString("cTsslFileName"))
    ToolTipOption.SetToolTip(lSize, rsstrings.GetString("cTsslSize"))
    ToolTipOption.SetToolTip(lOperatorFullName, rsstrings.GetString("cTsslOperatorFullName"))
    ToolTipOption.SetToolTip(lFinalCustomer, rsstrings.GetString("cTssFinalCustomer"))

  End Sub

  Private Sub fShowInfosFromLoaded_Load(ByVal sender As Object, _
   ByVal e As System.EventArgs) Handles MyBase.Load
    ' Setting the minimum and maximum to the current size stops resizing, so the widths used for
    ' compaction below stay valid.
    MinimumSize = New System.Drawing.Size(Width, Height)
    MaximumSize = MinimumSize
    mFormSetLanguage()
    Decode64()

    ' FileInfo.Length throws FileNotFoundException if the opened file no longer exists.
    Dim fileInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(Config.OpenedFileName)
    'File Name detail
    lFileNameDetail.Text = CompactString(Config.OpenedFileName, lFileNameDetail.Width, lFileNameDetail.Font, TextFormatFlags.PathEllipsis)

    'File Size detail
    lFileNameSizeDetail.Text = String.Format("{0} Bytes", fileInfo.Length)

    'File Created detail
    lFileNameCreatedDetail.Text = String.Format("{0}", fileInfo.CreationTime)
    ' Each part is added only when all earlier parts are present. Name "Ann" with an empty surname
    ' and company "X" gives "Ann". "Ann", "Lee", "X" gives "Ann,Lee,X".
    Dim FinalC As String = ""
    If Not String.IsNullOrEmpty(FinalCustomerData.FinalCustomerName) Then
      FinalC = FinalCustomerData.FinalCustomerName
      If Not String.IsNullOrEmpty(FinalCustomerData.FinalCustomerSurname) Then
        FinalC = String.Concat(FinalC, ",", FinalCustomerData.FinalCustomerSurname)
        If Not String.IsNullOrEmpty(FinalCustomerData.FinalCustomerCompany) Then
          FinalC = String.Concat(FinalC, ",", FinalCustomerData.FinalCustomerCompany)
        End If
      End If
    End If
    ' The detail labels size themselves to their text and are still empty here, so the text is
    ' fitted to the file name's width, the detail column's width in both groups.
    lFinalCustomerDetail.Text = CompactString(FinalC, lFileNameDetail.Width, lFinalCustomerDetail.Font, TextFormatFlags.PathEllipsis)

    ' Installer summary, built by the same chained rule from name, surname and company.
    Dim Installer As String = ""
    If Not String.IsNullOrEmpty(InstallerData.UserName) Then
      Installer = InstallerData.UserName
      If Not String.IsNullOrEmpty(InstallerData.UserSurname) Then
        Installer = String.Concat(Installer, ",", InstallerData.UserSurname)
        If Not String.IsNullOrEmpty(InstallerData.UserCompany) Then
          Installer = String.Concat(Installer, ",", InstallerData.UserCompany)
        End If
      End If
    End If
    ' The text is fitted to the file name's width, like the customer summary.
    lOperatorFullNameDetail.Text = CompactString(Installer, lFileNameDetail.Width, lOperatorFullNameDetail.Font, TextFormatFlags.PathEllipsis)


  End Sub

  Private Sub btnExit_Click(ByVal sender As System.Object, _
   ByVal e As System.EventArgs) Handles btnExit.Click
    Close()
  End Sub

  ''' <summary>
  ''' With ModifyString, MeasureText writes the ellipsized text into the passed string's own buffer.
  ''' Working on a copy leaves the caller's string untouched and returns the shortened one.
  ''' PathEllipsis replaces the middle of the text with "..." so that it fits Width.
  ''' </summary>
  Private Function CompactString(MyString As String, Width As Integer, Font As System.Drawing.Font, FormatFlags As TextFormatFlags) As String
    Dim compacted As String = String.Copy(MyString)
    TextRenderer.MeasureText(compacted, Font, New System.Drawing.Size(Width, 0), FormatFlags Or TextFormatFlags.ModifyString)
    Return compacted
  End Function

End Class
