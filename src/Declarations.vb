' Gathers the program-wide constants, enums, structures and shared fields that other modules read
' and write: names of settings and files, modem AT command templates, band and report-page
' numbering, status flags and the records that carry configuration and report data. Module-level
' fields such as Config, InfosDataCfg, spModule and the data sets each exist once, so every caller
' reads and changes the same value. Constants containing {n} are String.Format templates and need
' at least as many arguments as their highest index requires. Config.SoftwareStatus holds the
' SoftwareMode flags, combined by bitwise Or.
Imports System.Drawing.Printing
Imports System.Resources
Module declarations

#Region "[Constants]"

    Public Const cNoOperator As String = "<none>"
    Public Const cNoColor As Integer = 0

    'Stored services file name
    Public cXmlPathDefault As String


    ''' <summary>
    ''' Starts with a backslash, so plain concatenation gives a well-formed path only when the base
    ''' folder has no trailing separator.
    ''' </summary>
    Public Const cStoreLocalData As String = "\Lorvirix\MireLin"
    Public Const cStoredXMLService As String = "\services"
    Public Const cDefaultServiceFile As String = "local.xml"
    Public Const cFileNameBands As String = "bands.xml"
    Public Const cFileNameGraphicsRange As String = "graphics.xml"
    ''' <summary>
    ''' Config and InfosDataCfg are structures, so assigning them to a local or passing them ByVal
    ''' makes an independent copy; a change reaches the shared settings only when it is made on the
    ''' module field itself.
    ''' </summary>
    Public Config As cfg, InfosDataCfg As SpecialInfos, prtSelected As ptr
    Public Const quote As Char = Chr(34)  '"
    Public rsstrings As ResourceSet, fObj As ListCom
    ''' <summary>
    ''' Ends with a backslash because clRegKey appends Application.ProductName directly, giving the
    ''' per-user key SOFTWARE\...\&lt;ProductName&gt; under HKEY_CURRENT_USER.
    ''' </summary>
    Public Const cMasterKey As String = "SOFTWARE\Lorvirix\"
    Public Const cWebLink As String = "https://www.vendor.example/ita/Prodotti/SISTEMI-PER-TELEFONIA-MOBILE"

    Public pPage As Integer
    Public pPages As Integer


    '[AT commands]
    Public Const cAT As String = "AT"
    ''' <summary>
    ''' E0 and E1 turn command echo off and on; with echo off, replies no longer start with a copy
    ''' of the command that was sent.
    ''' </summary>
    Public Const cATE_NoEcho As String = cAT & "E0"
    Public Const cATE_Echo As String = cAT & "E1"

    Public Const cAT_RequestIMEI As String = cAT & "+CGSN" 'Request IMEI
    Public Const cAT_TestModeRequest As String = cAT & "#TESTMODE?" 'request_TestMode
    ''' <summary>
    ''' The single argument goes between the double quotes, and the string ends with a space after
    ''' the closing quote.
    ''' </summary>
    Public Const cAT_ExModeSet As String = cAT & "#TESTMODE=" & quote & "{0}" & quote & " " 'exit_TestMode
    Public Const cAT_LT1Set As String = cAT & "#GPIO=1,0,2"
    Public Const cAT_LedCfg As String = cAT & "#SLED=2"
    Public Const cAT_LedSave As String = cAT & "#SLEDSAV"
    Public Const cAT_WDSStack As String = cAT & "+WS46=25"
    ''' <summary>
    ''' In the standard +CFUN command, 1 selects full functionality.
    ''' </summary>
    Public Const cAT_CFUNOperation As String = cAT & "+CFUN=1"
    ''' <summary>
    ''' Both templates need two arguments, for example String.Format(cAT_Search, a, b) gives
    ''' AT#CSURV=a,b.
    ''' </summary>
    Public Const cAT_Search As String = cAT & "#CSURV={0},{1}"
    Public Const cAT_SearchNum As String = cAT & "#CSURVC={0},{1}"
    Public Const cAT_SearchComplete As String = cAT & "#CSURV"
    ''' <summary>
    ''' For example String.Format(cAT_SetBand, "X", 3) gives AT#TESTMODE="SETXBAND 3", with the
    ''' quotes supplied by the quote constant.
    ''' </summary>
    Public Const cAT_SetBand As String = cAT & "#TESTMODE=" & quote & "SET{0}BAND {1}" & quote
    Public Const cAT_RxOn As String = cAT & "#TESTMODE=" & quote & "RXON" & quote
    Public Const cAT_LnaPower As String = cAT & "#TESTMODE=" & quote & "LNA 0" & quote
    Public Const cStdFileName As String = "T_Mobile_Finder_Report_{0}_{1}" 'file.date.time
    ''' <summary>
    ''' Only index {1} appears, so String.Format still needs two arguments: the first is ignored,
    ''' and a call with one argument throws FormatException.
    ''' </summary>
    Public Const cAT_SetChannel As String = cAT & "#TESTMODE=" & quote & "CH {1}" & quote
    Public Const cAT_SetESC As String = cAT & "#TESTMODE=" & quote & "ESC" & quote
    Public Const cAT_Reset As String = cAT & "#ENHRST=1,0"

    ''' <summary>
    ''' _null is 0 and the six bands follow as 1 to 6 in ascending frequency.
    ''' </summary>
    Public Enum Graph
        _null
        _B700
        _B800
        _B900
        _B1800
        _B2100
        _B2600
    End Enum

    Public Const cModule_OperativeMode As Integer = 0
    Public Const cModule_TestMode As Integer = 1
    ''' <summary>
    ''' The module also has the Boolean field cfg.isZoomed; Config.isZoomed reads the field, while
    ''' an unqualified isZoomed outside the structure reads this constant.
    ''' </summary>
    Public Const isZoomed As Boolean = True
    Public Const isNotZoomed As Boolean = False

    ''' <summary>
    ''' A comma-separated list made of the single value 16777215 repeated, which is 0xFFFFFF, every
    ''' bit of a 24-bit RGB value set.
    ''' </summary>
    Public Const cDefaultCustomColours As String = "16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215"
    Public Const cKeyCustomColours As String = "Custom colours"
    Public Const cCheckUpdates As String = "schedule check update"
    Public Const cKeyAddShadows As String = "Shadows"
    Public Const cKeyShowFileInfo As String = "Show file info"
    Public Const cCustomerDataBase64 As String = "cKeyF"
    Public Const cUserDataBase64 As String = "cKeyU"
    Public Const cKeyFirstInstallation = "First installation"
    Public Const cKeyShowDebug As String = "Set Debug mode"
    Public Const cKeyPath As String = "Data Path"
    Public Const cKeyLanguage As String = "Language"
    Public Const cAutoMode As String = "auto"
    Public Const cKeyContextHelp = "Context Help"
    Public Const cKeyFrameColor As String = "Frame color"
    Public Const cKeyShowVirtual As String = "Show virtual"
    Public Const cKeyAutoCheckUpdate As String = "Auto Check Update"
    Public Const cKeyRegistrationValue As String = "Key"

    ''' <summary>
    ''' These string constants share their names with Boolean fields of cfg; Config.chkbx_RSRP is
    ''' the flag, while an unqualified chkbx_RSRP outside the structure is the string.
    ''' </summary>
    Public Const chkbx_Operator As String = "TTP Operator"
    Public Const chkbx_TypeNet As String = "TTP_Network"
    Public Const chkbx_RfPower As String = "TTP_RfPower"
    Public Const chkbx_RSRP As String = "TTP_RSRP"
    Public Const chkbx_Quality As String = "TTP_Quality"
    Public Const chkbx_Frequency As String = "TTP_Frequency"
    Public Const chkbx_Channel As String = "TTP_Channel"
    Public Const chkbx_LAC As String = "TTP_LAC"
    Public Const chkbx_CellID As String = "TTP_CellID"
    Public Const chkbx_MmcMnc As String = "TTP_MMC+MNC"
    Public Const filter_FromDown As String = "Filter graph from down to up"
    Public Const cMk1Colour As String = "Marker 1 colour"
    Public Const cMk2Colour As String = "Marker 2 colour"
    Public Const cScanMode As String = "Full scan mode"
    Public Const cBkgGraphicsColour As String = "Background graphics colour"
    Public Const cUserName As String = "User Name"
    Public Const cUserSurname As String = "User Surname"
    Public Const cUserCompany As String = "User Company"
    Public Const cUserAddress As String = "User Address"
    Public Const cUserZIP As String = "User ZIP"
    Public Const cUserCity As String = "User City"
    Public Const cUserPhone As String = "User Phone"
    Public Const cUserEmail As String = "User Email"
    Public Const cUserWWW As String = "User WWW"
    Public Const cUserLogo As String = "User Logo"
    Public Const cBarVertical As String = "Vertical mode"
    Public Const cNullText As String = ""
    Public Const cWebCompany As String = "WebLink"

#Region "Schedule"
    ''' <summary>
    ''' Seconds in fifteen days: 15 × 24 × 60 × 60 = 1,296,000.
    ''' </summary>
    Public Const cRecheckUpdate As Int64 = 15 * (24 * (60 * 60))
