' Stands in for System.Management (WMI, part of the Windows host), with only the members the
' program calls. It answers "SELECT * FROM <class>" in root\cimv2 from this machine:
' Win32_SerialPort - every port SerialPort.GetPortNames lists; Win32_POTSModem - those whose device
' answers AT+CGMI and AT+CGMM (described by the answers, Status "OK"); Win32_Printer - the printers
' System.Drawing.Printing knows, with their state from CUPS (lpstat).
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports System.Text.RegularExpressions

Namespace System.Management

    Public Class ManagementScope
        Public ReadOnly Property Path As String

        Public Sub New(path As String)
            Me.Path = path
        End Sub

        Public Sub Connect()
            ' Connect only checks the namespace name here and opens no WMI connection. A namespace
            ' other than root\cimv2 (case and backslashes at either end ignored) throws
            ' ArgumentException here, where WMI throws ManagementException.
            CheckNamespace(Path)
        End Sub

        Friend Shared Sub CheckNamespace(path As String)
            If Not path.Trim("\"c).Equals("root\cimv2", StringComparison.OrdinalIgnoreCase) Then Throw New ArgumentException("Invalid namespace " & path)
        End Sub
    End Class

    Public Class ManagementObjectSearcher
        Implements IDisposable

        Private ReadOnly scope As String
        Private ReadOnly query As String

        Public Sub New(query As String)
            Me.New("root\cimv2", query)
        End Sub

        Public Sub New(scope As String, query As String)
            Me.scope = scope
            Me.query = query
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            ManagementScope.CheckNamespace(scope)
            ' Only the bare form SELECT * FROM class is understood, and only for the three classes
            ' below. WQL with a WHERE clause or a property list, which WMI accepts, throws
            ' ArgumentException here, as does an unknown class.
            Dim m = Regex.Match(query, "^\s*SELECT\s+\*\s+FROM\s+(\w+)\s*$", RegexOptions.IgnoreCase)
            Select Case If(m.Success, m.Groups(1).Value.ToLowerInvariant(), "")
                Case "win32_serialport"
                    Return New ManagementObjectCollection(SerialPort.GetPortNames().Select(
                        Function(p) New ManagementObject("DeviceID", p, "Name", p, "Description", If(Probe(p), "Communications Port"))).ToList())
                Case "win32_potsmodem"
                    Return New ManagementObjectCollection((From p In SerialPort.GetPortNames() Let d = Probe(p) Where d IsNot Nothing
                                                           Select New ManagementObject("AttachedTo", p, "Name", d, "Description", d, "Status", "OK")).ToList())
                Case "win32_printer"
                    Return New ManagementObjectCollection(PrinterSettings.InstalledPrinters.Cast(Of String)().Select(AddressOf Printer).ToList())
                Case Else
                    Throw New ArgumentException("Invalid query " & query)
            End Select
        End Function

        ''' <summary>"maker model" when the port's device answers AT+CGMI and AT+CGMM, else Nothing.</summary>
        Private Shared Function Probe(portName As String) As String
            Try
                Using sp As New SerialPort(portName, 38400, Parity.None, 8, StopBits.One)
                    sp.ReadTimeout = 300
                    sp.WriteTimeout = 300
                    sp.NewLine = vbLf
                    sp.Open()
                    sp.DiscardInBuffer()
                    Dim maker = Ask(sp, "AT+CGMI")
                    Dim model = Ask(sp, "AT+CGMM")
                    If maker <> "" AndAlso model <> "" Then Return maker & " " & model
                End Using
            Catch ex As Exception
            End Try
            Return Nothing
        End Function

        ''' <summary>The info lines of the answer; "" on ERROR; a silence throws TimeoutException.</summary>
        Private Shared Function Ask(sp As SerialPort, cmd As String) As String
            sp.Write(cmd & vbCr)
            Dim info As New List(Of String)
            Do
                Dim line = sp.ReadLine().Trim()
                If line = "OK" Then Return String.Join(" ", info)
                If line = "ERROR" Then Return ""
                If line <> "" AndAlso line <> cmd Then info.Add(line)
            Loop
        End Function

        Private Shared Function Printer(name As String) As ManagementObject
            Dim state = ""
            Try
                Using p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("lpstat", "-p """ & name & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    state = p.StandardOutput.ReadToEnd()
                    p.WaitForExit(2000)
                End Using
            Catch ex As Exception
            End Try
            Dim enabled = state.Contains("enabled")
            ' PrinterStatus 3 idle / 4 printing, 2 when CUPS has the queue disabled; error states
            ' 2 = no error, 9 = offline (DetectedErrorState), 1 = other (extended).
            Return New ManagementObject("Name", name, "Default", New PrinterSettings With {.PrinterName = name}.IsDefaultPrinter,
                                        "PrinterStatus", If(Not enabled, 2, If(state.Contains("now printing"), 4, 3)),
                                        "ExtendedDetectedErrorState", If(enabled, 2, 1), "DetectedErrorState", If(enabled, 2, 9),
                                        "PrinterState", If(enabled, 0, 1))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ManagementObjectCollection
        Inherits ObjectModel.ReadOnlyCollection(Of ManagementObject)
        Implements IDisposable

        Friend Sub New(items As IList(Of ManagementObject))
            MyBase.New(items)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ManagementObject
        Public ReadOnly Property Properties As New List(Of PropertyData)

        ''' <summary>Name, value, name, value ...</summary>
        Friend Sub New(ParamArray pairs() As Object)
            For i = 0 To pairs.Length - 2 Step 2
                Properties.Add(New PropertyData With {.Name = CStr(pairs(i)), .Value = pairs(i + 1)})
            Next
        End Sub

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                ' A name that no property has makes First throw InvalidOperationException here,
                ' where WMI's indexer throws ManagementException.
                Return Properties.First(Function(p) p.Name.Equals(name, StringComparison.OrdinalIgnoreCase)).Value
            End Get
        End Property
    End Class

    Public Class PropertyData
        Public Property Name As String
        Public Property Value As Object
    End Class

End Namespace
