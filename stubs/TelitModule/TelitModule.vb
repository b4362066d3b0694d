' Stands in for the Telit module (a device the program talks to over a serial port). It answers on
' one end of a pty pair (made by ../start-module.sh with socat) the AT commands the program sends:
' a CR ends a command, LF is ignored, an empty command gets nothing; otherwise the echo, then a
' blank line and the line for each info line, then a blank line and OK (or ERROR). Each line goes
' out with its CR LF in one write. IMEI, model and firmware are settings; AT#CSURV answers with the
' cells of the cells file (one cell a line, in the module's survey format).
' Usage: TelitModule.exe --port PATH --cells FILE [--imei N] [--model M] [--fw VERSION]
' (or the environment TELIT_PORT, TELIT_CELLS, TELIT_IMEI, TELIT_MODEL, TELIT_FW).
' A band search (AT#CSURV=start,stop) answers the cells of one radio type, the one AT+WS46 last
' chose alone (LTE while it names several, as the program's AT+WS46=25 does).
Imports System.IO.Ports

Module TelitModule

    Private port As SerialPort
    Private imei As String = Setting("imei", "356938035643809")
    Private model As String = Setting("model", "LE910C1-EU")
    Private firmware As String = Setting("fw", "25.30.226-P0F.225000")
    Private cellsFile As String = Setting("cells", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "cells.txt"))
    Private testMode As Integer = 0
    ' AT+WS46: 12 GSM, 22 UMTS, 28 LTE; the modes with several radios keep the last single one.
    Private bandRadio As String = "EARFCN"

    Private Function Setting(name As String, dflt As String) As String
        Dim args = Environment.GetCommandLineArgs()
        Dim i = Array.IndexOf(args, "--" & name)
        If i > 0 AndAlso i + 1 < args.Length Then Return args(i + 1)
        Return If(Environment.GetEnvironmentVariable("TELIT_" & name.ToUpperInvariant()), dflt)
    End Function

    Sub Main()
        port = New SerialPort(Setting("port", "/dev/ttyACM0"), 38400, Parity.None, 8, StopBits.One)
        port.Open()
        Console.WriteLine("Telit module stand-in on {0}: {1}, IMEI {2}, firmware {3}, cells {4}", port.PortName, model, imei, firmware, cellsFile)
        Dim cmd As New Text.StringBuilder
        Do
            Dim b = port.ReadByte()
            If b = 13 Then
                If cmd.Length > 0 Then Answer(cmd.ToString())
                cmd.Clear()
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
        If c = "AT" OrElse c.StartsWith("AT#GPIO=") OrElse c.StartsWith("AT#SLED=") OrElse c.StartsWith("AT+CFUN=") OrElse c.StartsWith("AT#ENHRST=") Then
        ElseIf c = "AT+CGMI" Then
            info.Add("Telit")
        ElseIf c = "AT+CGMM" Then
            info.Add(model)
        ElseIf c = "AT+CGSN" Then
            info.Add(imei)
        ElseIf c = "AT#SWPKGV" Then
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
            For Each cell In IO.File.ReadAllLines(cellsFile).Select(Function(l) l.Trim()).Where(Function(l) l <> "" AndAlso Not l.StartsWith("#"))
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
        For Each line In info
            Send("")
            Send(line)
        Next
        Send("")
        Send(If(ok, "OK", "ERROR"))
    End Sub

End Module
