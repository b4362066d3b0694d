Imports System.Management

''' <summary>
''' The serial ports that Windows knows, with their descriptions, read through WMI.
''' </summary>
Public Class SurroundingClass

    Public Class PortInfo
        Public Property Name As String = ""
        Public Property Description As String = ""
    End Class

    ''' <summary>
    ''' Every serial port with its name and description; an empty list when WMI cannot answer.
    ''' </summary>
    Public Shared ReadOnly Property FindComPorts As List(Of PortInfo)
        Get
            Dim ports As New List(Of PortInfo)
            Try
                Using searcher As New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_SerialPort")
                    For Each queryObj As ManagementObject In searcher.Get()
                        ports.Add(New PortInfo With {.Name = CStr(If(queryObj("Name"), "")), .Description = CStr(If(queryObj("Description"), ""))})
                    Next
                End Using
            Catch ex As Exception
            End Try
            Return ports
        End Get
    End Property

End Class
