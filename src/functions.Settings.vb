' Maps raw scan records to display text, writes the settings held in Config through clRegKey, and
' loads reference tables from XML into shared datasets. TTipCreator uses RetNetwork to name the
' network type from a record's first field, then appends one formatted line for each tooltip
' option that Config enables. LoadServicesDS rebuilds dtServices from the XML files in
' cXmlPathDefault other than local.xml, then overlays rows from local.xml under
' Config.LocalDataPath, matched by id. MakeModuleSettingForSearch reads the modem's test mode over
' spModule and sends a set command only when the reported number differs from Config.opeTestMode.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Management


Partial Public Class functions

    ''' <summary>
    ''' The match is case-insensitive and includes the trailing colon: "earfcn:" gives "LTE", while
    ''' a label without its colon, or any other text, falls through to "Unknow".
    ''' </summary>
    Public Shared Function RetNetwork(ByVal value As String) As String
        Select Case UCase(value)
            Case "UARFCN:"
                Return "UMTS"
            Case "ARFCN:"
                Return "GSM"
            Case "EARFCN:"
                Return "LTE"
            Case Else
                Return "Unknow"
        End Select
    End Function

    ''' <summary>
    ''' value is indexed late-bound by position: index 0 holds the channel label passed to
    ''' RetNetwork, and the other fields come from 8, 1, 10, 9, 3, 11, 2 and 12. Each enabled option
    ''' adds a line ending in vbNewLine, so a non-empty result keeps a trailing newline.
    ''' </summary>
    Public Shared Function TTipCreator(ByVal value As Object) As String
        Dim strTTipString As String = ""
        Dim strTypeNew As String = ""

        strTypeNew = RetNetwork(value(0).ToString)
        If Config.chkbx_Operator = True Then
            strTTipString = strTTipString & String.Format(rsstrings.GetString("ttInfo_Operator"), value(8).ToString) & vbNewLine
        End If
        If Config.chkbx_TypeNet = True Then
            strTTipString = strTTipString & String.Format(rsstrings.GetString("ttInfo_Type"), strTypeNew) & vbNewLine
        End If
        If Config.chkbx_RfPower = True Then
            strTTipString = strTTipString & String.Format(rsstrings.GetString("ttInfo_Level"), value(1).ToString) & vbNewLine
        End If

        If Config.chkbx_Frequency = True Then
            strTTipString = strTTipString & String.Format(rsstrings.GetString("ttInfo_Frequency"), value(10).ToString) & vbNewLine
        End If
        If Config.chkbx_Channel = True Then
            strTTipString = strTTipString & String.Format(rsstrings.GetString("ttInfo_Channel"), value(9).ToString) & vbNewLine
        End If
        If Config.chkbx_CellID = True Then
            strTTipString = strTTipString & String.Format(rsstrings.GetString("ttInfo_CellID"), value(3).ToString) & vbNewLine
        End If
        If Config.chkbx_LAC = True Then
            strTTipString = strTTipString & String.Format(rsstrings.GetString("ttInfo_LAC"), value(11).ToString) & vbNewLine
        End If
        If Config.chkbx_mmcmnc = True Then
            strTTipString = strTTipString & String.Format(rsstrings.GetString("ttInfo_MmcMnc"), value(2).ToString) & vbNewLine
        End If
        If Config.chkbx_RSRP = True Then
            strTTipString = strTTipString & String.Format(rsstrings.GetString("ttInfo_RSPQ"), value(12).ToString) & vbNewLine
        End If
        ' With every option off the string stays empty, so a resource text is returned instead of
        ' an empty tooltip.
        If strTTipString = "" Then strTTipString = rsstrings.GetString("ttInfo_SetConfig")
        Return strTTipString
    End Function

    ''' <summary>
    ''' Each Config value is written under a fixed registry value name. Colours go through ToArgb
    ''' and are stored as integers, so whatever reads them back gets numbers, not Color values.
    ''' </summary>
    Public Shared Sub UpdateRegisty()
        clRegKey.UpdateKey("Key", Config.cKeyRegistrationValue)
        clRegKey.UpdateKey("Data Path", Config.pathdata)
        clRegKey.UpdateKey("Language", Config.language)
        clRegKey.UpdateKey("Context Help", Config.ContextHelp)
        clRegKey.UpdateKey("Frame color", Config.FrameColor.ToArgb)
        clRegKey.UpdateKey("Show virtual", Config.ShowVirtual)
        clRegKey.UpdateKey("Auto Check Update", Config.AskAutoUpdate)
        clRegKey.UpdateKey("Set Debug mode", Config.ShowDebug)
        clRegKey.UpdateKey("Show file info", Config.ShowFileInfo)
        clRegKey.UpdateKey("TTP Operator", Config.chkbx_Operator)
        clRegKey.UpdateKey("TTP_Network", Config.chkbx_TypeNet)
        clRegKey.UpdateKey("TTP_RfPower", Config.chkbx_RfPower)
        clRegKey.UpdateKey("TTP_RSRP", Config.chkbx_RSRP)
        clRegKey.UpdateKey("TTP_Quality", Config.chkbx_Quality)
        clRegKey.UpdateKey("TTP_Frequency", Config.chkbx_Frequency)
        clRegKey.UpdateKey("TTP_Channel", Config.chkbx_Channel)
        clRegKey.UpdateKey("TTP_LAC", Config.chkbx_LAC)
        clRegKey.UpdateKey("TTP_CellID", Config.chkbx_CellID)
        clRegKey.UpdateKey("TTP_MMC+MNC", Config.chkbx_mmcmnc)
        clRegKey.UpdateKey("Filter graph from down to up", Config.filter_FromDown)
        clRegKey.UpdateKey("Background graphics colour", Config.BkgGraphicsColour.ToArgb)
        clRegKey.UpdateKey("Marker 1 colour", Config.Marker1_colour.ToArgb)
        clRegKey.UpdateKey("Marker 2 colour", Config.Marker2_colour.ToArgb)
        clRegKey.UpdateKey("Full scan mode", Config.FullScanMode)
        clRegKey.UpdateKey("Vertical mode", Config.BarVertical)
        clRegKey.UpdateKey("WebLink", Config.WebLink)
        clRegKey.UpdateKey("Custom colours", Config.CustomColours)
    End Sub

    Public Shared Sub LoadGraphicsRange()
        Dim dtstemp As New DataSet()
        ' Only the "graph" table of graphics.xml in the application folder is merged into
        ' dsSoftwareParams; a missing file makes ReadXml throw, and nothing here catches it.
        dtstemp.ReadXml(My.Application.Info.DirectoryPath & "\graphics.xml")
        dsSoftwareParams.Merge(dtstemp.Tables("graph"))
    End Sub

    Public Shared Sub LoadBands()
        Dim dtstemp As New DataSet()
        ' Same pattern as LoadGraphicsRange, taking the "band" table from bands.xml.
        dtstemp.ReadXml(My.Application.Info.DirectoryPath & "\bands.xml")
        dsSoftwareParams.Merge(dtstemp.Tables("band"))
    End Sub

    Public Shared Sub LoadServicesDS()
        Try
            Dim dtstemp As DataSet

            dtServices.Clear()
            ' Imposta un array contenente le colonne che costituiscono la chiave primaria 
            ' della tabella reale. 
            Dim pk(0) As DataColumn
            pk(0) = dtServices.Columns("id")
            ' With id as primary key, Merge updates a row whose id is already present instead of
            ' adding a second copy, so a later file can overwrite an earlier file's entry.
            dtServices.PrimaryKey = pk
            Dim di As New IO.DirectoryInfo(cXmlPathDefault)
            Dim aryFi As IO.FileInfo() = di.GetFiles()
            Dim fi As IO.FileInfo

            dtstemp = New DataSet()
            For Each fi In aryFi
                If fi.Name <> "local.xml" Then
                    ' The dataset is reused across files; clearing it drops the previous file's
                    ' rows before the next read.
                    dtstemp.Clear()
                    dtstemp.ReadXml(fi.FullName)
                    dtServices.Merge(dtstemp.Tables("iddata"))
                End If
            Next

            If File.Exists(Config.LocalDataPath & "\local.xml") Then
                Dim dts As New DataSet()
                dts.Clear()
                dts.ReadXml(Config.LocalDataPath & "\local.xml")
                For Each drn In dts.Tables(0).Rows
                    ' The id goes into a filter expression with each single quote doubled, so an
                    ' id a'b becomes 'a''b' and the quote cannot end the literal early.
                    Dim dr As DataRow = dtServices.Select(String.Format("id='{0}'", Convert.ToString(drn("id")).Replace("'", "''"))).FirstOrDefault
                    If dr Is Nothing Then
                        ' An id not yet in dtServices is added as a copy of the local row.
                        dtServices.ImportRow(drn)
                    Else
                        Dim cnt As Integer = dr.ItemArray.Count
                        ' An existing row is overwritten position by position for as many columns
                        ' as dtServices has, reading the same index from the local row.
                        For n As Integer = 0 To cnt - 1
                            dr(n) = drn.item(n)
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any failure is shown with its full exception text; because dtServices was cleared
            ' first, it may be left partly loaded.
            MsgBox(ex.ToString)
        End Try
    End Sub

    Public Shared Sub MakeModuleSettingForSearch()
        ' SafetyModemAccess runs before the IsOpen check; if the port is closed afterwards,
        ' nothing is sent.
        SafetyModemAccess()
        If spModule.IsOpen Then
            Dim ret As String
            Dim Response As New List(Of String)
            ' Each ReadLine waits up to 5 seconds; a timeout raises an exception that this method
            ' does not catch.
            spModule.ReadTimeout = 5000
            ' The rest of a stopped survey may still arrive after the worker's discard: dropped
            ' here, or the reads below would end on its OK.
            spModule.DiscardInBuffer()
            spModule.WriteLine("AT#TESTMODE?" & vbCr)
            WriteLog(5, "AT#TESTMODE?" & vbNewLine)
            ' Lines are collected with CR and LF stripped until one is exactly "OK"; echoed and
            ' blank lines are kept in Response too.
            Do
                ret = spModule.ReadLine
                Response.Add(ret.Replace(Chr(13), "").Replace(Chr(10), ""))
                WriteLog(5, Response.Last & vbNewLine)
            Loop Until Response.Last = "OK"

            For n As Integer = 0 To Response.Count - 1
                If Response(n).Contains("TESTMODE") Then
                    ' The TESTMODE line is split on spaces and its first numeric token is taken;
                    ' for a line like "#TESTMODE: 1" that is 1, compared with Config.opeTestMode
                    ' as a Double.
                    Dim sya() As String = Response(n).Split(" ")
                    Dim q = sya.Where(Function(f) IsNumeric(f))
                    Dim z = q.FirstOrDefault()
                    If z IsNot Nothing AndAlso Config.opeTestMode <> CDbl(z) Then

                        Response.Clear()
                        spModule.ReadTimeout = 1000
                        ' The set command uses the fixed argument "OM" and a shorter 1-second read
                        ' timeout.
                        spModule.WriteLine(String.Format("AT#TESTMODE=""{0}"" ", "OM") & vbCr)
                        WriteLog(5, String.Format("AT#TESTMODE=""{0}"" ", "OM") & vbNewLine)
                        Do
                            ret = spModule.ReadLine
                            Response.Add(ret.Replace(Chr(13), "").Replace(Chr(10), ""))
                            WriteLog(5, Response.Last & vbNewLine)
                        Loop Until Response.Last = "OK"
                        ' Leaving after the first mismatch means at most one set command is sent
                        ' per call.
                        Exit Sub
                    End If
                End If
            Next
        End If
    End Sub

End Class
