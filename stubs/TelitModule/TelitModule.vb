' Stands in for the Telit module (a device the program talks to over a serial port). It answers on
' one end of a pty pair (made by ../start-module.sh with socat) the AT commands the program sends:
' a CR ends a command, LF is ignored, an empty command gets nothing; otherwise the echo, then a
' blank line and the line for each info line, then a blank line and OK (or ERROR). Each line goes
' out with its CR LF in one write. IMEI, model and firmware are settings; AT#CSURV answers with the
' cells of the cells file (one cell a line, in the module's survey format), over time as the module
' finds them: a full survey lasts --survey-seconds (default 10), a search with fewer cells its share;
' any character received meanwhile (but the CR and LF ending the command) aborts it, and nothing
' more of it is sent.
' Usage: TelitModule.exe --port PATH --cells FILE [--imei N] [--model M] [--fw VERSION]
' [--survey-seconds S] (or the environment TELIT_PORT, TELIT_CELLS, TELIT_IMEI, TELIT_MODEL,
' TELIT_FW, TELIT_SURVEY_SECONDS).
' A band search (AT#CSURV=start,stop) answers the cells of one radio type, the one AT+WS46 last
' chose alone (LTE while it names several, as the program's AT+WS46=25 does).
' AT#ENHRST (the reset before a firmware update) writes "reset" into the folder of its port (the
' run folder of ../start-module.sh); the updater's stand-in (stubs/FirmwareUpdater) then writes
' the new version there as "firmware", which AT#SWPKGV answers from then on.
Imports System.IO.Ports

Module TelitModule

    Private port As SerialPort
    Private imei As String = Setting("imei", "356938035643809")
    Private model As String = Setting("model", "LE910C1-EU")
    Private firmware As String = Setting("fw", "25.30.226-P0F.225000")
    Private cellsFile As String = Setting("cells", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "cells.txt"))
    Private surveySeconds As Double = Double.Parse(Setting("survey-seconds", "10"), Globalization.CultureInfo.InvariantCulture)
    Private testMode As Integer = 0
    Private cmd As New Text.StringBuilder
    ' AT+WS46: 12 GSM, 22 UMTS, 28 LTE; the modes with several radios keep the last single one.
    Private bandRadio As String = "EARFCN"

    Private Function Setting(name As String, dflt As String) As String
        Dim args = Environment.GetCommandLineArgs()
        Dim i = Array.IndexOf(args, "--" & name)
        If i > 0 AndAlso i + 1 < args.Length Then Return args(i + 1)
        Return If(Environment.GetEnvironmentVariable("TELIT_" & name.ToUpperInvariant().Replace("-", "_")), dflt)
    End Function

    Sub Main()
        port = New SerialPort(Setting("port", "/dev/ttyACM0"), 38400, Parity.None, 8, StopBits.One)
        port.Open()
        Console.WriteLine("Telit module stand-in on {0}: {1}, IMEI {2}, firmware {3}, cells {4}, survey {5} s", port.PortName, model, imei, firmware, cellsFile, surveySeconds)
        Do
            Dim b = port.ReadByte()
            If b = 13 Then
                Dim c = cmd.ToString()
                cmd.Clear()
                If c.Length > 0 Then Answer(c)
            ElseIf b <> 10 AndAlso b >= 0 Then
                cmd.Append(ChrW(b))
            End If
        Loop
    End Sub

    Private Sub Send(line As String)
        port.Write(line & vbCrLf)
    End Sub

    Private Sub Answer(cmd As String)
        Send(cmd)
        Dim c = cmd.Trim().ToUpperInvariant()
        Dim info As New List(Of String)
        Dim ok = True
        Dim pause = 0
        Dim run = IO.Path.GetDirectoryName(IO.Path.GetFullPath(port.PortName))
        If c = "AT" OrElse c.StartsWith("AT#GPIO=") OrElse c.StartsWith("AT#SLED=") OrElse c.StartsWith("AT+CFUN=") Then
        ElseIf c.StartsWith("AT#ENHRST=") Then
            IO.File.WriteAllText(IO.Path.Combine(run, "reset"), "")
        ElseIf c = "AT+CGMI" Then
            info.Add("Telit")
        ElseIf c = "AT+CGMM" Then
            info.Add(model)
        ElseIf c = "AT+CGSN" Then
            info.Add(imei)
        ElseIf c = "AT#SWPKGV" Then
            Dim loaded = IO.Path.Combine(run, "firmware")
            If IO.File.Exists(loaded) Then firmware = IO.File.ReadAllText(loaded).Trim()
            info.Add(firmware)
        ElseIf c = "AT#TESTMODE?" Then
            info.Add("#TESTMODE: " & testMode)
        ElseIf c.StartsWith("AT#TESTMODE=") Then
            testMode = If(c.Contains("""OM"""), 0, 1)
        ElseIf c.StartsWith("AT+WS46=") Then
            Select Case c.Substring(8)
                Case "12" : bandRadio = "ARFCN"
                Case "22" : bandRadio = "UARFCN"
                Case "28" : bandRadio = "EARFCN"
            End Select
        ElseIf c = "AT#CSURV" OrElse c.StartsWith("AT#CSURV=") Then
            Dim range = c.Substring(8).TrimStart("="c).Split(","c)
            info.Add("Network survey started ...")
            Dim cells = IO.File.ReadAllLines(cellsFile).Select(Function(l) l.Trim()).Where(Function(l) l <> "" AndAlso Not l.StartsWith("#")).ToList()
            ' The full survey's time spread over its cells and its end.
            pause = CInt(surveySeconds * 1000 / (cells.Count + 1))
            For Each cell In cells
                Dim tokens = cell.Split(" "c)
                If range.Length = 2 Then
                    Dim channel = CInt(tokens(1))
                    If tokens(0).ToUpperInvariant() <> bandRadio & ":" OrElse channel < CInt(range(0)) OrElse channel > CInt(range(1)) Then Continue For
                End If
                info.Add(cell)
            Next
            info.Add("Network survey ended")
        Else
            ok = False
        End If
        For n = 0 To info.Count - 1
            If n > 0 AndAlso pause > 0 AndAlso Not Quiet(pause) Then Return
            Send("")
            Send(info(n))
        Next
        Send("")
        Send(If(ok, "OK", "ERROR"))
    End Sub

    ''' <summary>Waits ms milliseconds; False as soon as a character other than CR or LF (the ends
    ''' of the survey command) arrives: it aborts a survey and begins the next command.</summary>
    Private Function Quiet(ms As Integer) As Boolean
        Dim until = DateTime.Now.AddMilliseconds(ms)
        While DateTime.Now < until
            While port.BytesToRead > 0
                Dim b = port.ReadByte()
                If b <> 10 AndAlso b <> 13 Then
                    cmd.Append(ChrW(b))
                    Return False
                End If
            End While
            Threading.Thread.Sleep(20)
        End While
        Return True
    End Function

End Module
