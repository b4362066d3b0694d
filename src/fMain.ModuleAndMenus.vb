' Manages the serial link to a cellular module, plus the main form's menus, start-up and exit.
' Device-change messages and form load enable the tCheckTelit timer. Its tick asks WMI whether a
' matching modem is present. If one is, it calls ConnectTelitModule, whose
' ConnectTelitModuleAction (handed to the fWaiting dialog) runs TelitScanner to find the port that
' answers "AT" with "OK", then SetTelitModule to read IMEI, model and firmware into Config. If
' none is, it clears those Config fields. Every routine opens and closes the shared spModule port
' itself, and Config.SoftwareStatus bits drive UpdateCommands.
Imports System.IO.Ports
Imports System.Runtime.Remoting
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.Threading
Imports declarations.rsstrings
Imports functions
Imports System.Management


Partial Public Class fMain
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Probes each serial port in turn and returns the name of the first one that answers "AT" with
    ''' a line equal to "OK", or "none" if no port does.
    ''' </summary>
    Public Function TelitScanner() As String

        Dim TelitPort As String = rsstrings.GetString("cNoTelitModule")
        Dim tmpResponse As New List(Of String)
        Dim tmpData As String



        ' The port must be closed before its settings and name can be changed below.
        If spModule.IsOpen Then spModule.Close()

        ' Blocks the calling thread for 3 s before probing starts.
        Threading.Thread.Sleep(3000)

        ' Port names are copied into a list first, so the loop works on a fixed snapshot.
        Dim PortList As New List(Of String)

        'Look up installed Comport
        For Each strPort As String In My.Computer.Ports.SerialPortNames
            PortList.Add(strPort)
        Next

        For Each strPort As String In PortList

            Try
                spModule.PortName = strPort
                ' Probe settings: 38400 baud, 8N1, no handshake, with RTS and DTR off;
                ' SettingVirtualComPort later uses RTS/CTS handshaking and 200 ms timeouts
                ' instead.
                spModule.BaudRate = 38400
                spModule.RtsEnable = False
                spModule.DtrEnable = False
                spModule.DataBits = 8
                spModule.StopBits = StopBits.One
                spModule.Parity = Parity.None
                spModule.Handshake = Handshake.None
                spModule.Open()
                spModule.ReadTimeout = 1000
                spModule.WriteTimeout = 1000


                ' WriteLine appends the port's NewLine, so this sends CR LF plus NewLine before
                ' the AT command.
                spModule.WriteLine(vbCrLf)

                tmpResponse.Clear()

                spModule.WriteLine("AT" & vbCr)
                ' This loop has no exit condition. It gathers non-empty lines until ReadLine
                ' passes the 1000 ms ReadTimeout and throws, and the Catch then closes the port.
                ' Reaching the timeout is the normal way the probe ends.
                Do

                    tmpData = spModule.ReadLine
                    tmpData = Replace(tmpData, vbCr, "")
                    tmpData = Replace(tmpData, vbLf, "")

                    If tmpData <> "" Then tmpResponse.Add(tmpData)


                Loop

            Catch ex As Exception
                If spModule.IsOpen Then spModule.Close()
                Exit Try
            End Try

            If tmpResponse.Count > 0 Then
                ' List.Contains compares whole strings, so only a line that is exactly "OK" after
                ' CR/LF stripping counts.
                If tmpResponse.Contains("OK") Then
                    If spModule.IsOpen Then spModule.Close()
                    Return strPort
                End If

            End If

        Next

        If spModule.IsOpen Then spModule.Close()
        Return "none"
    End Function
    ''' <summary>
    ''' Copies the module name, firmware and IMEI from Config into the status strip. A firmware
    ''' update check runs only when telitFw is not Nothing.
    ''' </summary>
    Public Sub updateModuleInfo()

        Dim autoUpd As New BriribexAutoUpdate

        'Update Information
        tssModule.Text = String.Format("{0} :  {1}", rsstrings.GetString("cModuleConnect"), Config.telitModule)
        tssFW.Text = String.Format("FW:{0}", Config.telitFw)
        tssIMEI.Text = String.Format("IMEI:{0}", Config.imei)
        tssIconConnected.Image = My.Resources.comm_standby

        'Ask Update
        If Config.telitFw IsNot Nothing Then autoUpd.CheckFirmwareUpdate(Config.telitFw)

    End Sub


    ''' <summary>
    ''' Hands ConnectTelitModuleAction to a modal fWaiting dialog; Using disposes the dialog once it
    ''' closes.
    ''' </summary>
    Public Sub ConnectTelitModule()

        Using frm As New fWaiting(AddressOf ConnectTelitModuleAction)
            frm.ShowDialog(Me)
        End Using

    End Sub
    Public Sub ConnectTelitModuleAction()


        ' TelitScanner returns "none", not an empty string, when no port answers.
        Config.srPort = TelitScanner()
        SetTelitModule()

    End Sub

    ''' <summary>
    ''' Sets Config.IsModemConnected to True if any WMI Win32_POTSModem entry has Status "OK" and a
    ''' Description containing the vendor string. The flag is reset to False first, so no match
    ''' leaves it False.
    ''' </summary>
    Public Sub EvaluateTelitModem()

        Config.IsModemConnected = False
        Using searcher As New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_POTSModem"), modems As ManagementObjectCollection = searcher.Get()
            For Each queryObj As ManagementObject In modems

                Dim DeviceName = queryObj("Description")

                If queryObj("Status") = "OK" AndAlso DeviceName.ToString.Contains("Telit") Then

                    Config.IsModemConnected = True

                End If

            Next
        End Using

    End Sub

    ''' <summary>
    ''' Resets only the status strip; the Config device fields are cleared by tCheckTelit_Tick.
    ''' </summary>
    Public Sub disconnectTelitModule()

        tssModule.Text = rsstrings.GetString("cNoModuleConnections")
        tssFW.Text = ""
        tssIMEI.Text = ""
        tssIconConnected.Image = My.Resources.comm_disconnected

    End Sub
    ''' <summary>
    ''' Builds the registry Enum key for a device interface path and copies its FriendlyName, or
    ''' DeviceDesc when FriendlyName is empty, into name. Returns False when the path has fewer than
    ''' three '#' separators, the key is missing or both values are empty.
    ''' </summary>
    Public Function GetDeviceName(ByVal symlink As String, ByVal name As System.Text.StringBuilder, ByVal cname As Integer) As Boolean
        If (symlink Is Nothing) Then Return False
        If (name Is Nothing) Then Return False
        If (symlink.Length < 10) Then Return False

        ' Substring(3) keeps the backslash that follows "\\?", and that backslash becomes the
        ' separator after "Enum" in keyName.
        Dim path As String = symlink.Substring(3) ' remove '\\?'

        ' #Vid_04ea&Pid_0011#0001#
        Dim sidx As Integer = symlink.IndexOf("#"c)
        If (sidx = -1) Then Return False

        ' USB#Vid_04ea&Pid_0011#0001#{a5dcbf10-6530-11d2-901f-00c04fb951ed}
        Dim eidx As Integer = symlink.IndexOf("#"c, sidx + 1)
        If (eidx = -1) Then Return False

        ' C:\WINDOWS\system32>reg query HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\enum\USB\Vid_04ea&Pid_0011\0001
        'HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\enum\USB\Vid_04ea&Pid_0011\0001
        '    FriendlyName    REG_SZ    Silicon Labs CP210x USB to UART Bridge(COM9)

        Dim devIdIdx As Integer = sidx - 3, _
         numstart As Integer = sidx + 1, _
         numlength As Integer = eidx - numstart

        Dim sufidx As Integer = symlink.IndexOf("#"c, eidx + 1)
        If (sufidx = -1) Then Return False

        Dim suflength As Integer = sufidx - (eidx + 1)

        ' Worked example for "\\?\USB#Vid_04ea&Pid_0011#0001#{...}": sidx=7 and devIdIdx=4, so
        ' path.Substring(0,4)="\USB". The middle parts are "Vid_04ea&Pid_0011" and "0001", giving
        ' SYSTEM\CurrentControlSet\Enum\USB\Vid_04ea&Pid_0011\0001.
        Dim keyName As String = "SYSTEM\CurrentControlSet\Enum" + path.Substring(0, devIdIdx) + "\" + symlink.Substring(sidx + 1, numlength) + "\" + symlink.Substring(eidx + 1, suflength)
        Dim regKey As RegistryKey = Nothing
        Try
            regKey = Registry.LocalMachine.OpenSubKey(keyName)

            If (regKey Is Nothing) Then Return False

            Dim ret As String = ""

            ret = CStr(regKey.GetValue("FriendlyName"))
            If (String.IsNullOrEmpty(ret)) Then
                ret = CStr(regKey.GetValue("DeviceDesc"))
            End If

            If String.IsNullOrEmpty(ret) Then Return False

            name.Clear()
            name.Append(ret)

            Return True
        Finally
            ' Finally also runs on the early Return False paths inside Try, so an opened key is
            ' always closed.
            If (regKey IsNot Nothing) Then regKey.Close()

        End Try

    End Function
    ''' <summary>
    ''' Reacts to port arrival or removal only by enabling tCheckTelit; the module check itself
    ''' happens in the timer's Tick. Other device types and messages pass straight through.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)

        If (m.Msg = WM_DEVICECHANGE) Then

            Select Case (m.WParam.ToInt32())
                Case WM_DEVICECHANGE_WPPARAMS.DBT_DEVICEREMOVECOMPLETE
                    ' LParam may be zero for some notifications, and only a non-zero pointer is
                    ' marshalled into a DEV_BROADCAST_HDR.
                    If (m.LParam <> IntPtr.Zero) Then
                        Dim hdr As DEV_BROADCAST_HDR = DirectCast(Marshal.PtrToStructure(m.LParam, GetType(DEV_BROADCAST_HDR)), DEV_BROADCAST_HDR)

                        If (hdr.dbch_devicetype = DBT_DEVTYP_PORT) Then

                            tCheckTelit.Enabled = True

                        End If
                    End If


                Case WM_DEVICECHANGE_WPPARAMS.DBT_DEVICEARRIVAL
                    If (m.LParam <> IntPtr.Zero) Then
                        Dim hdr As DEV_BROADCAST_HDR = DirectCast(Marshal.PtrToStructure(m.LParam, GetType(DEV_BROADCAST_HDR)), DEV_BROADCAST_HDR)
                        If (hdr.dbch_devicetype = DBT_DEVTYP_PORT) Then

                            tCheckTelit.Enabled = True

                        End If

                    End If
            End Select
        End If

        ' Called on every path, so default window processing still runs for all messages.
        MyBase.WndProc(m)
    End Sub


    ''' <summary>
    ''' Closes spModule, then reopens it on port unless port is "none". Any exception is shown in a
    ''' message box rather than thrown.
    ''' </summary>
    Public Sub OpenVirtualComPort(ByVal port As String)

        Try

            If spModule.IsOpen = True Then spModule.Close()

            If port Is "none" Then Exit Sub
            spModule.PortName = port
            spModule.Open()

        Catch ex As Exception

            MsgBox("Error :  " + ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Only sets properties and always returns True. SerialPort refuses a PortName change while
    ''' open, so the port must already be closed; TelitScanner closes it on every path before
    ''' SetTelitModule calls this.
    ''' </summary>
    Public Function SettingVirtualComPort(ByVal port As String) As Boolean


        spModule.PortName = port
        spModule.BaudRate = 38400
        spModule.RtsEnable = True
        spModule.DtrEnable = True
        spModule.DataBits = 8
        spModule.StopBits = StopBits.One
        spModule.Parity = Parity.None
        spModule.Handshake = Handshake.RequestToSend
        spModule.ReadTimeout = 200
        spModule.WriteTimeout = 200

        Return True

    End Function

    ''' <summary>
    ''' An empty srPort ends the application through End. Otherwise it opens the port, reads the
    ''' test mode, and either switches the module to "OM" and returns, or reads IMEI, model and
    ''' firmware and sends setup commands. The Finally always closes the port.
    ''' </summary>
    Public Sub SetTelitModule()


        If Config.srPort = "" Then
            MsgBox(rsstrings.GetString("cNoTelitModule"))
            End
        Else
            SettingVirtualComPort(Config.srPort)
            OpenVirtualComPort(Config.srPort)
        End If


        Try
            If spModule.IsOpen Then

                Dim ATResponse As New List(Of String)
                Dim ATString As String = ""

                ' 5000 ms allows for the slower first reply; the later commands mostly use 1000 or
                ' 5000 ms.
                spModule.ReadTimeout = 5000


                '-------------------------------------------------
                spModule.WriteLine("AT#TESTMODE?" & vbCr)
                WriteLog(5, "AT#TESTMODE?" & vbCrLf)
                ' Only a line equal to "OK" ends this loop; any other final reply leaves ReadLine
                ' waiting out ReadTimeout, and the exception leaves this method through the
                ' Finally below, which closes the port.
                Do

                    ATString = spModule.ReadLine
                    ATResponse.Add(ATString.Replace(vbCr, "").Replace(vbLf, ""))
                    WriteLog(5, ATResponse.Last & vbCrLf)

                Loop Until ATResponse.Last = "OK"
                '-------------------------------------------------
                For i As Integer = 0 To ATResponse.Count - 1

                    ' Example: a line "X TESTMODE: 3" splits on spaces into "X", "TESTMODE:" and
                    ' "3", and FirstOrDefault picks the first numeric token, "3". A line with no
                    ' numeric token yields Nothing and is skipped.
                    If ATResponse(i).Contains("TESTMODE") Then

                        Dim valRead As String = (ATResponse(i).Split(" ").FirstOrDefault(Function(f) IsNumeric(f)))

                        If valRead IsNot Nothing Then

                            If Config.opeTestMode <> valRead Then

                                ATResponse.Clear()
                                spModule.ReadTimeout = 1000
                                ' Sends AT#TESTMODE="OM" followed by a space and CR.
                                spModule.WriteLine(String.Format("AT#TESTMODE=""{0}"" ", "OM") & vbCr)
                                WriteLog(5, String.Format("AT#TESTMODE=""{0}"" ", "OM") & vbCrLf)
                                Do

                                    ATString = spModule.ReadLine
                                    ATResponse.Add(ATString.Replace(vbCr, "").Replace(vbLf, ""))
                                    WriteLog(5, ATResponse.Last & vbCrLf)

                                Loop Until ATResponse.Last = "OK"
                                ' Returns straight after the mode change, so on this path no IMEI,
                                ' model or firmware is read; Finally closes the port.
                                Exit Sub

                            End If

                        End If

                    End If
                Next
                '-------------------------------------------------

                If Config.opeTestMode = cModule_OperativeMode Then

                    ATResponse.Clear()
                    spModule.ReadTimeout = 1000
                    spModule.WriteLine("AT+CGSN" & vbCr)
                    WriteLog(5, "AT+CGSN" & vbCrLf)
                    Do

                        ATString = spModule.ReadLine
                        ATResponse.Add(ATString.Replace(vbCr, "").Replace(vbLf, ""))
                        WriteLog(5, ATResponse.Last & vbCrLf)

                    Loop Until ATResponse.Last = "OK"

                    ' Unlike TelitScanner, these loops keep empty lines. The value is taken from
                    ' index 2 of the collected lines, so the reply must put it there; a shorter
                    ' reply throws IndexOutOfRange and leaves through Finally.
                    Config.imei = CLng(ATResponse(2).Split(" ").FirstOrDefault(Function(f) IsNumeric(f)))


                    ATResponse.Clear()
                    spModule.ReadTimeout = 1000
                    spModule.WriteLine("AT+CGMM" & vbCr)
                    WriteLog(5, "AT+CGMM" & vbCrLf)
                    Do

                        ATString = spModule.ReadLine
                        ATResponse.Add(ATString.Replace(vbCr, "").Replace(vbLf, ""))
                        WriteLog(5, ATResponse.Last & vbCrLf)

                    Loop Until ATResponse.Last = "OK"

                    Config.telitModule = ATResponse(2)

                    ATResponse.Clear()
                    ' No ReadTimeout is set before this command, so the 1000 ms from the AT+CGMM
                    ' step still applies.
                    spModule.WriteLine("AT#SWPKGV" & vbCr)
                    WriteLog(5, "AT#SWPKGV" & vbCrLf)
                    Do

                        ATString = spModule.ReadLine
                        ATResponse.Add(ATString.Replace(vbCr, "").Replace(vbLf, ""))
                        WriteLog(5, ATResponse.Last & vbCrLf)

                    Loop Until ATResponse.Last = "OK"
                    Config.telitFw = ATResponse(2)


                    ATResponse.Clear()

                    spModule.ReadTimeout = 5000
                    ' The four commands below only need to end with "OK"; their reply text is
                    ' logged but not parsed.
                    spModule.WriteLine("AT#GPIO=1,0,2" & vbCr)
                    WriteLog(5, "AT#GPIO=1,0,2" & vbCrLf)
                    Do

                        ATString = spModule.ReadLine
                        ATResponse.Add(ATString.Replace(vbCr, "").Replace(vbLf, ""))
                        WriteLog(5, ATResponse.Last & vbCrLf)

                    Loop Until ATResponse.Last = "OK"

                    ATResponse.Clear()

                    spModule.ReadTimeout = 5000
                    spModule.WriteLine("AT#SLED=2" & vbCr)
                    WriteLog(5, "AT#SLED=2" & vbCrLf)
                    Do

                        ATString = spModule.ReadLine
                        ATResponse.Add(ATString.Replace(vbCr, "").Replace(vbLf, ""))
                        WriteLog(5, ATResponse.Last & vbCrLf)

                    Loop Until ATResponse.Last = "OK"


                    ATResponse.Clear()

                    spModule.ReadTimeout = 5000
                    spModule.WriteLine("AT+WS46=25" & vbCr)
                    WriteLog(5, "AT+WS46=25" & vbCrLf)
                    Do

                        ATString = spModule.ReadLine
                        ATResponse.Add(ATString.Replace(vbCr, "").Replace(vbLf, ""))
                        WriteLog(5, ATResponse.Last & vbCrLf)

                    Loop Until ATResponse.Last = "OK"

                    ATResponse.Clear()

                    spModule.ReadTimeout = 5000
                    spModule.WriteLine("AT+CFUN=1" & vbCr)
                    WriteLog(5, "AT+CFUN=1" & vbCrLf)
                    Do

                        ATString = spModule.ReadLine
                        ATResponse.Add(ATString.Replace(vbCr, "").Replace(vbLf, ""))
                        WriteLog(5, ATResponse.Last & vbCrLf)

                    Loop Until ATResponse.Last = "OK"

                End If

            End If
        Finally
            If spModule.IsOpen Then spModule.Close()
        End Try

    End Sub


    Private Sub miAboutBox_Click(sender As Object, e As EventArgs) Handles miAboutBox.Click
        fAboutBox.ShowDialog()
    End Sub

    ''' <summary>
    ''' Walks the menu tree depth-first and sets each child item's text from the resource entry
    ''' named after it; the item passed in keeps its own text.
    ''' </summary>
    Private Sub MenuLoop(mi As MenuItem)

        Dim sm As MenuItem
        For Each sm In mi.MenuItems
            MenuLoop(sm)
            sm.Text = rsstrings.GetString(sm.Name)
        Next


    End Sub


    Private Sub fMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Enabling the timer makes its first Tick run the modem check without waiting for a
        ' device-change message.
        tCheckTelit.Enabled = True

        miAbout.Text = rsstrings.GetString(miAbout.Name)
        miAboutBox.Text = rsstrings.GetString(miAboutBox.Name)
        miConfigure.Text = rsstrings.GetString(miConfigure.Name)
        miExit.Text = rsstrings.GetString(miExit.Name)
        miFile.Text = rsstrings.GetString(miFile.Name)
        miFileOpen.Text = rsstrings.GetString(miFileOpen.Name)
        miFileSave.Text = rsstrings.GetString(miFileSave.Name)
        miHelp.Text = rsstrings.GetString(miHelp.Name)
        miFactorySetup.Text = rsstrings.GetString(miFactorySetup.Name)
        miExportData.Text = rsstrings.GetString(miExportData.Name)
        miOptions.Text = rsstrings.GetString(miOptions.Name)
        miPrint.Text = rsstrings.GetString(miPrint.Name)
        miScan.Text = rsstrings.GetString(miScan.Name)
        miAskForUpdate.Text = rsstrings.GetString(miAskForUpdate.Name)
        miExternalWeb.Text = rsstrings.GetString(miExternalWeb.Name)
        miChangeHeader.Text = rsstrings.GetString(miChangeHeader.Name)


        grpParam.Text = rsstrings.GetString(grpParam.Name)
        grpMarkers.Text = rsstrings.GetString(grpMarkers.Name)
        chkMK1.Text = rsstrings.GetString("clblMarker1")
        chkMK2.Text = rsstrings.GetString("clblMarker2")


        tssExchangeData.ToolTipText = rsstrings.GetString("cTssScan")
        tssPrint.ToolTipText = rsstrings.GetString("cTssPrint")
        tssSaveAs.ToolTipText = rsstrings.GetString("cTssFileSave")
        tssFileOpen.ToolTipText = rsstrings.GetString("cTssFileOpen")
        tssMakeExcel.ToolTipText = rsstrings.GetString("cTssMakeExcel")
        tssZoomRestore.ToolTipText = rsstrings.GetString("cTssZoomRestore")
        tssZoomPrevious.ToolTipText = rsstrings.GetString("cTssZoomPrevious")
        tssZoomNext.ToolTipText = rsstrings.GetString("cTssZoomNext")
        tssAskHelp.ToolTipText = rsstrings.GetString("cTssAskHelp")
        tssStopScan.ToolTipText = rsstrings.GetString("cTssStopScan")
        tssExternalWeb.ToolTipText = rsstrings.GetString("cTssWeb")
        tssMakePDF.ToolTipText = rsstrings.GetString("cTssWPDF")
        tssChangeHeader.ToolTipText = rsstrings.GetString("cTssChangeHeader")

        ClearAllGraphs()
        InitializeAllGraph()


        'Check AutoUpdate
        If Config.AskAutoUpdate Then

            ' The update check runs only when auto-update is on and the current epoch time is past
            ' Config.ScheduleUpdTimer.
            If EpochNow() > Config.ScheduleUpdTimer Then

                CheckUpdates(0)

            End If
        End If

        ' Both markers start at -70 on every load, whatever was stored before; only marker 1's
        ' numeric control is set from it.
        Config.Mrk1Value.value = -70
        Config.Mrk2Value.value = -70

        numUpDownMK1.Value = Config.Mrk1Value.value

        'Clear Bit1
        Config.SoftwareStatus = SetBitOff(Config.SoftwareStatus, BitMode.Bit1)

        tlpMainGraph.BringToFront()
        tlpMainGraph.Dock = DockStyle.Fill

        tlpGZomm.Dock = DockStyle.Fill
        tlpMainGraph.BringToFront()
        tlpMain.Dock = DockStyle.Fill
        SplitArea.isClosePanel2 = True

        ' Applies the status bits to the commands after Bit1 is cleared; HandleCreated has already
        ' reset the status to 0.
        UpdateCommands(Config.SoftwareStatus)

        Dim args As String() = System.Environment.GetCommandLineArgs()

        Try


            ' args(0) is the executable path; with no argument args(1) throws and the empty Catch
            ' ignores it.
            If args(1) <> "" Then OpenFileData(args(1))

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Raised before Load in WinForms. It resets all status bits, then connects right away if a
    ''' port description contains the vendor string; otherwise the status strip shows no module.
    ''' </summary>
    Private Sub fMain_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated

        Config.SoftwareStatus = 0

        Dim ports As List(Of SurroundingClass.PortInfo) = SurroundingClass.FindComPorts

        For Each port As SurroundingClass.PortInfo In ports
            If port.Description.Contains("Telit") Then
                ConnectTelitModule()
                Exit Sub
            End If
        Next

        disconnectTelitModule()


    End Sub

    Public Sub OpenHelpDoc()

        Dim strFileName As String = Config.HelpPath

        Try

            OpenWithShell(strFileName)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the program may exit. The save prompt appears only while Bit2 is set,
    ''' which tCheckTelit_Tick keeps equal to the modem being connected. Yes saves first, and a
    ''' cancelled save returns False; Cancel returns False; any other answer clears graphs without
    ''' saving and returns True.
    ''' </summary>
    Public Function MakeTerminate() As Boolean

        Dim MyDialog As New fAskSaveScan
        Dim DialogResult As DialogResult = DialogResult.Cancel

        If (Config.SoftwareStatus And BitMode.Bit2) = BitMode.Bit2 Then

            MyDialog.IsExit = True
            DialogResult = MyDialog.ShowDialog()


            If DialogResult = DialogResult.Yes Then

                If AsktoSave() = False Then

                    Return False

                End If

                ' Zoom is restored before the graphs are cleared, and the strongest-signal tracker
                ' is reset to cMinimumSignal.
                If Config.GraphZoomed <> 0 Then RestoreFullGraphics(True)
                ClearAllGraphs()
                Config.MoreStrongerSignal = cMinimumSignal
                Return True

            ElseIf DialogResult = DialogResult.Cancel Then

                Return False

            Else

                If Config.GraphZoomed <> 0 Then RestoreFullGraphics(True)
                ClearAllGraphs()
                Config.MoreStrongerSignal = cMinimumSignal


                Return True

            End If

        Else

            Return True

        End If


    End Function

    Private Sub miExit_Click(sender As Object, e As EventArgs) Handles miExit.Click

        ' End stops the process at once, without the normal form-closing events.
        If MakeTerminate() Then End

    End Sub

    Private Sub tssExit_Click(sender As Object, e As EventArgs)

        If MakeTerminate() Then End

    End Sub

    Private Sub miHelp_Click(sender As Object, e As EventArgs) Handles miHelp.Click

        OpenHelpDoc()

    End Sub

    Private Sub tssAskHelp_Click(sender As Object, e As EventArgs) Handles tssAskHelp.Click

        OpenHelpDoc()

    End Sub

    Private Sub fMain_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.Escape

                If GraphMode.isZoom Then

                    GraphMode.isZoom = False
                    RestoreFullGraphics(True)

                End If

        End Select

    End Sub

    ''' <summary>
    ''' After OK, settings are written by UpdateRegisty and the application restarts so that they
    ''' take effect.
    ''' </summary>
    Private Sub miOptions_Click(sender As Object, e As EventArgs) Handles miOptions.Click

        fConfig.ShowDialog()

        If fConfig.DialogResult = DialogResult.OK Then

            UpdateRegisty()
            MsgBox(rsstrings.GetString("cRestartApplication"), MsgBoxStyle.OkOnly, rsstrings.GetString("cUserMessage"))
            Application.Restart()

        End If

    End Sub

    ''' <summary>
    ''' True enables open, Excel and PDF, disables save, and leaves tssExchangeData and tssStopScan
    ''' unchanged. False disables every listed button except open.
    ''' </summary>
    Sub updateToolStrip(ByVal mode As Boolean)

        If mode = True Then

            tssFileOpen.Enabled = True
            tssSaveAs.Enabled = False
            tssMakeExcel.Enabled = True
            tssMakePDF.Enabled = True

        Else

            tssExchangeData.Enabled = False
            tssFileOpen.Enabled = True
            tssSaveAs.Enabled = False
            tssMakeExcel.Enabled = False
            tssStopScan.Enabled = False
            tssMakePDF.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' The timer turns itself off first, so each Tick runs once until WndProc or Load enables it
    ''' again.
    ''' </summary>
    Private Sub tCheckTelit_Tick(sender As Object, e As EventArgs) Handles tCheckTelit.Tick

        tCheckTelit.Enabled = False

        EvaluateTelitModem()

        If Config.IsModemConnected Then

            ' ConnectTelitModule must finish before updateModuleInfo, because the status strip is
            ' filled from the Config values it reads.
            ConnectTelitModule()
            updateModuleInfo()

        Else


            ' A busy background worker is asked to cancel when the modem disappears; CancelAsync
            ' only requests it.
            If bkgWorker.IsBusy Then

                bkgWorker.CancelAsync()

            End If

            disconnectTelitModule()
            Config.imei = 0
            Config.telitFw = ""
            Config.telitModule = ""

        End If

        ' Bit2 mirrors IsModemConnected, and MakeTerminate relies on it to decide whether to
        ' prompt for saving.
        If Config.IsModemConnected Then
            Config.SoftwareStatus = SetBitOn(Config.SoftwareStatus, BitMode.Bit2)
        Else
            Config.SoftwareStatus = SetBitOff(Config.SoftwareStatus, BitMode.Bit2)
        End If

        UpdateCommands(Config.SoftwareStatus)

    End Sub

    Sub AskToPrint()

        Dim frm As New fCustomPrint
        frm.ShowDialog()


    End Sub
    Sub AskToPrintPDF()

        pdfExport.MakePDF()


    End Sub
    Private Sub miPrint_Click(sender As Object, e As EventArgs) Handles miPrint.Click

        AskToPrint()

    End Sub

    Private Sub tssPrint_Click(sender As Object, e As EventArgs) Handles tssPrint.Click

        AskToPrint()

    End Sub

    Private Sub miFileOpen_Click(sender As Object, e As EventArgs) Handles miFileOpen.Click

        AsktoOpen()

    End Sub


    ''' <summary>
    ''' Returns True when the user confirmed the save dialog and SaveData was called, and False on
    ''' cancel. The file name comes from CreateFileName and the folder from Config.pathdata.
    ''' </summary>
    Public Function AsktoSave()


        Dim Rvalue As Boolean = False
        sfDialog.FileName = CreateFileName()
        sfDialog.Filter = rsstrings.GetString("cKeyFile")
        sfDialog.InitialDirectory = Config.pathdata

        If sfDialog.ShowDialog = DialogResult.OK Then

            SaveData(sfDialog.FileName)
            Rvalue = True

        End If

        Return Rvalue

    End Function
    ''' <summary>
    ''' Does nothing when the file is missing or ReadData returns non-zero. On success it can show
    ''' the file info, sets Bit3, clears Bit5, refreshes the commands and expands the options tree.
    ''' </summary>
    Public Sub OpenFileData(ByVal fName As String)

        If IO.File.Exists(fName) Then

            If ReadData(fName) = 0 Then

                If Config.ShowFileInfo Then

                    fShowInfosFromLoaded.ShowDialog()

                End If

                Config.SoftwareStatus = SetBitOn(Config.SoftwareStatus, BitMode.Bit3)

                Config.SoftwareStatus = SetBitOff(Config.SoftwareStatus, BitMode.Bit5)

                UpdateCommands(Config.SoftwareStatus)
                tvListOfOptions.ExpandAll()

            End If

        End If

    End Sub

End Class