#End Region

    Public Const cDataGraphic As String = "DataGraphic"
    Public Const cDataUser As String = "DataUser"
    Public Const cMarkerWidth As Integer = 2
    Public Const cAxisXgrid As Integer = 5
    Public Const cMinimumSignal As Double = -120
    Public ProgressSearch As Integer = 1

    Public pdfFileName As String = ""
    Public bMakeAlsoTable As Boolean = False
    Public bMakeGraphicPerPage As Boolean = False
    Public bSkipNoData As Boolean = False
    Public GraphMode As zcell
    Public pPageIndex As Integer = 0

    ''' <summary>
    ''' ReadOnly stops only the array from being replaced; its elements can still be overwritten.
    ''' The first entry matches cAutoMode.
    ''' </summary>
    Public ReadOnly culturesAvailable As String() = {
        "auto",
        "es-ES",
        "en-US",
        "fr-FR",
        "it-IT",
        "de-DE"
    }
    Public Enum GraphPageMode
        full
        nofull
    End Enum

    Public Structure SpecialInfos
        Dim ScanDate As String
        Dim ModuleFirmware As String
        Dim ModuleType As String
        Dim ModuleIMEI As String
        Dim ExtraInfosUFromScan As String
        Dim ExtraInfosFCFromScan As String
        Dim ExtraInfosUFromFile As String
        Dim ExtraInfosFCFromFile As String
    End Structure
    ''' <summary>
    ''' Powers of two, so several states combine in one value; for example connected with data
    ''' available is 2 Or 4 = 6, and all five together make 31, which still fits in the Byte
    ''' SoftwareStatus.
    ''' </summary>
    Public Enum SoftwareMode
        cProjectIsSet = 1
        cModemIsConnect = 2
        cDataAvailable = 4
        cScanInAction = 8
        cIsDataFromScan = 16
    End Enum
    ''' <summary>
    ''' Values begin at 32, above every SoftwareMode flag, so they never overlap one of those bits.
    ''' </summary>
    Public Enum dialogResultEx
        SingleFreq = 32
        SingleOperator = 33
        FullBand = 34
    End Enum
    ''' <summary>
    ''' After Header = 1 and AllGraphicsInSinglePage = 2, each block of six lists the bands in the
    ''' same order as Graph, so a page is Graph value plus a fixed offset: graphic 2 + g,
    ''' table-and-graphic 8 + g, table 14 + g. For example _B900 (3) gives FullPageGraphic900MHz =
    ''' 5, FullPageTableGraphic900MHz = 11 and FullPageTable900MHz = 17; AllTablesInPages is 21.
    ''' </summary>
    Public Enum pages
        Header = 1
        AllGraphicsInSinglePage
        FullPageGraphic700MHz
        FullPageGraphic800MHz
        FullPageGraphic900MHz
        FullPageGraphic1800MHz
        FullPageGraphic2100MHz
        FullPageGraphic2600MHz
        FullPageTableGraphic700MHz
        FullPageTableGraphic800MHz
        FullPageTableGraphic900MHz
        FullPageTableGraphic1800MHz
        FullPageTableGraphic2100MHz
        FullPageTableGraphic2600MHz
        FullPageTable700MHz
        FullPageTable800MHz
        FullPageTable900MHz
        FullPageTable1800MHz
        FullPageTable2100MHz
        FullPageTable2600MHz
        AllTablesInPages
    End Enum
    ''' <summary>
    ''' In a new cfg, each Color field is Color.Empty, each Boolean is False, and each String is
    ''' Nothing until it is set.
    ''' </summary>
    Public Structure cfg
        Dim srPort As String
        Dim telitModule As String
        Dim telitFw As String
        Dim xmlPath As String       'xml path for bands and history services
        Dim opeTestMode As Integer
        ''' <summary>
        ''' Long holds up to about 9.2 × 10^18, enough for the fifteen decimal digits of an IMEI.
        ''' </summary>
        Dim imei As Long
        Dim isfWaitingLoaded As Boolean
        Dim HelpPath As String
        Dim IsModemConnected As Boolean
        Dim pathdata As String
        Dim language As String
        Dim ContextHelp As Boolean
        Dim FrameColor As System.Drawing.Color
        Dim ShowVirtual As Boolean
        Dim AskAutoUpdate As Boolean
        Dim cKeyRegistrationValue As String
        Dim Mrk1Value As Mkr
        Dim Mrk2Value As Mkr
        Dim chkbx_Operator As Boolean
        Dim chkbx_TypeNet As Boolean
        Dim chkbx_RfPower As Boolean
        Dim chkbx_RSRP As Boolean
        Dim chkbx_Quality As Boolean
        Dim chkbx_Frequency As Boolean
        Dim chkbx_Channel As Boolean
        Dim chkbx_LAC As Boolean
        Dim chkbx_CellID As Boolean
        Dim chkbx_mmcmnc As Boolean
        Dim filter_FromDown As Boolean
        Dim isZoomed As Boolean
        Dim MoreStrongerSignal As Double
        Dim Marker1_colour As System.Drawing.Color
        Dim Marker2_colour As System.Drawing.Color
        Dim BkgGraphicsColour As System.Drawing.Color
        Dim DateOfScan As Date
        Dim GraphZoomed As Integer 'value will assume (0=none; 1=first col.first line; 2=first col.second line
        Dim iSetFullService As Long
        Dim iSetFullMode As Byte
        Dim iSetFullServiceScan As Long
        Dim iSetFullModeScan As Byte
        Dim FullScanMode As Boolean
        Dim HowManyBands As Integer
        Dim ActualBandScan As Integer
        Dim BarVertical As Boolean
        ''' <summary>
        ''' Holds a combination of SoftwareMode or BitMode flags; test one with
        ''' (Config.SoftwareStatus And SoftwareMode.cScanInAction) &lt;&gt; 0.
        ''' </summary>
        Dim SoftwareStatus As Byte
        Dim DecimalSeparator As String
        Dim WebLink As String
        Dim ShowDebug As Boolean
        Dim LocalDataPath As String
        Dim ShowFileInfo As Boolean
        Dim OpenedFileName As String
        Dim IsFirstAppStarted As Boolean
        Dim CustomColours As String
        Dim AddShadows As Boolean
        Dim XLabel As String
        Dim YLabel As String
        Dim ScheduleUpdTimer As UInt64
    End Structure
    Public Enum Upd
        cAuto
        cManual
    End Enum
    Enum ErrorCode As Integer
        NoError
        YesError
    End Enum
    Public Structure AncillaryData
        Dim UserName As String
        Dim UserSurname As String
        Dim UserCompany As String
        Dim UserAddress As String
        Dim UserZIP As String
        Dim UserCity As String
        Dim UserPhone As String
        Dim UserEmail As String
        Dim UserWWW As String
        Dim UserLogo As String
        Dim UserMore As String
        Dim ScanDateTime As String
        Dim ModuleType As String
        Dim ModuleFirmware As String
        Dim FinalCustomerStored As String
    End Structure
    Public Structure FinalCustomerData
        Dim FinalCustomerName As String
        Dim FinalCustomerSurname As String
        Dim FinalCustomerCompany As String
        Dim FinalCustomerAddress As String
        Dim FinalCustomerZIP As String
        Dim FinalCustomerCity As String
        Dim FinalCustomerPhone As String
        Dim FinalCustomerEmail As String
        Dim FinalCustomerWWW As String
        Dim FinalCustomerLogo As String
        Dim FinalCustomerMore As String
        Dim ScanDateTime As String
        Dim ModuleType As String
        Dim ModuleFirmware As String
    End Structure

#End Region
#Region "[Variables As NEW]"
    Public dtServices As New DataTable
    Public dsSoftwareParams As New DataSet
    Public dsProject As New DataSet
    ''' <summary>
    ''' Every part of the program shares this one SerialPort instance, so opening, closing and port
    ''' settings made anywhere affect all users.
    ''' </summary>
    Public spModule As New IO.Ports.SerialPort

    Public Structure ptr
        Dim PrinterName As String
        Dim isCollate As Boolean
        Dim Copies As Integer
    End Structure
#End Region
    Public Enum Mode
        ByScan
        ByFile
        Clear
    End Enum
    Public Enum Record
        type
        rxlevel
        mmcmnc
        cellId
        CellStatus
        Coulor
        latitude
        longitude
        ServiceName
        channel
    End Enum
    Public Enum Sequence
        _Null
        _First
        _Ended
    End Enum
    ''' <summary>
    ''' Nine colours at indexes 0 to 8; any larger index throws IndexOutOfRangeException unless it
    ''' is reduced first, for example with Mod arrayColor.Length.
    ''' </summary>
    Public arrayColor() As System.Drawing.Color = {Drawing.Color.Red, Drawing.Color.Blue, Drawing.Color.Green, Drawing.Color.Violet,
                                                  Drawing.Color.DarkOrange, Drawing.Color.DarkMagenta, Drawing.Color.DarkKhaki,
                                                  Drawing.Color.DarkOliveGreen, Drawing.Color.DarkTurquoise}
    ''' <summary>
    ''' Three columns by two rows give six cell positions, the same count as the non-null members of
    ''' Graph.
    ''' </summary>
    Public Enum Column
        zero
        one
        two
    End Enum
    Public Enum row
        zero
        one
    End Enum

    Public Structure legend
        Public name As String
        Public color As System.Drawing.Color
    End Structure

    Public Structure zcell
        Dim isZoom As Boolean
        Dim zoomcell As System.Windows.Forms.TableLayoutPanelCellPosition
    End Structure

    Public Structure sRec
        Dim ServiceName As String
        Dim ServiceMMCMNC As Integer
        Dim ServiceColor As Long
    End Structure
    ''' <summary>
    ''' A class, unlike the structures here, so copies share one object; lList is Nothing until a
    ''' list is assigned to it.
    ''' </summary>
    Public Class ListCom
        Public Property lList As List(Of String)
        Public Property cmStatus As Boolean
    End Class

    Public Structure Mkr
        Dim value As Integer
        Dim enabled As Boolean
    End Structure

End Module

''' <summary>
''' The bits of Config.SoftwareStatus: 1 header set, 2 module connected, 4 has data, 8 scan
''' running, 16 data from a scan (not from a file).
''' </summary>
Public Enum BitMode As Integer
    ''' <summary>
    ''' Each BitN equals 2^(N−1) and matches the SoftwareMode flag of the same position, so either
    ''' enum can test the same bit.
    ''' </summary>
    Bit1 = 1
    Bit2 = 2
    Bit3 = 4
    Bit4 = 8
    Bit5 = 16
End Enum
